''' <summary>
''' Tests frmSkin against a Skins folder and setting.ini under Host. The list offers only .skf files
''' in sorted order, the saved choice is preselected, and OK writes SkinFile back. A saved skin
''' whose file is gone shows as no skin, and choosing Use skin with no skin selected is refused.
''' </summary>
Public Class SkinTests
    Inherits HostFiles

    <Fact>
    Public Sub ProgramSkin_ListsTheSkinsShowsTheSavedOneAndSavesTheNewChoice()
        Put("Skins/b.skf")
        Put("Skins/a.skf")
        ' readme.txt must not be listed. Because b.skf is put before a.skf, the expected order
        ' shows the list is sorted and does not follow the order the files were written.
        Put("Skins/readme.txt")
        Dim szIni As String = Put("setting.ini", "[Setting]" & vbCrLf & "Language=0409" & vbCrLf & "[Skin]" & vbCrLf & "SkinFile=Skins\b.skf" & vbCrLf)
        OpenLanguage()

        Using dlg As New Dialogs(), frm As New frmSkin
            frm.Show()
            Assert.Equal({"a.skf", "b.skf"}, frm.ComboBox1.Items.Cast(Of String))
            Assert.True(frm.RadioButtonSkin.Checked)
            Assert.Equal("b.skf", frm.ComboBox1.Text)

            frm.ComboBox1.SelectedItem = "a.skf"
            frm.cmdOK.PerformClick()
            Assert.Equal({"Please restart MelsaNor to apply the new program skin"}, dlg.Seen)
        End Using
        ' frmSkin names the file Setting.ini; it is the same file.
        Assert.Contains("SkinFile=Skins\a.skf", File.ReadAllLines(szIni))
        ' Exactly one file has this name in any case, so the write did not create a Setting.ini
        ' beside setting.ini.
        Assert.Single(Directory.GetFiles(Host).Where(Function(f) Path.GetFileName(f).ToLower() = "setting.ini"))
    End Sub

    <Fact>
    Public Sub ProgramSkin_RefusesUseSkinWithNoneChosenAndSavesNoSkinAsTheBareFolder()
        Put("Skins/a.skf")
        ' The saved skin file does not exist, so the form opens on No skin with the list disabled.
        Dim szIni As String = Put("setting.ini", "[Skin]" & vbCrLf & "SkinFile=Skins\gone.skf" & vbCrLf)

        Using dlg As New Dialogs(), frm As New frmSkin
            frm.Show()
            Assert.True(frm.RadioButtonNoSkin.Checked)
            Assert.False(frm.ComboBox1.Enabled)

            frm.RadioButtonSkin.Checked = True
            frm.cmdOK.PerformClick()
            Assert.Equal({"Please select a program skin before proceed."}, dlg.Seen)
            ' The refused choice leaves the saved value untouched.
            Assert.Contains("SkinFile=Skins\gone.skf", File.ReadAllLines(szIni))

            frm.RadioButtonNoSkin.Checked = True
            frm.cmdOK.PerformClick()
        End Using
        ' No skin is stored as the Skins folder with nothing after the separator.
        Assert.Contains("SkinFile=Skins\", File.ReadAllLines(szIni))
    End Sub
End Class
