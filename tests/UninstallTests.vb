''' <summary>
''' Tests frmUninstall on a catalog placed under Host\USB, which serves as the drive so that every
''' delete stays inside it. Uninstalling selected programs removes the checked entries and the
''' folders behind them. It keeps a folder whose full path names an existing file, and keeps the
''' drive for an entry with a blank path. Uninstall all either starts RemCtMenu.exe with the drive
''' and exits, or refuses with a message when that tool is absent. Dialogs answers Yes to both
''' confirmations.
''' </summary>
Public Class UninstallTests
    Inherits HostFiles

    ''' <summary>
    ''' Opens frmUninstall on the catalog, as frmMain loads it, with the English texts. The drive is
    ''' the folder USB under Host, so that a delete that reaches the drive stays inside it.
    ''' </summary>
    Private Function Open(ByVal ParamArray Programs()() As String) As frmUninstall
        Put("USB/MelsaNorProgram/ProgramInit.xml", Catalog(Programs))
        CurrDriveLetter = Host & "\USB\"
        CurrProgFolder = "\MelsaNorProgram"
        OpenLanguage()
        ' The form reads the shared catalog arrays, so they are loaded first, as frmMain does.
        LoadPcVerXML()
        Dim frm As New frmUninstall
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub UninstallSelected_DeletesCheckedFoldersAndEntriesButKeepsTheFolderOfAnExistingFullPathOrABlankPath()
        Put("USB/MelsaNorProgram/Notes/a.txt")
        Dim szPaint As String = Put("USB/MelsaNorProgram/Paint/paint.exe")
        Put("USB/MelsaNorProgram/Tool/b.txt")

        Using dlg As New Dialogs("Yes", "Yes"), frm As frmUninstall = Open({"Notes", "MelsaNorProgram\Notes", ""}, _
                                                                          {"Paint", "MelsaNorProgram\Paint", szPaint}, {"Tool", "MelsaNorProgram\Tool", ""}, {"Blank", "", ""})
            frm.ListView1.Items(0).Checked = True
            frm.ListView1.Items(1).Checked = True
            ' Rows 0, 1 and 3 are Notes, Paint and Blank. Tool is left unchecked.
            frm.ListView1.Items(3).Checked = True
            frm.cmdUninstall.PerformClick()
            Assert.Equal("Uninstall completed.", dlg.Seen.Last())
            Assert.Equal({"Tool"}, frm.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        End Using
        ' Notes had no full path, so its folder was deleted. Paint's full path names an existing
        ' file, so its folder stays. Tool was never checked.
        Assert.False(Directory.Exists(Path.Combine(Host, "USB/MelsaNorProgram/Notes")))
        Assert.True(File.Exists(szPaint))
        Assert.True(Directory.Exists(Path.Combine(Host, "USB/MelsaNorProgram/Tool")))
        ' Reloading from disk shows that the catalog file itself lost the three entries, not just
        ' the list.
        LoadPcVerXML()
        Assert.Equal({"Tool"}, l_ProgramName.Skip(1))
    End Sub

    <Fact>
    Public Sub UninstallAll_StartsTheRemovalToolWithTheQuotedDriveAndExits()
        Dim szLog As String = Path.Combine(Host, "RemCtMenu.log")
        PutBuilt("RemCtMenu.exe")
        Later("RemCtMenu.log")

        Using dlg As New Dialogs("Yes", "Yes"), frm As frmUninstall = Open()
            frm.CheckBoxUninstallAll.Checked = True
            frm.cmdUninstall.PerformClick()
            ' Uninstall all exits the program from inside the dialog, which disposes the form.
            Assert.True(frm.IsDisposed)
        End Using
        ' TakeQuit takes the exit that the dialog left, so the next test's windows are not closed
        ' at once.
        TakeQuit()
        ' The tool runs as a separate process. Waiting for the trailing line break avoids reading
        ' a log that is only half written.
        WaitFor(Function() File.Exists(szLog) AndAlso File.ReadAllText(szLog).EndsWith(vbLf))
        ' The logged line ends with the drive, without its trailing separator, after a space.
        Assert.EndsWith(" " & Host & "\USB", File.ReadAllText(szLog).TrimEnd())
    End Sub

    <Fact>
    Public Sub UninstallAll_RefusesWhenTheRemovalToolIsMissingAndStaysOpen()
        Using dlg As New Dialogs("Yes", "Yes"), frm As frmUninstall = Open()
            frm.CheckBoxUninstallAll.Checked = True
            frm.cmdUninstall.PerformClick()
            ' With RemCtMenu.exe missing beside the launcher, the message names the full path that
            ' was looked for, and the form stays open.
            Assert.Equal(Host & "\RemCtMenu.exe missing. Uninstall can't proceed.", dlg.Seen.Last())
            Assert.False(frm.IsDisposed)
        End Using
    End Sub
End Class
