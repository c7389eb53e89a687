' Lets the user turn a program skin on or off and pick one of the .skf files in the Skins folder
' under the startup path. On load, the form reads the saved choice from Setting.ini and preselects
' it if the file still exists. The OK button writes the choice back under the same section and
' key. The saved value is a path relative to the startup folder, so loading and saving must keep
' the same "Skins\" prefix. The confirmation message says the new skin applies only after a
' restart.
Option Strict Off
Option Explicit On
Public Class frmSkin

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmSkin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sSkinFile As String
        Dim strFile As String
        Dim bHasFile As Boolean
        Dim SkinFile As String
        Dim szSection As String
        Dim szKey As String
        Dim szDefault As Object
        Dim SettingFile As Object

        szSection = "Skin"
        szKey = "SkinFile"
        szDefault = ""
        SettingFile = System.Windows.Forms.Application.StartupPath & "\Setting.ini"

        ' The stored value already includes the folder prefix, such as "Skins\Blue.skf", which is
        ' why it is later joined straight onto the startup path.
        sSkinFile = ReadINI(szSection, szKey, szDefault, SettingFile)

        bHasFile = False
        ' Captions are set outside the Try, so they are applied even when listing the Skins folder
        ' fails.
        Call LoadCaption()

        Try
            ' Only file names are listed, so the combo text matches the name that OK later
            ' prefixes with "Skins\".
            For Each strFile In System.IO.Directory.GetFiles(System.Windows.Forms.Application.StartupPath & "\Skins", "*.skf")
                ComboBox1.Items.Add(System.IO.Path.GetFileName(strFile))
            Next
            If Trim(sSkinFile) <> "" Then
                SkinFile = System.Windows.Forms.Application.StartupPath & "\" & sSkinFile
                ' A saved skin whose file no longer exists falls back to no-skin mode.
                If FileExists(SkinFile) Then
                    bHasFile = True
                End If
            End If
            If bHasFile Then
                ' Checking this raises CheckedChanged, which enables the combo box.
                RadioButtonSkin.Checked = True
                ' Shows just the file name, for example "Blue.skf" from the full path ending in
                ' Skins\Blue.skf.
                ComboBox1.Text = System.IO.Path.GetFileName(SkinFile)
            Else
                RadioButtonNoSkin.Checked = True
                ComboBox1.Enabled = False
            End If
        Catch exp As System.Exception
            ' Without a Skins folder the form opens in no-skin mode.
            RadioButtonNoSkin.Checked = True
            ComboBox1.Enabled = False
        Finally
        End Try
    End Sub

    Private Sub RadioButtonSkin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonSkin.CheckedChanged
        ' Runs on both checking and unchecking, so the list is usable only while the skin option
        ' is selected.
        If RadioButtonSkin.Checked Then
            ComboBox1.Enabled = True
        Else
            ComboBox1.Enabled = False
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim sSkinFile As String
        Dim szSection As String
        Dim szKey As String
        Dim szValue As String
        Dim SettingFile As Object

        Try
            ' Stays empty when the no-skin option is chosen.
            sSkinFile = ""
            If RadioButtonSkin.Checked Then
                If Trim(ComboBox1.Text) = "" Then
                    MsgBox("Please select a program skin before proceed.", MsgBoxStyle.Critical)
                    ' Leaves the form open so the user can pick a skin or switch to no-skin.
                    Exit Sub
                End If
                sSkinFile = ComboBox1.Text
            End If
            szSection = "Skin"
            szKey = "SkinFile"
            ' For example, choosing Blue.skf writes "Skins\Blue.skf", the relative form that the
            ' load handler expects.
            szValue = "Skins\" & sSkinFile
            SettingFile = System.Windows.Forms.Application.StartupPath & "\Setting.ini"

            Call WriteINI(szSection, szKey, szValue, SettingFile)

            MsgBox(LoadAString(602), MsgBoxStyle.Information) '"Please restart MelsaNor to apply the new program skin"
            ' Reached only after the write succeeds; any exception goes to the empty Catch and the
            ' form stays open.
            Me.Close()

        Catch exp As System.Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Replaces each caption only when its localized string is non-blank, keeping the designer text
    ''' otherwise. It then applies the _9 font size constant for the two Chinese language ids and
    ''' the _8 one for all others.
    ''' </summary>
    Private Sub LoadCaption()
        'program skin
        If Trim(LoadAString(597)) <> "" Then
            Me.Text = LoadAString(597)
        End If

        'do not use skin
        If Trim(LoadAString(600)) <> "" Then
            RadioButtonNoSkin.Text = LoadAString(600)
        End If
        'use skin
        If Trim(LoadAString(601)) <> "" Then
            RadioButtonSkin.Text = LoadAString(601)
        End If
        'ok
        If Trim(LoadAString(544)) <> "" Then
            cmdOK.Text = LoadAString(544)
        End If
        'cancel
        If Trim(LoadAString(545)) <> "" Then
            cmdCancel.Text = LoadAString(545)
        End If


        Select Case szLangid
            Case "0804", "0404" 'chinese
                RadioButtonNoSkin.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)    'caption font in Traditional Chinese
                RadioButtonSkin.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)    'caption font in Traditional Chinese

                cmdCancel.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)    'caption font in Traditional Chinese
                cmdOK.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)    'caption font in Traditional Chinese

            Case Else
                RadioButtonNoSkin.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                RadioButtonSkin.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)

                cmdCancel.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                cmdOK.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
        End Select
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes without writing anything, so Setting.ini keeps its previous value.
        Me.Close()
    End Sub

End Class
