Imports System.IO
''' <summary>
''' Reads and writes the keys of one INI file for ReadINI and WriteINI. Section and key names match
''' without regard to case.
''' </summary>
Public Class IniFile
    Private m_FileName As String

    Public Sub New(ByVal FileName As String)
        m_FileName = FileName
    End Sub

    ''' <summary>
    ''' The value is trimmed. The default comes back where the file, the section or the key is
    ''' missing.
    ''' </summary>
    Public Function GetString(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
        Dim szSection As String = ""
        If Not FileExists(m_FileName) Then Return DefaultValue
        For Each szLine As String In File.ReadAllLines(m_FileName)
            szLine = Trim(szLine)
            If Left(szLine, 1) = "[" And Right(szLine, 1) = "]" Then
                szSection = Trim(Mid(szLine, 2, Len(szLine) - 2))
            ElseIf StrComp(szSection, Section, CompareMethod.Text) = 0 And InStr(szLine, "=") > 0 Then
                If StrComp(Trim(Left(szLine, InStr(szLine, "=") - 1)), Key, CompareMethod.Text) = 0 Then
                    Return Trim(Mid(szLine, InStr(szLine, "=") + 1))
                End If
            End If
        Next
        Return DefaultValue
    End Function

    ''' <summary>
    ''' Sets the key in place and keeps every other line. A missing key goes at the end of its
    ''' section, a missing section at the end of the file, and a missing file is created. A failure
    ''' throws.
    ''' </summary>
    Public Sub WriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim Lines As New List(Of String)
        Dim szSection As String = ""
        Dim szLine As String
        Dim intInsert As Integer = -1
        Dim i As Integer

        If FileExists(m_FileName) Then Lines.AddRange(File.ReadAllLines(m_FileName))
        For i = 0 To Lines.Count - 1
            szLine = Trim(Lines(i))
            If Left(szLine, 1) = "[" And Right(szLine, 1) = "]" Then
                szSection = Trim(Mid(szLine, 2, Len(szLine) - 2))
                If StrComp(szSection, Section, CompareMethod.Text) = 0 Then intInsert = i + 1
            ElseIf StrComp(szSection, Section, CompareMethod.Text) = 0 And szLine <> "" Then
                If InStr(szLine, "=") > 0 AndAlso StrComp(Trim(Left(szLine, InStr(szLine, "=") - 1)), Key, CompareMethod.Text) = 0 Then
                    Lines(i) = Key & "=" & Value
                    File.WriteAllLines(m_FileName, Lines.ToArray)
                    Exit Sub
                End If
                intInsert = i + 1
            End If
        Next
        If intInsert >= 0 Then
            Lines.Insert(intInsert, Key & "=" & Value)
        Else
            Lines.Add("[" & Section & "]")
            Lines.Add(Key & "=" & Value)
        End If
        File.WriteAllLines(m_FileName, Lines.ToArray)
    End Sub

End Class
