''' <summary>
''' Backs up the program folder, and the launcher executable when it exists, into a dated folder
''' under a location the user picks, then appends a pipe-separated record to a history file.
''' BackupHist reads that file back and lists only backups whose drive serial matches a drive
''' present now and whose folder still exists. The form height decides whether that list shows: 152
''' hides it, 400 shows it, and a finished backup refreshes the list only when it is already
''' showing. Captions and fonts come from localized strings and the current language id.
''' </summary>
Public Class frmBackup
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region
    ''' <summary>
    ''' History file with one line per backup in the form serial|timestamp|folder, written by
    ''' cmdBackup_Click and read by BackupHist.
    ''' </summary>
    Dim FILE_NAME As String = Application.StartupPath + "\BackHist.dat"

    Private Sub frmBackup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadCaption()
        ' Starting at 152 pixels keeps the history list out of view until cmdBackHistory expands
        ' the form.
        Me.Height = 152

    End Sub

    Private Sub BackupHist()
        Dim I As Integer, DriveRoot As String
        Dim DriveList() As String, SysSrNo() As String
        Dim sLine As String, arrLine() As String
        ListView1.Items.Clear()

        ' Index 0 of SysSrNo is never filled; serials start at 1, which is why the matching loop
        ' runs from 1. With three logical drives, indices 1 to 3 are used.
        ReDim SysSrNo(0)

        ' Any error, including a missing history file, ends the listing silently, keeping whatever
        ' rows were added before it.
        Try
            I = 0
            ' ------------- Get SerialNo of each drive -------------
            DriveList = System.IO.Directory.GetLogicalDrives
            For Each DriveRoot In DriveList
                I += 1
                ReDim Preserve SysSrNo(I)
                SysSrNo(I) = ModGetSystem.GetSerialNumber(DriveRoot)
            Next

            Dim SR As New System.IO.StreamReader(FILE_NAME)

            While SR.Peek <> -1
                sLine = SR.ReadLine
                arrLine = sLine.Split("|"c)
                ' An upper bound above 1 means at least three fields; shorter lines are skipped,
                ' so arrLine(2) is always present below.
                If arrLine.GetUpperBound(0) > 1 Then
                    For I = 1 To SysSrNo.GetUpperBound(0)
                        ' A record is shown once for each current drive whose serial equals its
                        ' stored serial, and only if its folder still exists.
                        If arrLine(0) = SysSrNo(I) Then
                            If ModGeneral.FolderExists(arrLine(2)) Then
                                AddListView(arrLine(1), arrLine(2))
                            End If
                        End If
                    Next
                End If
            End While
            SR.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdBackHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackHistory.Click
        BackupHist()
        ' Height 400 reveals the list; cmdBackup_Click checks for a height above 150 to know the
        ' list is visible.
        Me.Height = 400
    End Sub

    Private Sub AddListView(ByVal Date_In As String, ByVal Path_In As String)
        On Error Resume Next
        Dim li As New ListViewItem
        li.Text = Date_In
        li.SubItems.Add(Path_In)
        ListView1.Items.Add(li)
    End Sub

    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        ' A failed copy is reported, and neither logged nor told as completed.
        On Error GoTo Error_Handling
        Dim FolderName, LauncherExe, ProgFolder As String
        Dim sw As System.IO.StreamWriter
        ProgFolder = ModGeneral.CurrDriveLetter & ModGeneral.CurrProgFolder
        LauncherExe = ModGeneral.CurrDriveLetter & "MelsaNor Launchpad.exe"

        If ModGeneral.FolderExists(ProgFolder) = False Then
            MsgBox(ProgFolder & " folder not found.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        FolderBrowserDialog1.Description = LoadAString(585)

        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            GroupBox1.Visible = True
            ' DoEvents lets the progress group box paint before the copy runs on the UI thread.
            GroupBox1.Location = New Point(12, 13)
            System.Windows.Forms.Application.DoEvents()
            FolderName = FolderBrowserDialog1.SelectedPath
            ' Adds a trailing backslash when it is missing, so "D:\" stays as it is while
            ' "D:\Backups" becomes "D:\Backups\".
            FolderName = IIf(Strings.Right(FolderName, 1) = "\", FolderName, FolderName & "\")
            ' Day and month are not zero-padded, and backups made on the same day get the same
            ' folder name.
            FolderName = FolderName & "BackupMelsaNorProgram_" & DateAndTime.Day(Now) & "_" & DateAndTime.Month(Now) & "_" & DateAndTime.Year(Now)
            ModGetSystem.CopyDirectory(ProgFolder, FolderName & "\MelsaNorProgram", True)
            If ModGeneral.FileExists(LauncherExe) Then
                System.IO.File.Copy(LauncherExe, FolderName & "\MelsaNor Launchpad.exe", True)
            End If

            sw = New System.IO.StreamWriter(FILE_NAME, True)
            ' The serial comes from the drive letter, which is the first character of the chosen
            ' path, so BackupHist can later match the record to a drive even though it never
            ' stores the letter on its own.
            sw.WriteLine(ModGetSystem.GetSerialNumber(Strings.Left(FolderName, 1) & ":\") & "|" & Now & "|" & FolderName)
            sw.Close()
            GroupBox1.Visible = False
            ' The list is rebuilt only when the form is expanded, so the new record appears right
            ' away.
            If Me.Height > 150 Then
                BackupHist()
            End If
            MsgBox(LoadAString(586), MsgBoxStyle.Information, LoadAString(200))
        End If
        Exit Sub
Error_Handling:
        GroupBox1.Visible = False
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error")
    End Sub

    Private Sub BrowseClick()
        On Error Resume Next
        Dim litem As ListViewItem
        ' With an empty list this returns without a message; with rows present but none selected,
        ' the user is told to pick one.
        If ListView1.Items.Count < 1 Then Exit Sub
        If ListView1.SelectedItems.Count < 1 Then
            MsgBox(LoadAString(587), MsgBoxStyle.Critical)
            Exit Sub
        End If

        litem = ListView1.SelectedItems(0)
        If Trim(litem.SubItems(1).Text) <> "" Then
            If ModGeneral.FolderExists(litem.SubItems(1).Text) Then
                ' Passing a folder path to Process.Start opens it in the shell's file browser.
                Diagnostics.Process.Start(litem.SubItems(1).Text)
            End If
        End If
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        ' --------------- Browse backup folder -----------
        BrowseClick()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        BrowseClick()
    End Sub

    ''' <summary>
    ''' Each caption is replaced only when its localized string is not blank, otherwise the designer
    ''' text stays; On Error Resume Next lets a failing lookup skip just that caption.
    ''' </summary>
    Private Sub LoadCaption()
        On Error Resume Next

        If Trim(LoadAString(576)) <> "" Then
            Me.Text = LoadAString(576)
        End If
        If Trim(LoadAString(577)) <> "" Then
            lbDesc.Text = LoadAString(577)
        End If
        If Trim(LoadAString(578)) <> "" Then
            lbBackupHistory.Text = LoadAString(578)
        End If
        If Trim(LoadAString(579)) <> "" Then
            lbBrowse.Text = LoadAString(579)
        End If
        If Trim(LoadAString(580)) <> "" Then
            lbBackupStatus.Text = LoadAString(580)
        End If

        If Trim(LoadAString(574)) <> "" Then
            cmdBackup.Text = LoadAString(574)
        End If
        If Trim(LoadAString(581)) <> "" Then
            cmdBackHistory.Text = LoadAString(581)
        End If
        If Trim(LoadAString(545)) <> "" Then
            cmdCancel.Text = LoadAString(545)
        End If

        If Trim(LoadAString(582)) <> "" Then
            cmdBrowse.Text = LoadAString(582)
        End If

        If Trim(LoadAString(583)) <> "" Then
            ListView1.Columns(0).Text = LoadAString(583)
        End If
        If Trim(LoadAString(584)) <> "" Then
            ListView1.Columns(1).Text = LoadAString(584)
        End If

        ' Language ids "0804" and "0404" get the size-9 fonts, and every other language gets size
        ' 8.
        Select Case szLangid
            Case "0804", "0404" 'chinese
                lbDesc.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Bold)
                lbBackupHistory.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Bold)
                lbBrowse.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9)
                cmdBackup.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9)
                cmdBackHistory.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9)
                cmdBrowse.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9)
                cmdCancel.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9)
            Case Else
                lbDesc.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Bold)
                lbBackupHistory.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Bold)
                lbBrowse.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8)
                cmdBackup.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8)
                cmdBackHistory.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8)
                cmdBrowse.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8)
                cmdCancel.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8)
        End Select

    End Sub


End Class
