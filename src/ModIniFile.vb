''' <summary>
''' Keeps the application's settings in setting.ini beside the executable. CheckINI creates the file
''' with default values or fills in any blank key, so getters called after it find those defaults
''' rather than blanks. The Get and Set functions wrap ReadINI and WriteINI, which open an IniFile
''' for each call; most fix the section to Setting, while GetDataEx and SetDataX take any file and
''' section. Errors are swallowed throughout, so a failed read gives Nothing and a failed write
''' gives False.
''' </summary>
Module ModIniFile
    Function CheckINI() As Boolean
        On Error GoTo CheckINI_Error
        Dim l_file, l_App, l_Key, l_Value As String
        Dim l_Default As Object
        ' False is the result for every early exit, including the error handler, so only reaching
        ' the end returns True.
        CheckINI = False
        If Not FileExists(Application.StartupPath & "\setting.ini") Then
            ' File number 1 is used for the whole write and closed before the check below; the
            ' defaults written here match the ones filled in for blank keys in the other branch.
            FileOpen(1, Application.StartupPath & "\setting.ini", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
            PrintLine(1, "[Setting]")
            PrintLine(1, "Language=0409")
            PrintLine(1, "Charset=0")
            PrintLine(1, "Country=113")
            PrintLine(1, "")
            PrintLine(1, "[LVHeader]")
            PrintLine(1, "Item2=4454.929")
            PrintLine(1, "Item3=4770.142")
            PrintLine(1, "Item4=1140.095")
            PrintLine(1, "Item5=1099.843")
            PrintLine(1, "")
            PrintLine(1, "[Skin]")
            PrintLine(1, "SkinFile=Skins\default.skf")
            FileClose(1)
            ' If the file still does not exist after writing, the function reports False.
            If Not FileExists(Application.StartupPath & "\setting.ini") Then
                Exit Function
            End If
        Else
            l_App = "Setting"
            l_Key = "Language"
            l_Default = ""
            l_file = Application.StartupPath & "\setting.ini"
            ' Each key is read with an empty default, so a missing key and a blank value both
            ' count as empty after Trim and get the default written back; a key holding any text
            ' is left untouched.
            Dim l_String As String = ReadINI(l_App, l_Key, l_Default, l_file)
            If Trim(l_String) = "" Then
                l_Value = "0409"
                WriteINI(l_App, l_Key, l_Value, l_file)
            End If
            l_App = "Setting"
            l_Key = "Charset"
            l_String = ReadINI(l_App, l_Key, l_Default, l_file)
            If Trim(l_String) = "" Then
                l_Value = "0"
                WriteINI(l_App, l_Key, l_Value, l_file)
            End If
            l_App = "Setting"
            l_Key = "Country"
            l_String = ReadINI(l_App, l_Key, l_Default, l_file)
            If Trim(l_String) = "" Then
                l_Value = "113"
                WriteINI(l_App, l_Key, l_Value, l_file)
            End If
            l_App = "Skin"
            l_Key = "SkinFile"
            l_String = ReadINI(l_App, l_Key, l_Default, l_file)
            If Trim(l_String) = "" Then
                l_Value = "Skins\default.skf"
                WriteINI(l_App, l_Key, l_Value, l_file)
            End If
            ' The LVHeader items are stored as decimal text, so a blank Item2 becomes 4454.929.
            l_App = "LVHeader"
            l_Key = "Item2"
            l_String = ReadINI(l_App, l_Key, l_Default, l_file)
            If Trim(l_String) = "" Then
                l_Value = "4454.929"
                WriteINI(l_App, l_Key, l_Value, l_file)
            End If
            l_App = "LVHeader"
            l_Key = "Item3"
            l_String = ReadINI(l_App, l_Key, l_Default, l_file)
            If Trim(l_String) = "" Then
                l_Value = "4770.142"
                WriteINI(l_App, l_Key, l_Value, l_file)
            End If
            l_App = "LVHeader"
            l_Key = "Item4"
            l_String = ReadINI(l_App, l_Key, l_Default, l_file)
            If Trim(l_String) = "" Then
                l_Value = "1140.095"
                WriteINI(l_App, l_Key, l_Value, l_file)
            End If
            l_App = "LVHeader"
            l_Key = "Item5"
            l_String = ReadINI(l_App, l_Key, l_Default, l_file)
            If Trim(l_String) = "" Then
                l_Value = "1099.843"
                WriteINI(l_App, l_Key, l_Value, l_file)
            End If
        End If
        Return True
CheckINI_Exit:
        Exit Function
CheckINI_Error:
        Exit Function
    End Function
    ''' <summary>
    ''' Reads Language from the Setting section with an empty default, unlike GetCharset, whose
    ''' default is 0.
    ''' </summary>
    Function GetLanguage() As String
        On Error GoTo GetLanguage_Error
        Dim l_app As String = "Setting"
        Dim l_key As String = "Language"
        Dim l_Default As String = ""
        Dim l_file As String = Application.StartupPath & "\setting.ini"
        Dim l_String As String = ReadINI(l_app, l_key, l_Default, l_file)
        Return l_String
GetLanguage_Exit:
        Exit Function
GetLanguage_Error:
        Exit Function
    End Function
    ''' <summary>
    ''' Writes the given code, such as 0409, as the Language value; the result is WriteINI's success
    ''' flag.
    ''' </summary>
    Function SetLanguage(ByVal lcid As String) As Boolean
        On Error GoTo SetLanguage_Error
        Dim l_app As String = "Setting"
        Dim l_key As String = "Language"
        Dim l_file As String = Application.StartupPath & "\setting.ini"
        Dim l_bool As Boolean = WriteINI(l_app, l_key, lcid, l_file)
        Return l_bool
SetLanguage_Exit:
        Exit Function
SetLanguage_Error:
        Exit Function
    End Function
    Function GetCharset() As String
        On Error GoTo GetCharset_Error
        Dim l_app As String = "Setting"
        Dim l_key As String = "Charset"
        Dim l_Default As String = "0"
        Dim l_file As String = Application.StartupPath & "\setting.ini"
        Dim l_String As String = ReadINI(l_app, l_key, l_Default, l_file)
        Return l_String
GetCharset_Exit:
        Exit Function
GetCharset_Error:
        Exit Function
    End Function
    'read string
    Function GetDataEx(ByVal szFileName As String, ByVal szApp As String, ByVal sKey As String, ByVal sDefault As String) As String
        ' Same as ReadINI with the file name given first; on error the result is Nothing.
        On Error GoTo GetDataEx_Error
        Dim l_string As String
        l_string = ReadINI(szApp, sKey, sDefault, szFileName)
        Return l_string
GetDataEx_Exit:
        Exit Function
GetDataEx_Error:
        Exit Function
    End Function
    ''' <summary>
    ''' Same as WriteINI with the file name given first; True means the write raised no error.
    ''' </summary>
    Function SetDataX(ByVal szFileName As String, ByVal szApp As String, ByVal sKey As String, ByVal sValue As String) As Boolean
        On Error GoTo SetDataX_Error
        Dim l_bool As Boolean
        l_bool = WriteINI(szApp, sKey, sValue, szFileName)
        Return l_bool
SetDataX_Exit:
        Exit Function
SetDataX_Error:
        Exit Function
    End Function
    'Read string from setting file
    Public Function GetString(ByVal sKey As String, ByVal sDefault As String) As String
        ' Reads any key of the Setting section with the caller's default.
        On Error GoTo L_HandleError
        Dim l_app As String = "Setting"
        Dim l_key As String = sKey
        Dim l_Default As String = sDefault
        Dim l_file As String = Application.StartupPath & "\setting.ini"
        Dim l_String As String = ReadINI(l_app, l_key, l_Default, l_file)
        Return l_String
L_HandleExit:
        Exit Function
L_HandleError:

        Exit Function
    End Function
    ''' <summary>
    ''' Writes any key of the Setting section, returning False on failure.
    ''' </summary>
    Function SetString(ByVal sKey As String, ByVal sValue As String) As Boolean
        On Error GoTo SetString_Error
        Dim l_app As String = "Setting"
        Dim l_key As String = sKey
        Dim l_file As String = Application.StartupPath & "\setting.ini"
        Dim l_bool As Boolean = WriteINI(l_app, l_key, sValue, l_file)
        Return l_bool
SetString_Exit:
        Exit Function
SetString_Error:
        Exit Function
    End Function
    ''' <summary>
    ''' Builds an IniFile on the given file name for this one lookup and returns its GetString
    ''' result; any exception leaves the return value as Nothing. Both optional arguments default to
    ''' Nothing, and every caller in this module passes a file name.
    ''' </summary>
    Public Function ReadINI(ByRef psAppName As String, ByRef psKeyName As String, Optional ByRef pvsDefault As Object = Nothing, Optional ByRef pvsFileName As Object = Nothing) As String
        Try

            'extracts the string from the INI file 

            Dim objIniFile As New IniFile(pvsFileName)

            ReadINI = objIniFile.GetString(psAppName, psKeyName, pvsDefault)

            objIniFile = Nothing

ReadINI_Exit:

            Exit Function

        Catch ex As Exception
        End Try
    End Function

    '------------------------------------------------------------------------------
    Public Function WriteINI(ByRef psAppName As String, ByRef psKeyName As String, ByRef psValue As String, Optional ByRef pvsFileName As Object = Nothing) As Boolean
        Try
            ' Set before any work, so an exception thrown by the constructor or by WriteString
            ' ends the function with False.
            WriteINI = False   'assume failure.

            Dim objIniFile As IniFile

            objIniFile = New IniFile(pvsFileName)
            objIniFile.WriteString(psAppName, psKeyName, psValue)
            WriteINI = True
            objIniFile = Nothing
WriteINI_Exit:

            Exit Function

        Catch ex As Exception

        End Try
    End Function

End Module
