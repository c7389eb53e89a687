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
        Dim Lines() As String = ReadLines()
        If Lines Is Nothing Then Return DefaultValue
        For Each szLine As String In Lines
            szLine = Trim(szLine)
            If Left(szLine, 1) = "[" And Right(szLine, 1) = "]" Then
                szSection = Trim(Mid(szLine, 2, Len(szLine) - 2))
            ElseIf StrComp(szSection, Section, CompareMethod.Text) = 0 AndAlso IsKey(szLine, Key) Then
                Return Trim(Mid(szLine, InStr(szLine, "=") + 1))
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
        Dim FileLines() As String = ReadLines()
        Dim Lines As New List(Of String)
        Dim szSection As String = ""
        Dim szLine As String
        Dim intInsert As Integer = -1
        Dim i As Integer

        If FileLines IsNot Nothing Then Lines.AddRange(FileLines)
        For i = 0 To Lines.Count - 1
            szLine = Trim(Lines(i))
            If Left(szLine, 1) = "[" And Right(szLine, 1) = "]" Then
                szSection = Trim(Mid(szLine, 2, Len(szLine) - 2))
                If StrComp(szSection, Section, CompareMethod.Text) = 0 Then intInsert = i + 1
            ElseIf StrComp(szSection, Section, CompareMethod.Text) = 0 And szLine <> "" Then
                If IsKey(szLine, Key) Then
                    Lines(i) = Key & "=" & Value
                    WriteLines(Lines, FileLines IsNot Nothing)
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
        WriteLines(Lines, FileLines IsNot Nothing)
    End Sub

    ''' <summary>
    ''' True where the line sets Key, whatever the case of its name.
    ''' </summary>
    Private Shared Function IsKey(ByVal szLine As String, ByVal Key As String) As Boolean
        Return InStr(szLine, "=") > 0 AndAlso StrComp(Trim(Left(szLine, InStr(szLine, "=") - 1)), Key, CompareMethod.Text) = 0
    End Function

    ''' <summary>
    ''' Gives Nothing where the file or its folder is missing. Opening the file, unlike asking
    ''' whether it exists, finds it under MONO_IOMAP whatever the case of its name.
    ''' </summary>
    Private Function ReadLines() As String()
        Try
            Return File.ReadAllLines(m_FileName)
        Catch ex As FileNotFoundException
            Return Nothing
        Catch ex As DirectoryNotFoundException
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' An existing file is opened and emptied rather than created again, so that under MONO_IOMAP
    ''' a name that differs from it only in case still reaches it.
    ''' </summary>
    Private Sub WriteLines(ByVal Lines As List(Of String), ByVal bExists As Boolean)
        Using sw As New StreamWriter(New FileStream(m_FileName, IIf(bExists, FileMode.Open, FileMode.CreateNew), FileAccess.Write))
            sw.BaseStream.SetLength(0)
            For Each szLine As String In Lines
                sw.WriteLine(szLine)
            Next
        End Using
    End Sub

End Class
