' Keeps a list of programs in an XML file whose root element is Programs and whose Program
' children carry a Name attribute and ProgramPath, AutoLaunch and ProgramFullPath elements.
' XmlCreate writes the empty file that every other method expects, and XmlAdd appends to its root
' element. Each other method loads the whole file into an XmlDocument, scans all Program nodes
' and, when it changes anything, saves the whole document back over the file. Names are matched
' case-insensitively after trimming, the same way in the duplicate check, select, delete and
' update. XmlRetrieve fills the arrays l_ProgramName, l_ProgramPath, l_ProgramAuto,
' l_ProgramFullPath and l_NeedProcessFlag, using l_ProgramPos as the counter.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Xml
Imports System.Text
Public Class clsXMLLaunchpad

  ' Structure for XML record
  Public Structure XmlInfo
    Dim ProgramName As String  ' Program Name
    Dim ProgramPath As String  ' Program Path
    Dim AutoLaunch As String   ' Auto launch program
    Dim ProgramFullPath As String  ' Program full path
  End Structure

  ' Routine to create XML file
  Public Function XmlCreate(ByVal FullPathFileName As String) As Boolean
    ' Any existing file is deleted first, so the result is always a fresh file. Any exception
    ' gives False.
    Try
      Dim oXmlWrite As XmlTextWriter
      Dim oFileInfo As IO.FileInfo

      ' Check if we need to delete the existing XML file
      If FileExists(FullPathFileName) Then
        oFileInfo = New FileInfo(FullPathFileName)
        oFileInfo.Delete()
      End If

      ' Here we create the XML file with XmlWrite and UTF-8 encoding.
      oXmlWrite = New XmlTextWriter(FullPathFileName, New UTF8Encoding)
      With oXmlWrite
        .Indentation = 4
        .Formatting = Formatting.Indented
        .WriteStartDocument()
        .WriteComment("Please DO NOT modify, alter or delete any information in this file! ")
        .WriteComment("If you do, we are not responsible for the any risk that will happen!! ")
        .WriteStartElement("Programs")
        ' The root is closed straight away, so the file holds an empty Programs element that
        ' XmlAdd later appends Program elements to.
        .WriteEndElement()
        .WriteEndDocument()
        .Flush()
        .Close()
      End With
      oXmlWrite = Nothing
      XmlCreate = True
    Catch ex As Exception
      XmlCreate = False
    End Try
  End Function

  ' Validates whether the xml is well formed or not
  Public Function XmlValidate(ByVal FullPathFileName As String) As Boolean
    Dim oFileStream As FileStream
    Dim oXmlValidator As XmlValidatingReader
    Try
      ' A missing file gives False without being opened. Only an XmlException is caught, so other
      ' errors, such as a locked file, reach the caller.
      If FileExists(FullPathFileName) Then
        oFileStream = New FileStream(FullPathFileName, FileMode.Open)
        oXmlValidator = New XmlValidatingReader(oFileStream, XmlNodeType.Element, Nothing)
        With oXmlValidator
          .XmlResolver = Nothing
          ' Reading to the end makes the reader parse the whole file, so malformed markup anywhere
          ' raises XmlException and gives False.
          While oXmlValidator.Read()
          End While
          oXmlValidator.Close()
          oFileStream.Close()
        End With
        XmlValidate = True
      Else
        XmlValidate = False
      End If
    Catch oExcpt As XmlException
      If (Not oXmlValidator Is Nothing) Then
        oXmlValidator.Close()
      End If
      If (Not oFileStream Is Nothing) Then
        oFileStream.Close()
      End If
      XmlValidate = False
    End Try
  End Function

  ' Routine for check Program duplicated
  Public Function XmlDuplicateName(ByVal FullPathFileName As String, ByVal ProgramName As String) As Boolean
    Try
      Dim bFound As Boolean
      Dim oDoc As XmlDocument
      Dim oNode As XmlNode
      Dim oNodes As XmlNodeList

      ' On any error, including a Program node with no Name attribute, the method returns False,
      ' which reads the same as "no duplicate".
      bFound = False
      oDoc = New XmlDocument()
      oDoc.XmlResolver = Nothing
      oDoc.Load(FullPathFileName)

      oNodes = oDoc.SelectNodes("//Program")
      For Each oNode In oNodes
        If Not (oNode Is Nothing) Then
          ' For example, " Notepad " and "notepad" both reduce to "notepad" and count as the same
          ' name.
          If (LCase(Trim(oNode.Attributes("Name").Value)) = LCase(Trim(ProgramName))) Then
            bFound = True
            Exit For
          End If
        End If
      Next
      XmlDuplicateName = bFound

    Catch ex As Exception
      XmlDuplicateName = False
    End Try
  End Function

  ' Routine for adding Program to XML
  Public Function XmlAdd(ByVal FullPathFileName As String, ByVal data As XmlInfo) As Boolean
    Dim oDoc As XmlDocument
    Dim oAttr As XmlAttribute
    Try
      oDoc = New XmlDocument
      oDoc.XmlResolver = Nothing
      ' Loading an empty XmlInfo would leave nothing to append to, so the file must already exist
      ' with a root element, as XmlCreate makes it. Duplicate names are not checked here.
      oDoc.Load(FullPathFileName)

      Dim ProgramNode As XmlElement

      ProgramNode = oDoc.CreateElement("Program")
      oAttr = oDoc.CreateAttribute("Name")
      oAttr.Value = data.ProgramName
      ProgramNode.Attributes.Append(oAttr)

      ' The three empty children are created as markup, then filled through InnerText, so a < or &
      ' in a value is stored escaped instead of being parsed.
      ProgramNode.InnerXml = "<ProgramPath></ProgramPath><AutoLaunch></AutoLaunch><ProgramFullPath></ProgramFullPath>"
      ProgramNode.Item("ProgramPath").InnerText = data.ProgramPath
      ProgramNode.Item("AutoLaunch").InnerText = data.AutoLaunch
      ProgramNode.Item("ProgramFullPath").InnerText = data.ProgramFullPath
      oDoc.DocumentElement.AppendChild(ProgramNode)
      oDoc.Save(FullPathFileName)

      XmlAdd = True
    Catch ex As Exception
      ' Errors are shown to the user before False is returned.
      MsgBox(ex.Message)
      XmlAdd = False
    End Try
  End Function

  ' Retrive the selected program record
  Public Function XmlSelected(ByVal FullPathFileName As String, ByVal ProgramName As String) As XmlInfo
    Try
      Dim oDoc As XmlDocument
      Dim oNode As XmlNode
      Dim oNodes As XmlNodeList

      ' When there is no match or an error occurs, the caller gets this empty record, with all
      ' fields Nothing. The first match wins.
      XmlSelected = New XmlInfo
      oDoc = New XmlDocument
      oDoc.XmlResolver = Nothing
      oDoc.Load(FullPathFileName)
      oNodes = oDoc.SelectNodes("//Program")
      For Each oNode In oNodes
        If Not (oNode Is Nothing) Then
          If (LCase(Trim(oNode.Attributes("Name").Value)) = LCase(Trim(ProgramName))) Then
            ' The name is returned as stored, untrimmed and in its original case.
            XmlSelected.ProgramName = oNode.Attributes("Name").Value
            ' InnerText returns the stored value, so a path stored as "a&amp;b" comes back as
            ' "a&b".
            XmlSelected.ProgramPath = oNode.SelectSingleNode("ProgramPath").InnerText
            XmlSelected.AutoLaunch = oNode.SelectSingleNode("AutoLaunch").InnerText
            XmlSelected.ProgramFullPath = oNode.SelectSingleNode("ProgramFullPath").InnerText
            Exit For
          End If
        End If
      Next
    Catch ex As Exception
    End Try
  End Function

  ' Routine To retreive Program record from XML file
  Public Function XmlRetrieve(ByVal FullPathFileName As String) As Object
    Try
      Dim oDoc As XmlDocument
      Dim oNode As XmlNode
      Dim oNodes As XmlNodeList
      ' These four ReDim statements clear the arrays' contents but keep their upper bound at the
      ' current l_ProgramPos.
      ReDim l_ProgramName(l_ProgramPos)
      ReDim l_ProgramPath(l_ProgramPos)
      ReDim l_ProgramAuto(l_ProgramPos)
      ReDim l_ProgramFullPath(l_ProgramPos)

      oDoc = New XmlDocument
      oDoc.XmlResolver = Nothing
      oDoc.Load(FullPathFileName)
      oNodes = oDoc.SelectNodes("//Program")
      For Each oNode In oNodes
        If Not (oNode Is Nothing) Then
          ' Entries are added after the current l_ProgramPos. For example, starting at 0 with two
          ' Program nodes, they land at indexes 1 and 2, index 0 stays empty, and l_ProgramPos
          ' ends at 2.
          l_ProgramPos = l_ProgramPos + 1
          ReDim Preserve l_ProgramName(l_ProgramPos)
          ReDim Preserve l_ProgramPath(l_ProgramPos)
          ReDim Preserve l_ProgramAuto(l_ProgramPos)
          ReDim Preserve l_ProgramFullPath(l_ProgramPos)
          ReDim Preserve l_NeedProcessFlag(l_ProgramPos)
          l_ProgramName(l_ProgramPos) = oNode.Attributes("Name").Value
          ' Only the path is trimmed; the other values are kept as stored.
          l_ProgramPath(l_ProgramPos) = Trim(oNode.SelectSingleNode("ProgramPath").InnerText)
          l_ProgramAuto(l_ProgramPos) = oNode.SelectSingleNode("AutoLaunch").InnerText
          l_ProgramFullPath(l_ProgramPos) = oNode.SelectSingleNode("ProgramFullPath").InnerText
          ' Each loaded entry starts with its flag cleared.
          l_NeedProcessFlag(l_ProgramPos) = 0
        End If
      Next
    Catch ex As Exception
    End Try
  End Function

  ' Routine for deleting Program from XML
  Public Function XmlDelete(ByVal FullPathFileName As String, ByVal ProgramName As String) As Boolean
    Try
      Dim oDoc As XmlDocument
      Dim oNode As XmlNode
      Dim oNodes As XmlNodeList
      XmlDelete = False
      oDoc = New XmlDocument()
      oDoc.XmlResolver = Nothing
      oDoc.Load(FullPathFileName)
      oNodes = oDoc.SelectNodes("//Program")
      For Each oNode In oNodes
        If Not (oNode Is Nothing) Then
          ' The loop does not stop at a match, and the return value becomes True once a node is
          ' removed.
          If (LCase(Trim(oNode.Attributes("Name").Value)) = LCase(Trim(ProgramName))) Then
            oNode.ParentNode.RemoveChild(oNode)
            XmlDelete = True
          End If
        End If
      Next
      ' The file is rewritten even when nothing matched. Errors are swallowed.
      oDoc.Save(FullPathFileName)
    Catch ex As Exception
    End Try
  End Function

  ' Routine for update Program to XML
  Public Function XmlUpdate(ByVal FullPathFileName As String, ByVal data As XmlInfo) As Boolean
    Try
      Dim oDoc As XmlDocument
      Dim oNode As XmlNode
      Dim oNodes As XmlNodeList
      XmlUpdate = False
      oDoc = New XmlDocument()
      oDoc.XmlResolver = Nothing
      oDoc.Load(FullPathFileName)
      oNodes = oDoc.SelectNodes("//Program")
      For Each oNode In oNodes
        If Not (oNode Is Nothing) Then
          ' The match uses data.ProgramName, and the Name attribute itself is left unchanged, so
          ' its stored case and spacing remain.
          If (LCase(Trim(oNode.Attributes("Name").Value)) = LCase(Trim(data.ProgramName))) Then
            oNode.SelectSingleNode("ProgramPath").InnerText = data.ProgramPath
            oNode.SelectSingleNode("AutoLaunch").InnerText = data.AutoLaunch
            oNode.SelectSingleNode("ProgramFullPath").InnerText = data.ProgramFullPath
            XmlUpdate = True
          End If
        End If
      Next
      ' The document is saved even if no node matched, in which case the method returns False.
      oDoc.Save(FullPathFileName)
    Catch ex As Exception
    End Try
  End Function

End Class
