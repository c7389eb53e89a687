''' <summary>
''' Tests the INI and language-file helpers: reads without regard to case, in-place writes that keep
''' comments, blank lines and other sections, defaults for missing files, and texts looked up by id.
''' </summary>
Public Class SettingsAndTextsTests
    Inherits HostFiles

    <Fact>
    Public Sub IniKeys_AreReadWithoutRegardToCaseAndWrittenInPlaceKeepingEveryOtherLine()
        ' Language has spaces around its = and after its value, and the read trims both.
        Dim szIni As String = Put("setting.ini", "; note" & vbCrLf & "[Setting]" & vbCrLf & "Language = 0409 " & vbCrLf & vbCrLf & "[Other]" & vbCrLf & "Key=1" & vbCrLf)

        Assert.Equal("0409", GetString("language", ""))
        ' Country goes directly after Language, the last non-blank line of Setting, so the blank
        ' line before [Other] stays where it is.
        Assert.True(SetString("Country", "113"))
        Assert.True(SetLanguage("0804"))
        ' The section New does not exist, so it is appended at the end of the file together with
        ' its key.
        Assert.True(SetDataX(szIni, "New", "A", "x"))
        Assert.Equal({"; note", "[Setting]", "Language=0804", "Country=113", "", "[Other]", "Key=1", "[New]", "A=x"}, File.ReadAllLines(szIni))
        Assert.Equal("x", GetDataEx(szIni, "NEW", "a", "d"))
        Assert.Equal("d", GetDataEx(szIni, "Other", "Missing", "d"))
    End Sub

    <Fact>
    Public Sub IniAndLanguageFiles_MissingOnesGiveDefaultsAndAFailedWriteAnswersFalse()
        Assert.Equal("d", ReadINI("Setting", "Language", "d", Path.Combine(Host, "none.ini")))
        ' The folder is missing, so the write fails and WriteINI answers False instead of
        ' throwing.
        Assert.False(WriteINI("Setting", "Language", "0409", Path.Combine(Host, "no-folder/none.ini")))
        ' No language file is open, so any text id gives an empty string.
        Assert.Equal("", LoadAString(507))
        Assert.Equal("", Load999String(Path.Combine(Host, "langfile9999.resx")))
    End Sub

    <Fact>
    Public Sub LanguageFile_GivesTextsByIdAndItsNameBy999()
        OpenLanguage()

        Assert.Equal("Uninstall completed.", LoadAString(618))
        Assert.Equal("You have to close down all your MelsaNor programs before proceed to uninstall.", LoadAString(615))
        Assert.Equal("English", Load999String(Path.Combine(Host, "langfile0409.resx")))
    End Sub
End Class
