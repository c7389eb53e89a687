''' <summary>
''' Tests frmBackup in the launcher's folder. Open sets the drive and program folder as frmMain
''' does, loads the language texts, marks BackHist.dat for removal and then shows the form. The
''' first test blocks the dated target folder with a file so that the copy fails, then removes the
''' file so the copy succeeds, and checks the copied tree and the single history line. The second
''' test writes a history file and checks that only entries whose folder exists are listed. Dialogs
''' answers every message box, so no click is left waiting.
''' </summary>
Public Class BackupTests
    Inherits HostFiles

    ''' <summary>Opens frmBackup with the folders that frmMain sets and the English texts.</summary>
    Private Function Open() As frmBackup
        CurrDriveLetter = Host & "\"
        CurrProgFolder = "\MelsaNorProgram"
        OpenLanguage()
        ' BackHist.dat is marked for removal even though the form writes it, so a history left by
        ' one test does not reach the next.
        Later("BackHist.dat")
        Dim frm As New frmBackup
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub Backup_CopiesTheProgramFolderAndLauncherIntoADatedFolderAndLogsIt()
        Dim szTarget As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        ' The dated name uses day, month and year without padding, so day 5 of month 3 gives
        ' BackupMelsaNorProgram_5_3_ followed by the year.
        Dim szBackup As String = szTarget & "\BackupMelsaNorProgram_" & Now.Day & "_" & Now.Month & "_" & Now.Year
        Put("MelsaNorProgram/Notes/a.txt", "notes")
        PutBuilt("MelsaNor Launchpad.exe")
        Try
            Using frm As frmBackup = Open(), dlg As New Dialogs()
                frm.FolderBrowserDialog1.SelectedPath = szTarget
                ' A file in the way of the dated folder fails the copy: it is not told as
                ' completed, nor logged.
                File.WriteAllText(szBackup, "")
                frm.cmdBackup.PerformClick()
                Assert.NotEqual("Backup completed.", dlg.Seen.Last())
                ' The history file is checked for existence, not content, because a file that
                ' exists now could only have been written by this failed run.
                Assert.False(File.Exists(Path.Combine(Host, "BackHist.dat")))

                ' Removing the blocking file lets a second click on the same window succeed, so
                ' one window covers both outcomes.
                File.Delete(szBackup)
                frm.cmdBackup.PerformClick()
                Assert.Equal("Backup completed.", dlg.Seen.Last())
            End Using
            Assert.Equal("notes", File.ReadAllText(szBackup & "\MelsaNorProgram\Notes\a.txt"))
            Assert.True(File.Exists(szBackup & "\MelsaNor Launchpad.exe"))
            ' Single proves that the failed click logged nothing. The one line ends with the
            ' folder path after a bar.
            Assert.EndsWith("|" & szBackup, File.ReadAllLines(Path.Combine(Host, "BackHist.dat")).Single())
        Finally
            ' The temporary target is removed with its contents even when an assertion fails.
            Directory.Delete(szTarget, True)
        End Try
    End Sub

    <Fact>
    Public Sub BackupHistory_ListsLoggedBackupsWhoseFolderExistsAndBrowseAsksForASelection()
        Dim szKept As String = Path.GetDirectoryName(Put("BackupKept/a.txt"))
        ' The history has three bar-separated lines: one for an existing folder, one for a folder
        ' that was never made, and one with too few fields. Only the first line may produce a row.
        Put("BackHist.dat", "|1/2/2026 10:00:00|" & szKept & vbLf & "|2/2/2026 10:00:00|" & Host & "\BackupGone" & vbLf & "short|line" & vbLf)

        Using frm As frmBackup = Open(), dlg As New Dialogs()
            frm.cmdBackHistory.PerformClick()
            Dim row As ListViewItem = frm.ListView1.Items.Cast(Of ListViewItem).Single()
            Assert.Equal({"1/2/2026 10:00:00", szKept}, {row.Text, row.SubItems(1).Text})

            ' No row is selected, so Browse answers only with the request to pick one.
            frm.cmdBrowse.PerformClick()
            Assert.Equal({"Please select a backup path from the list."}, dlg.Seen)
        End Using
    End Sub
End Class
