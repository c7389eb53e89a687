''' <summary>
''' Stand-in for the USB descriptor library, which reads the USB device behind a drive. There is no
''' device here, so the descriptor is read from the table usbdevices.ini beside the executable: a
''' section for each drive as it is passed, e.g. [E:], with the keys vid, pid, serial, manu and prod.
''' </summary>
Public Class USB_Serial

    ''' <summary>
    ''' Gives &lt;vid&gt;..&lt;/vid&gt;&lt;pid&gt;..&lt;/pid&gt;&lt;serial&gt;..&lt;/serial&gt;&lt;manu&gt;..&lt;/manu&gt;&lt;prod&gt;..&lt;/prod&gt;
    ''' for the drive. An absent key gives no tag; a drive with no section gives "".
    ''' </summary>
    Public Function GetSerialNumber(ByVal DriveLetter As String) As String
        Dim szFile As String = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "usbdevices.ini")
        Dim szSection As String = ""
        Dim szDescriptor As String = ""
        Dim szKey As String

        If Not IO.File.Exists(szFile) Then Return ""
        For Each szLine As String In IO.File.ReadAllLines(szFile)
            szLine = Trim(szLine)
            If Left(szLine, 1) = "[" And Right(szLine, 1) = "]" Then
                szSection = Trim(Mid(szLine, 2, Len(szLine) - 2))
            ElseIf StrComp(szSection, DriveLetter, CompareMethod.Text) = 0 And InStr(szLine, "=") > 0 Then
                szKey = LCase(Trim(Left(szLine, InStr(szLine, "=") - 1)))
                Select Case szKey
                    Case "vid", "pid", "serial", "manu", "prod"
                        szDescriptor = szDescriptor & "<" & szKey & ">" & Trim(Mid(szLine, InStr(szLine, "=") + 1)) & "</" & szKey & ">"
                End Select
            End If
        Next
        Return szDescriptor
    End Function

End Class
