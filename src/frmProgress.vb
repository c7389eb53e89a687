' Fills the progress window's title and wait label from localized strings on load, and uses a
' larger bold label font for the two Chinese language ids.
Option Strict Off
Option Explicit On
Public Class frmProgress

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCaption()
    End Sub
    Private Sub LoadCaption()
        ' Errors are ignored line by line, so a failed string or font lookup leaves the designer's
        ' text or font in place.
        On Error Resume Next
        If Trim(LoadAString(200)) <> "" Then
            Me.Text = LoadAString(200)
        End If

        'Please wait while loading Launchpad
        If Trim(LoadAString(507)) <> "" Then
            ' The match is case-insensitive, so %UserName is replaced too.
            lbcaption.Text = Replace(LoadAString(507), "%username", szUserName, , , CompareMethod.Text)
        End If
        Select Case szLangid
            Case "0804", "0404" 'chinese
                lbcaption.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Bold)
            Case Else
                lbcaption.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Bold)
        End Select

    End Sub

End Class
