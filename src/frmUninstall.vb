''' <summary>
''' Lists installed programs and removes them, either all at once or only those the user checks. The
''' list comes from the parallel l_ProgramName and l_ProgramPath arrays, indexed from 1 to
''' l_ProgramPos, with the path kept as a sub-item so each row can be matched back to its entry.
''' Uninstall-all hands the whole job to RemCtMenu.exe with the quoted drive and exits the
''' application. Selected uninstall deletes each checked program's folder under CurrDriveLetter and
''' removes its entry through clsXMLLaunchpad, then reloads and redisplays the list. Captions come
''' from LoadAString with English fallbacks, and the font size depends on szLangid.
''' </summary>
Public Class frmUninstall

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Captions and fonts are set before the list is filled.
    ''' </summary>
    Private Sub frmUninstall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadCaption()

        LoadPrograms()

    End Sub

    ''' <summary>
    ''' Index 0 of the arrays is never listed. Every row starts unchecked. Clear lets this run again
    ''' after an uninstall without duplicating rows.
    ''' </summary>
    Private Sub LoadPrograms()
        Dim intCnt As Integer

        ListView1.Items.Clear()
        For intCnt = 1 To l_ProgramPos
            AddListview(l_ProgramName(intCnt), l_ProgramPath(intCnt), False)
        Next
    End Sub

    ''' <summary>
    ''' The path goes into SubItems(1), because SubItems(0) holds the item's own text.
    ''' cmdUninstall_Click reads SubItems(1) to match the row back to its array entry.
    ''' </summary>
    Private Sub AddListview(ByVal szName As String, _
                            ByVal szProgPath As String, _
                            ByVal Checked As Boolean)
        Dim item As New ListViewItem
        item.Text = szName
        item.Checked = Checked
        item.SubItems.Add(szProgPath)
        ListView1.Items.Add(item)

    End Sub

    Private Sub cmdUninstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUninstall.Click
        Dim Mymsg As String, Mymsg2 As String, MymsgTitle As String
        Dim i As Integer, j As Integer, blnExist As Boolean
        Dim szDriveArg As String, szPath As String

        Try

            Me.Cursor = Cursors.WaitCursor

            If CheckBoxUninstallAll.Checked Then

                ' Each prompt is looked up twice: a blank resource string falls back to the
                ' built-in English text.
                If Trim(LoadAString(613)) <> "" Then
                    Mymsg = LoadAString(613)
                Else
                    Mymsg = "Are you sure want to uninstall all your MelsaNor programs and engine files in this computer?"
                End If

                If Trim(LoadAString(614)) <> "" Then
                    MymsgTitle = LoadAString(614)
                Else
                    MymsgTitle = "Uninstall All MelsaNor Programs"
                End If

                If MessageBox.Show(Mymsg, MymsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

                If Trim(LoadAString(615)) <> "" Then
                    Mymsg = LoadAString(615)
                Else
                    Mymsg = "You have to close down all your MelsaNor programs before proceed to uninstall."
                End If

                If Trim(LoadAString(616)) <> "" Then
                    Mymsg2 = LoadAString(616)
                Else
                    Mymsg2 = "Have you close down all your MelsaNor programs?"
                End If


                ' The user must confirm twice, once to uninstall and once to say the programs are
                ' closed. A No at either step leaves without changes.
                If MessageBox.Show(Mymsg & vbCrLf & Mymsg2, MymsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

                szDriveArg = ModGeneral.CurrDriveLetter
                ' With CurrDriveLetter E:\ the argument becomes "E:" in quotes. The trailing
                ' backslash is removed because, by the usual command-line parsing rules, a
                ' backslash directly before the closing quote would escape it.
                If Microsoft.VisualBasic.Right(szDriveArg, 1) = "\" Then szDriveArg = Microsoft.VisualBasic.Left(szDriveArg, Len(szDriveArg) - 1)
                szDriveArg = Chr(34) & szDriveArg & Chr(34)

                ' The file is checked here because FileExecute ignores a failed start and would
                ' give no sign of it.
                If Not ModGeneral.FileExists(Application.StartupPath & "\RemCtMenu.exe") Then
                    MsgBox(Application.StartupPath & "\RemCtMenu.exe missing. Uninstall can't proceed.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ModGeneral.FileExecute(Application.StartupPath & "\RemCtMenu.exe", szDriveArg)

                ' This ends the message loop in Main and so the whole program, without waiting for
                ' RemCtMenu.exe.
                Application.Exit()
            Else
                'selected uninstall

                If Trim(LoadAString(617)) <> "" Then
                    Mymsg = LoadAString(617)
                Else
                    Mymsg = "Are you sure want to uninstall the selected MelsaNor programs?"
                End If

                If Trim(LoadAString(614)) <> "" Then
                    MymsgTitle = LoadAString(614)
                Else
                    MymsgTitle = "Uninstall All MelsaNor Programs"
                End If

                If MessageBox.Show(Mymsg, MymsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

                If Trim(LoadAString(615)) <> "" Then
                    Mymsg = LoadAString(615)
                Else
                    Mymsg = "You have to close down all your MelsaNor programs before proceed to uninstall."
                End If

                If Trim(LoadAString(616)) <> "" Then
                    Mymsg2 = LoadAString(616)
                Else
                    Mymsg2 = "Have you close down all your MelsaNor programs?"
                End If


                If MessageBox.Show(Mymsg & vbCrLf & Mymsg2, MymsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

                ' Each list row is compared with array entries 1 through the arrays' upper bound.
                ' Name and path must both match, so two entries that share a name stay distinct.
                For i = 0 To ListView1.Items.Count - 1
                    For j = 1 To l_ProgramName.GetUpperBound(0)
                        If l_ProgramName(j) = ListView1.Items(i).Text And l_ProgramPath(j) = ListView1.Items(i).SubItems(1).Text Then
                            If ListView1.Items(i).Checked Then
                                'Delete
                                'check for embedded fullpath
                                Try
                                    blnExist = False
                                    ' FileExists is only called with a non-blank path. When the
                                    ' full path names an existing file, or the program path is
                                    ' blank and so names the drive itself, no folder is deleted
                                    ' and only the catalog entry is removed.
                                    If Trim(l_ProgramFullPath(j)) <> "" Then
                                        If FileExists(l_ProgramFullPath(j)) Then blnExist = True
                                    End If

                                    If blnExist = True Or Trim(Replace(l_ProgramPath(j), "\", "")) = "" Then
                                    Else

                                        ' For a drive value E:\ and a path Apps\Tool\, the joined
                                        ' path is E:\Apps\Tool\, trimmed to E:\Apps\Tool before
                                        ' the existence check.
                                        szPath = CurrDriveLetter & l_ProgramPath(j)

                                        If Microsoft.VisualBasic.Right(szPath, 1) = "\" Then szPath = Microsoft.VisualBasic.Left(szPath, Len(szPath) - 1)

                                        If FolderExists(szPath) Then
                                            Dim DeleteFolder As System.IO.DirectoryInfo
                                            DeleteFolder = New System.IO.DirectoryInfo(szPath)
                                            ' The recursive delete removes the folder with all its
                                            ' contents. A missing folder is passed over without a
                                            ' message.
                                            DeleteFolder.Delete(True)
                                        Else
                                            'folder not found
                                        End If
                                    End If

                                    'select the item to delete
                                    Dim o_Xml As New clsXMLLaunchpad
                                    ' A failed validation leaves the whole click at once. Later
                                    ' programs are skipped, the list is not reloaded and no
                                    ' completion message appears; the Finally block still resets
                                    ' the cursor.
                                    If Not o_Xml.XmlValidate(XMLPath) Then
                                        o_Xml = Nothing
                                        Exit Sub
                                    End If
                                    'remove the program
                                    If o_Xml.XmlDelete(XMLPath, l_ProgramName(j)) Then
                                        'removed successfully
                                    Else
                                        'not deleted
                                    End If

                                    o_Xml = Nothing
                                Catch ex As Exception
                                    ' An error for one program is reported with that program's
                                    ' name in the title, and the loop goes on to the next row.
                                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Uninstall " & l_ProgramName(j))
                                End Try
                            End If
                            ' The inner search stops at the first matching entry, whether or not
                            ' that row was checked.
                            Exit For
                        End If
                    Next j
                Next i

                ' LoadPcVerXML runs before LoadPrograms, which rebuilds the rows from the
                ' l_Program arrays, so the list is refreshed only after all deletions.
                LoadPcVerXML()
                LoadPrograms()

                If Trim(LoadAString(618)) <> "" Then
                    Mymsg = LoadAString(618)
                Else
                    Mymsg = "Uninstall completed."
                End If
                MsgBox(Mymsg, MsgBoxStyle.Information)
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' This resets the cursor on every exit, including the Exit Sub paths. An exception
            ' outside the per-program handler ends the click with its message.
            Me.Cursor = Cursors.Default
        End Try



    End Sub

    ''' <summary>
    ''' On Error Resume Next lets a failing caption be skipped while the rest are still set. A
    ''' caption changes only when its resource string is non-blank; otherwise the form's existing
    ''' text stays.
    ''' </summary>
    Private Sub LoadCaption()

        On Error Resume Next


        If Trim(LoadAString(610)) <> "" Then Me.Text = LoadAString(610)

        If Trim(LoadAString(611)) <> "" Then lbUninstall.Text = LoadAString(611)

        If Trim(LoadAString(612)) <> "" Then CheckBoxUninstallAll.Text = LoadAString(612)

        If Trim(LoadAString(608)) <> "" Then cmdUninstall.Text = LoadAString(608)

        If Trim(LoadAString(545)) <> "" Then cmdCancel.Text = LoadAString(545)

        ' Language ids 0804 and 0404 get 9-point Tahoma and every other id gets 8-point. Only the
        ' label is bold.
        Select Case szLangid
            Case "0804", "0404"
                lbUninstall.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Bold)
                CheckBoxUninstallAll.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, DEFAULT_FONTSIZE_9)
                cmdUninstall.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, DEFAULT_FONTSIZE_9)
                cmdCancel.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, DEFAULT_FONTSIZE_9)

            Case Else
                lbUninstall.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Bold)
                CheckBoxUninstallAll.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, DEFAULT_FONTSIZE_8)
                cmdUninstall.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, DEFAULT_FONTSIZE_8)
                cmdCancel.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, DEFAULT_FONTSIZE_8)

        End Select


    End Sub

    ''' <summary>
    ''' Closes only this form. Unlike the uninstall-all path, it does not call Application.Exit.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
