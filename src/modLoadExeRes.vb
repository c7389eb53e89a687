' Reads localized strings from .resx language files. InitLibraryA opens the file for the current
' szLangid, keeps the reader in ResLangfile and sets ll_HandleA to 1. LoadAString then looks up
' entries by numeric ID until KillLibraryA closes the reader. Load999String opens a file on its
' own and closes it after reading key 999.
Imports System.Resources

Module modLoadExeRes
    Public ResLangfile As ResXResourceReader

    Public Function Load999String(ByVal sFileName As String) As String
        Dim l_String As String = ""
        Try
            If FileExists(sFileName) Then
                Dim reader As New ResXResourceReader(sFileName)
                Dim de As DictionaryEntry
                Dim ResEnum As IDictionaryEnumerator = reader.GetEnumerator()
                Dim l_value1 As String
                While ResEnum.MoveNext
                    de = ResEnum.Current
                    ' Keys are compared after Trim, and the first match ends the scan; if no key
                    ' matches, the result is Nothing rather than an empty string.
                    If Trim(de.Key.ToString) = "999" Then
                        l_value1 = de.Value
                        Exit While
                    End If

                End While
                l_String = l_value1
                reader.Close()
                reader = Nothing
            End If
        Catch ex As Exception
        End Try
        Return l_String
    End Function
    '初始化语言包
    Public Sub InitLibraryA()
        Try
            ll_HandleA = 0
            ' For szLangid 0409 the file is langfile0409.resx in the startup folder.
            Dim strresname = Application.StartupPath & "\langfile" & szLangid & ".resx"
            If FileExists(strresname) Then
                ResLangfile = New ResXResourceReader(strresname)
                ll_HandleA = 1
            End If
            Exit Sub
        Catch ex As Exception
            ll_HandleA = 0
        End Try

    End Sub
    Public Sub KillLibraryA()
        Try
            ResLangfile.Close()
            ResLangfile = Nothing

        Catch ex As Exception
        End Try
    End Sub
    '从语言包中读取Stirng
    Public Function LoadAString(ByVal pl_ResID As Integer) As String
        Dim l_String As String = ""
        Try
            ' Without a successful InitLibraryA the result is an empty string.
            If ll_HandleA <> 1 Then Return l_String
            Dim reader As ResXResourceReader = ResLangfile
            Dim de As DictionaryEntry
            ' Each call enumerates the shared reader from its first entry, comparing the ID's
            ' decimal text, so 101 is matched against the key "101".
            Dim ResEnum As IDictionaryEnumerator = reader.GetEnumerator()
            Dim l_value1 As String
            While ResEnum.MoveNext
                de = ResEnum.Current
                If Trim(de.Key.ToString) = CStr(pl_ResID) Then
                    l_value1 = de.Value
                    Exit While
                End If

            End While
            l_String = l_value1

        Catch ex As Exception
        End Try
        Return l_String
    End Function


End Module
