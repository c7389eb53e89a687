' Reads a drive's volume serial number through the Win32 GetVolumeInformation call, copies a
' directory tree, and reads a whole text file into a string. The routines share no state.
' GetSerialNumber and GetFileContents turn failures into an empty or missing result, while
' CopyDirectory lets file-system errors reach the caller.
Imports System.IO
Module ModGetSystem
    '以下函数用于获取系统信息
    'Get Serial Number

    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer

    Function GetSerialNumber(ByVal szDrive As String) As String
        On Error GoTo Error_Handling
        Dim nSerial As Integer
        Dim nResult As Integer
        Dim nFileSystemFlags As Integer
        Dim nNull As Integer
        Dim sVolName As String
        Dim sFileSystemName As String
        Dim sSerial As String = ""

        ' A trailing backslash is added when missing because the call takes a root path, so "C:"
        ' becomes "C:\" while "C:\" is left as it is.
        szDrive = IIf(Right(szDrive, 1) = "\", szDrive, szDrive & "\")
        nResult = GetVolumeInformation(szDrive, sVolName, Len(sVolName), nSerial, nNull, nFileSystemFlags, sFileSystemName, Len(sFileSystemName))
        ' A zero result means the call failed, and the caller gets an empty string instead of a
        ' number.
        If nResult = 0 Then
            GetSerialNumber = sSerial
            Exit Function
        End If
        ' The serial is held in a signed Integer, so a value with its top bit set comes out as a
        ' negative decimal number.
        sSerial = nSerial.ToString
        GetSerialNumber = sSerial   '返回真实序列号
        Exit Function
Error_Handling:
        Err.Clear()
        Resume Next
        GetSerialNumber = sSerial
        Exit Function
    End Function

    ''' <summary>
    ''' Copies the files of sourcePath into destPath, creating it if needed, then recurses into each
    ''' subfolder so the whole tree is reproduced; when overwrite is False an existing target file
    ''' is kept and skipped, and a missing source does nothing.
    ''' </summary>
    Public Sub CopyDirectory(ByVal sourcePath As String, ByVal destPath As String, ByVal overwrite As Boolean)
        Dim sourceDir As New DirectoryInfo(sourcePath)
        Dim destDir As New DirectoryInfo(destPath)
        If sourceDir.Exists Then
            If Not destDir.Exists Then
                destDir.Create()
            End If

            For Each fileItem As FileInfo In sourceDir.GetFiles
                If overwrite = True Then
                    fileItem.CopyTo(Path.Combine(destDir.FullName, fileItem.Name), True)
                Else
                    If Not (File.Exists(Path.Combine(destDir.FullName, fileItem.Name))) Then
                        fileItem.CopyTo(Path.Combine(destDir.FullName, fileItem.Name), False)
                    End If
                End If
            Next fileItem

            For Each subDir As DirectoryInfo In sourceDir.GetDirectories
                CopyDirectory(subDir.FullName, Path.Combine(destDir.FullName, subDir.Name), overwrite)
            Next subDir
        Else
            'sourceDir does not exist.
        End If
    End Sub

    ''' <summary>
    ''' Returns the whole text of the file; on any failure ErrInfo receives the exception message
    ''' and the function returns Nothing.
    ''' </summary>
    Public Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String

        Dim strContents As String
        Dim objReader As StreamReader

        Try

            objReader = New StreamReader(FullPath)

            strContents = objReader.ReadToEnd()

            objReader.Close()
            Return strContents

        Catch ex As Exception

            ErrInfo = ex.Message

        End Try
    End Function


End Module
