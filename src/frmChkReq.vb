' Reads identifying details of a USB drive and shows them in a list with a pass/fail verdict. The
' Load handler sets localized captions and starts Timer1, and its single tick fills the drive
' letter and runs the check. cmdCheck reruns the same check. RetSerial relies on GetUSBSerial to
' fill the shared g_Pid, g_Vid, g_SerialNumber, g_Manufacturer and g_Product values, which it then
' reads back. Each label uses its LoadAString text when that text is non-blank, and an English
' default otherwise.
Option Strict Off
Option Explicit On
Public Class frmChkReq

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Windows Event Handling "
    Private Sub frmChkReq_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadCaption()
        ' The first check runs from the timer tick instead of inside Load, so Load finishes before
        ' the lookup starts.
        Timer1.Enabled = True
    End Sub

    Private Sub RetSerial()
        Try
            ' Lets pending window messages run before the wait cursor is set and the button is
            ' disabled.
            Application.DoEvents()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            cmdCheck.Enabled = False
            ListView1.Items.Clear()
            ' A blank drive letter ends the check early. The cursor and button are restored here
            ' because Exit Sub skips the restore at the end.
            If Trim(txtDrive.Text) = "" Then
                If Trim(LoadAString(603)) <> "" Then
                    MsgBox(LoadAString(603), MsgBoxStyle.Critical)
                Else
                    MsgBox("Invalid USB Drive letter.", MsgBoxStyle.Critical)
                End If
                txtDrive.Focus()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                cmdCheck.Enabled = True
                Exit Sub
            End If

            ' Must run before the rows below, since they read the shared globals this call sets.
            GetUSBSerial(txtDrive.Text)
            Application.DoEvents()

            If Trim(LoadAString(591)) <> "" Then
                AddLV("1.", LoadAString(591), g_Pid)
            Else
                AddLV("1.", "USB Product ID", g_Pid)
            End If

            If Trim(LoadAString(592)) <> "" Then
                AddLV("2.", LoadAString(592), g_Vid)
            Else
                AddLV("2.", "USB Vendor ID", g_Vid)
            End If

            If Trim(LoadAString(593)) <> "" Then
                AddLV("3.", LoadAString(593), g_SerialNumber)
            Else
                AddLV("3.", "USB Serial Number", g_SerialNumber)
            End If

            If Trim(LoadAString(594)) <> "" Then
                AddLV("4.", LoadAString(594), g_Manufacturer)
            Else
                AddLV("4.", "USB Brand", g_Manufacturer)
            End If

            If Trim(LoadAString(595)) <> "" Then
                AddLV("5.", LoadAString(595), g_Product)
            Else
                AddLV("5.", "USB Model", g_Product)
            End If

            ' Adds an empty row that separates the details from the verdict row.
            AddLV("", "", "")

            Dim szValidUSB As String
            If Trim(LoadAString(596)) <> "" Then
                szValidUSB = LoadAString(596)
            Else
                szValidUSB = "Valid USB to run MelsaNor software"
            End If

            Dim szFail As String
            Dim szPass As String

            If Trim(LoadAString(604)) <> "" Then
                szPass = LoadAString(604)
            Else
                szPass = "Pass"
            End If

            If Trim(LoadAString(605)) <> "" Then
                szFail = LoadAString(605)
            Else
                szFail = "Fail"
            End If

            ' Only product ID, vendor ID and serial number decide the verdict; brand and model are
            ' not checked. For example, a blank serial gives the fail text with state image 1.
            If Trim(g_Pid) = "" Or Trim(g_Vid) = "" Or Trim(g_SerialNumber) = "" Then
                AddLV("", szValidUSB, szFail, 1)
            Else
                AddLV("", szValidUSB, szPass, 0)
            End If

        Catch ex As Exception
            ' After the Catch, execution still reaches the lines below, so the button is
            ' re-enabled on failure too.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

        Me.Cursor = System.Windows.Forms.Cursors.Default
        cmdCheck.Enabled = True
    End Sub


    ''' <summary>
    ''' Builds one row: the sequence text goes in the first column, then the task and status
    ''' subitems. The default ImageID of -1 leaves the state image unset.
    ''' </summary>
    Private Sub AddLV(ByVal SeqStr As String, ByVal TaskStr As String, ByVal StatusStr As String, Optional ByVal ImageID As Short = -1)
        Dim Itmx As ListViewItem
        Itmx = New ListViewItem
        Itmx.Text = SeqStr
        Itmx.SubItems.Add(TaskStr)
        Itmx.SubItems.Add(StatusStr)
        If ImageID <> -1 Then Itmx.StateImageIndex = ImageID
        ListView1.Items.Add(Itmx)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes the tick fire only once.
        Timer1.Enabled = False
        ' Keeps only the first character, so a value such as "E:\" gives "E".
        txtDrive.Text = Microsoft.VisualBasic.Left(CurrDriveLetter, 1)
        RetSerial()
    End Sub

    Private Sub cmdCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheck.Click
        RetSerial()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub
#End Region

#Region "User Define Function and Procedure Defination"
    Private Sub LoadCaption()
        ' Load Caption
        On Error Resume Next
        If Trim(LoadAString(559)) <> "" Then Me.Text = LoadAString(559)
        If Trim(LoadAString(588)) <> "" Then lbDrive.Text = LoadAString(588)
        If Trim(LoadAString(561)) <> "" Then cmdCheck.Text = LoadAString(561)
        If Trim(LoadAString(545)) <> "" Then cmdCancel.Text = LoadAString(545)
        ' Columns.Item(1) and Item(2) assume the list has at least three columns.
        If Trim(LoadAString(589)) <> "" Then ListView1.Columns.Item(1).Text = LoadAString(589)
        If Trim(LoadAString(590)) <> "" Then ListView1.Columns.Item(2).Text = LoadAString(590)

        ' Language IDs 0804 and 0404 (Chinese) get the size-9 font; every other language gets size
        ' 8.
        Select Case szLangid
            Case "0804", "0404"
                lbDrive.Font = New System.Drawing.Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9)
                cmdCheck.Font = New System.Drawing.Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9)
                cmdCancel.Font = New System.Drawing.Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9)
            Case Else
                lbDrive.Font = New System.Drawing.Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8)
                cmdCheck.Font = New System.Drawing.Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8)
                cmdCancel.Font = New System.Drawing.Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8)
        End Select

    End Sub
#End Region

End Class
