''' <summary>
''' Runs frmMain over a two-entry catalog whose second entry has a full path to a shell script, so
''' that launching it writes a marker file. The test then opens each tool window and relies on
''' Dialogs to close it. TakeQuit at the end takes the Application.Exit that closing frmMain leaves.
''' </summary>
Public Class MainWindowTests
    Inherits HostFiles

    <Fact>
    Public Sub MainWindow_ListsTheCatalogLaunchesTheSelectedProgramAndOpensTheToolWindows()
        ' The marker lies outside Host, so it is deleted explicitly at the end.
        Dim szMarker As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim szScript As String = Put("MelsaNorProgram/Tool/run.sh", "#!/bin/sh" & vbLf & "echo ran > '" & szMarker & "'" & vbLf)
        ' The script must be executable to be started directly by its path.
        Process.Start("chmod", "+x """ & szScript & """").WaitForExit()
        Put("MelsaNorProgram/ProgramInit.xml", Catalog({"Notes", "MelsaNorProgram\Notes", ""}, {"Tool", "MelsaNorProgram\Tool", szScript}))

        Using dlg As New Dialogs(), frm As New frmMain
            frm.Show()
            Assert.Equal({"Notes", "Tool"}, frm.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

            ' Row 1 is catalog entry 2, whose full path is started instead of its folder.
            frm.ListView1.Items(1).Selected = True
            frm.cmdLaunch.PerformClick()
            WaitFor(Function() File.Exists(szMarker))

            frm.cmdBackup.PerformClick()
            frm.cmdChkReq.PerformClick()
            frm.cmdSkin.PerformClick()
            frm.cmdUninstall.PerformClick()
            Assert.Equal({"frmBackup", "frmChkReq", "frmSkin", "frmUninstall"}, dlg.Seen)
            ' Under Mono the finalizer of a window left undisposed ends the program.
            Assert.True(dlg.Windows.All(Function(w) w.IsDisposed))
            frm.Close()
        End Using
        TakeQuit()
        File.Delete(szMarker)
    End Sub
End Class
