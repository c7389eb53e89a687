' Starts the program and holds helpers and global state shared with the forms. Main reads the
' settings, sets the language globals, starts the library, shows a progress form, then opens the
' main form and runs a message loop that lasts until Application.Exit is called. A blank language
' id aborts before the library is started. The file and folder tests, resource lookup and process
' launcher serve callers such as the uninstall form. GetUSBSerial fills the five g_ globals from
' tagged text returned for a drive.
Imports System.IO


Module ModGeneral

#Region "Constant"
    Public DEFAULT_FONT As String = "Tahoma"
    Public DEFAULT_FONTSIZE_8 As Integer = 8
    Public DEFAULT_FONTSIZE_9 As Integer = 9
#End Region

#Region "Global Var"
    ''' <summary>
    ''' Main sets the language id and charset from the settings, and the uninstall form chooses its
    ''' font size from szLangid.
    ''' </summary>
    Public szLangid As String
    Public szCharset As String
    Public szUserName As String
    Public ll_HandleA As Integer
    ''' <summary>
    ''' The uninstall form joins CurrDriveLetter directly in front of program paths, with no
    ''' separator added, and also passes it, quoted, to the cleanup program.
    ''' </summary>
    Public CurrDriveLetter As String
    Public CurrProgFolder As String
#End Region

#Region "Globare Variable"
    ''' <summary>
    ''' GetUSBSerial clears all five before it reads. After a blank drive letter they are empty, and
    ''' after an error they hold only what was parsed before it.
    ''' </summary>
    Public g_SerialNumber As String = ""
    Public g_Pid As String = ""
    Public g_Vid As String = ""
    Public g_Manufacturer As String = ""
    Public g_Product As String = ""
#End Region


    ''' <summary>
    ''' Created with the module, so Main can show it before the main form exists and close it on
    ''' both the normal and the error path.
    ''' </summary>
    Private frmProgress As New frmProgress

    Sub Main()
        Try

            If PrevInstance() Then
                MsgBox("Application already found running on the system. It may be running on the background. Please make sure you close the application before launching another instance again.", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

            'read setting.ini to find settings
            CheckINI()
            szLangid = GetLanguage()
            szCharset = GetCharset()

            'lets kick start the program here

            If szLangid = "" Then
                ' End stops the process at once. It runs before InitLibraryA, so the library has
                ' not been started and nothing needs releasing.
                MsgBox("Fail to determine language id. Setting.ini file may be missing or corrupted. Operation aborted.", MsgBoxStyle.Critical, "Error")
                End
            End If

            Call InitLibraryA()
            ' The owner name comes from OwnerInfo.ini beside the executable and is empty when the
            ' entry is missing.
            szUserName = ReadINI("OwnerInfo", "Name", "", System.AppDomain.CurrentDomain.BaseDirectory & "OwnerInfo.ini")

            ' Refresh paints the progress form now, because no message loop runs until
            ' Application.Run. Under Mono the window must first be shown by the X server, which
            ' DoEvents lets happen.
            With frmProgress
                .TopMost = True
                .Show()
                .Refresh()
                Application.DoEvents()
            End With

            ' The main form is shown before the progress form closes, so some window stays on
            ' screen throughout startup.
            Dim frmMain As New frmMain
            frmMain.Show()

            frmProgress.Close()

            ' Run without a form argument does not stop when a form closes. The loop ends only
            ' when Application.Exit is called, as the uninstall-all path does.
            Application.Run() ' processes Windows messages

        Catch ex As Exception
            ' A startup exception releases the library, closes the progress form and shows its
            ' message.
            KillLibraryA()
            frmProgress.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub


    Function PrevInstance() As Boolean
        PrevInstance = False
    End Function

    ''' <summary>
    ''' Returns False for a missing path, and also for a path that names a folder; FolderExists
    ''' likewise returns False for a file.
    ''' </summary>
    Function FileExists(ByVal FileFullPath As String) As Boolean

        Dim FileIn As FileInfo = New FileInfo(FileFullPath)
        Return FileIn.Exists()

    End Function

    Public Function FolderExists(ByVal FolderPath As String) As Boolean

        Dim fld As IO.DirectoryInfo = New IO.DirectoryInfo(FolderPath)

        Return fld.Exists

    End Function

    ''' <summary>
    ''' Trim drops outer spaces, each CR-LF pair becomes the literal marker &lt;NextLine&gt;, and
    ''' each double quote is doubled. For example, a value with a leading space followed by say "hi"
    ''' comes back as say ""hi"". On Error Resume Next skips any failing step.
    ''' </summary>
    Public Function FilterString(ByVal szData As String) As String

        Dim szModData As String

        On Error Resume Next

        szModData = Trim(szData)
        'convert \r\n to xml tag for parsing later
        szModData = Replace(szModData, vbCrLf, "<NextLine>")

        FilterString = Replace(szModData, Chr(34), Chr(34) & Chr(34))

    End Function

    Public Function LoadResString(ByVal ID_In As Integer) As String

        Dim rm As System.Resources.ResourceManager
        On Error GoTo LoadResString_Error
        ' The integer ID is converted to its decimal text and used as the resource name. Any
        ' error, such as a missing resource set, makes the function return an empty string.
        rm = New System.Resources.ResourceManager("MelsaNor.MelsaNorResource", _
                                            System.Reflection.Assembly.GetExecutingAssembly())
        LoadResString = rm.GetString(ID_In)
        Exit Function

LoadResString_Error:
        LoadResString = ""

    End Function

    ''' <summary>
    ''' Queries USB_Serial up to five times for tagged text about the drive and cuts out the text
    ''' between each tag pair. Results are left in the g_ globals, not returned.
    ''' </summary>
    Public Function GetUSBSerial(ByVal DriveLetter_In As String)

        Dim objUSBSer As New USB_Serial
        Dim strSerial As String, szdrive_letter As String
        Dim endpoint As Integer, startpoint As Integer, cnt As Integer

        Try

            g_SerialNumber = ""
            g_Pid = ""
            g_Vid = ""
            g_Manufacturer = ""
            g_Product = ""

            If Trim(DriveLetter_In) = "" Then
                MsgBox("Invalid USB drive")
                Exit Function
            End If

            ' A letter such as E becomes E: for the query.
            szdrive_letter = DriveLetter_In & ":"

            For cnt = 1 To 5

                strSerial = objUSBSer.GetSerialNumber(szdrive_letter)

                'get the vid
                startpoint = InStr(strSerial, "<vid>")
                endpoint = InStr(strSerial, "</vid>")
                g_Vid = ""
                If startpoint > 0 And endpoint > startpoint Then
                    ' Each offset is the length of its opening tag: 5 for vid and pid, 8 for
                    ' serial, 6 for manu and prod. For the text <vid>ABCD</vid>, startpoint is 1
                    ' and endpoint is 10, so Mid takes 10-1-5 = 4 characters from position 6,
                    ' giving ABCD. A missing or misordered tag leaves the field empty.
                    g_Vid = Mid(strSerial, startpoint + 5, endpoint - startpoint - 5)
                End If

                'get the pid
                startpoint = InStr(strSerial, "<pid>")
                endpoint = InStr(strSerial, "</pid>")
                g_Pid = ""
                If startpoint > 0 And endpoint > startpoint Then
                    g_Pid = Mid(strSerial, startpoint + 5, endpoint - startpoint - 5)
                End If

                'get the serial number
                startpoint = InStr(strSerial, "<serial>")
                endpoint = InStr(strSerial, "</serial>")
                g_SerialNumber = ""
                If startpoint > 0 And endpoint > startpoint Then
                    g_SerialNumber = Mid(strSerial, startpoint + 8, endpoint - startpoint - 8)
                End If

                'get the manufacturer
                startpoint = InStr(strSerial, "<manu>")
                endpoint = InStr(strSerial, "</manu>")
                g_Manufacturer = ""
                If startpoint > 0 And endpoint > startpoint Then
                    g_Manufacturer = Mid(strSerial, startpoint + 6, endpoint - startpoint - 6)
                End If

                'get the product
                startpoint = InStr(strSerial, "<prod>")
                endpoint = InStr(strSerial, "</prod>")
                g_Product = ""
                If startpoint > 0 And endpoint > startpoint Then
                    g_Product = Mid(strSerial, startpoint + 6, endpoint - startpoint - 6)
                End If

                ' Setting cnt to 6 ends the loop, because Next raises it to 7, which is past 5.
                ' Manufacturer and product are not checked, so retrying can stop while they are
                ' still blank.
                If Trim(g_Vid) <> "" And Trim(g_Pid) <> "" And Trim(g_SerialNumber) <> "" Then
                    cnt = 6
                End If

            Next

        Catch ex As Exception
            ' An exception ends all remaining attempts.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Function

    ''' <summary>
    ''' Starts the file without waiting for it to finish. Arguments are set only when para is
    ''' non-blank. A failure to start is swallowed, so callers test the file's existence beforehand.
    ''' </summary>
    Public Sub FileExecute(ByVal FileName As String, Optional ByVal para As String = "")
        Try
            Dim myProcess As New System.Diagnostics.Process()

            myProcess.StartInfo.FileName = FileName

            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            If Trim(para) <> "" Then
                myProcess.StartInfo.Arguments = para
            End If
            myProcess.Start()
        Catch ex As Exception

        End Try

    End Sub


End Module
