''' <summary>
''' Holds the launch list as parallel arrays that share one index, with slot 0 unused and real
''' entries starting at 1. LoadPcVerXML resets the arrays and reads ProgramInit.xml through
''' clsXMLLaunchpad. RewriteXML writes the current arrays back to the same file and depends on
''' XMLPath having been set by a load first.
''' </summary>
Module ModXML
    Public l_ProgramName() As String    '=db_Bookmark
    Public l_ProgramPath() As String    '=db_BookmarkFullPath
    Public l_ProgramAuto() As String    '=db_BookmarkEvent
    Public l_ProgramFullPath() As String
    Public l_NeedProcessFlag() As Short
    Public XMLPath As String
    Public l_ProgramPos As Integer = 0


    Sub LoadPcVerXML()
        Try
            XMLPath = CurrDriveLetter & CurrProgFolder & "\ProgramInit.xml"
            l_ProgramPos = 0
            ' Each array is cut back to the single slot 0, so no entries from an earlier load
            ' remain.
            ReDim l_ProgramName(0 To l_ProgramPos)
            ReDim l_ProgramPath(0 To l_ProgramPos)
            ReDim l_ProgramAuto(0 To l_ProgramPos)
            ReDim l_ProgramFullPath(0 To l_ProgramPos)
            ReDim l_NeedProcessFlag(0 To l_ProgramPos)

            Dim x As clsXMLLaunchpad
            x = New clsXMLLaunchpad()
            If Not x.XmlValidate(XMLPath) Then Exit Sub
            x.XmlRetrieve(XMLPath)
            Dim l_pos As Integer
            ' The bound comes from l_ProgramName while l_ProgramPath is indexed, so both arrays
            ' must have the same length; a path such as C:\Tools becomes C:\Tools\.
            For l_pos = 1 To l_ProgramName.GetUpperBound(0)

                If Right(l_ProgramPath(l_pos), 1) <> "\" Then l_ProgramPath(l_pos) = l_ProgramPath(l_pos) & "\"
            Next l_pos
            x = Nothing
        Catch ex As Exception

        End Try
    End Sub
    Sub RewriteXML()
        Try
            Dim x As clsXMLLaunchpad
            x = New clsXMLLaunchpad()
            If Not x.XmlValidate(XMLPath) Then Exit Sub
            Dim l_Launchpad As clsXMLLaunchpad.XmlInfo
            Dim l_pos As Integer

            ' Every named entry is deleted before any is added, with l_ProgramPos as the count;
            ' when it is 0 nothing is written.
            For l_pos = 1 To l_ProgramPos
                If x.XmlDelete(XMLPath, l_ProgramName(l_pos)) = True Then

                End If

            Next l_pos
            For l_pos = 1 To l_ProgramPos
                l_Launchpad.ProgramName = l_ProgramName(l_pos)
                l_Launchpad.ProgramPath = l_ProgramPath(l_pos)
                l_Launchpad.AutoLaunch = l_ProgramAuto(l_pos)
                l_Launchpad.ProgramFullPath = l_ProgramFullPath(l_pos)
                If x.XmlAdd(XMLPath, l_Launchpad) = True Then

                End If

            Next l_pos
            x = Nothing
        Catch ex As Exception
        End Try
    End Sub

End Module
