''' <summary>
''' The main window: lists the catalog's programs, launches the selected one and opens the tool
''' windows. Closing it ends the program.
''' </summary>
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The launcher sits at the root of its drive, e.g. E:\, and the program folder carries its
        ' own leading separator.
        CurrDriveLetter = Application.StartupPath & "\"
        CurrProgFolder = "\MelsaNorProgram"

        LoadPcVerXML()
        LoadPrograms()

    End Sub

    ''' <summary>
    ''' Row n shows catalog entry n + 1, since the catalog arrays are used from index 1.
    ''' </summary>
    Private Sub LoadPrograms()
        Dim intCnt As Integer

        ListView1.Items.Clear()
        For intCnt = 1 To l_ProgramPos
            ListView1.Items.Add(l_ProgramName(intCnt))
        Next
    End Sub

    ''' <summary>
    ''' Starts the full path where the catalog sets one, else opens the program's folder.
    ''' </summary>
    Private Sub LaunchProgram()
        Dim intCnt As Integer

        If ListView1.SelectedItems.Count < 1 Then Exit Sub
        intCnt = ListView1.SelectedItems(0).Index + 1
        ' String.Trim also drops the line break that a saved catalog leaves in an empty element.
        If l_ProgramFullPath(intCnt).Trim() <> "" Then
            FileExecute(l_ProgramFullPath(intCnt))
        Else
            FileExecute(CurrDriveLetter & l_ProgramPath(intCnt))
        End If
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        LaunchProgram()
    End Sub

    Private Sub cmdLaunch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLaunch.Click
        LaunchProgram()
    End Sub

    ''' <summary>
    ''' Each tool window is disposed once closed: under Mono one left to the finalizer tears down
    ''' its controls on that thread and ends the program.
    ''' </summary>
    Private Sub ShowTool(ByVal frm As Form)
        Using frm
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub cmdBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        ShowTool(New frmBackup)
    End Sub

    Private Sub cmdChkReq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdChkReq.Click
        ShowTool(New frmChkReq)
    End Sub

    Private Sub cmdSkin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSkin.Click
        ShowTool(New frmSkin)
    End Sub

    ''' <summary>
    ''' frmUninstall reloads the catalog arrays, so the list is rebuilt from them when it closes.
    ''' </summary>
    Private Sub cmdUninstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUninstall.Click
        ShowTool(New frmUninstall)
        ' Uninstall all ends the program with Application.Exit inside the dialog. Under Mono the
        ' dialog's own loop takes that quit, so it is asked again for the loop of Sub Main.
        If Me.IsDisposed Then
            Application.Exit()
        Else
            LoadPrograms()
        End If
    End Sub

    ''' <summary>
    ''' Sub Main runs the message loop with no form, so the program ends only on Application.Exit.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        KillLibraryA()
        Application.Exit()
    End Sub

End Class
