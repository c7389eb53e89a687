Imports System.Reflection

''' <summary>
''' Starts the whole program through ModGeneral.Main, and calls CheckINI on its own. Both tests work
''' on setting.ini in Host.
''' </summary>
Public Class StartTests
    Inherits HostFiles

    <Fact>
    Public Sub Main_WritesSettingsShowsSplashWithOwnerThenMainWindowAndEndsWhenItCloses()
        Dim szIni As String = Path.Combine(Host, "setting.ini")
        Dim szOwner As String = AppDomain.CurrentDomain.BaseDirectory & "OwnerInfo.ini" ' the path that Main reads
        Dim bMainShown As Boolean = False
        Later("setting.ini")
        ' With no setting.ini present, Main has to write a complete default file.
        File.Delete(szIni)
        PutBuilt("langfile0409.resx")
        File.WriteAllText(szOwner, "[OwnerInfo]" & vbCrLf & "Name=Alice" & vbCrLf)
        ' Main returns only when its message loop ends. This timer closes frmMain once it appears,
        ' and closing frmMain calls Application.Exit, which ends that loop.
        Dim Ticker As New Timer With {.Interval = 100}
        AddHandler Ticker.Tick, Sub()
                                    For Each frm As frmMain In Application.OpenForms.OfType(Of frmMain).ToArray()
                                        ' Visibility is recorded before Close, because that is the
                                        ' only proof the main window was shown.
                                        bMainShown = frm.Visible
                                        frm.Close()
                                    Next
                                End Sub
        Ticker.Start()
        Try
            ModGeneral.Main()
        Finally
            Ticker.Dispose()
            File.Delete(szOwner)
        End Try

        ' The splash form is read from a private shared field after Main returns. Its caption
        ' carries the name taken from OwnerInfo.ini.
        Dim splash As frmProgress = GetType(ModGeneral).GetField("frmProgress", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Assert.Equal("Hang on Alice! MelsaNor is loading the application", splash.lbcaption.Text)
        Assert.True(bMainShown)
        Assert.Equal("0409", szLangid)
        ' The expected default file has blank lines between sections and no blank line after the
        ' last one.
        Assert.Equal({"[Setting]", "Language=0409", "Charset=0", "Country=113", "", "[LVHeader]", "Item2=4454.929", "Item3=4770.142", _
                      "Item4=1140.095", "Item5=1099.843", "", "[Skin]", "SkinFile=Skins\default.skf"}, File.ReadAllLines(szIni))
    End Sub

    <Fact>
    Public Sub CheckINI_AddsMissingKeysKeepsTheLanguageAndItsWindowsTake9PointFonts()
        ' Only Language is present, so CheckINI must add every other key and keep 0804.
        Dim szIni As String = Put("setting.ini", "[Setting]" & vbCrLf & "Language=0804" & vbCrLf)

        Assert.True(CheckINI())
        Assert.Equal("0804", GetLanguage())
        Assert.Equal("0", GetCharset())
        Assert.Equal("113", ReadINI("Setting", "Country", "", szIni))
        Assert.Equal("Skins\default.skf", ReadINI("Skin", "SkinFile", "", szIni))
        Assert.Equal("1099.843", ReadINI("LVHeader", "Item5", "", szIni))

        ' The language is set before the form is built, because this test checks that under it the
        ' window's buttons take a 9 point font.
        szLangid = GetLanguage()
        Using frm As New frmUninstall
            frm.Show()
            Assert.Equal(9, frm.cmdUninstall.Font.Size)
        End Using
    End Sub
End Class
