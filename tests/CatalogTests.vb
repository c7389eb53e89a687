''' <summary>
''' Tests the XML catalog in two ways. The first test calls clsXMLLaunchpad's per-file methods on a
''' catalog that it creates. The other two use LoadPcVerXML and RewriteXML, which fill and write
''' back the shared arrays l_ProgramName and l_ProgramPath and the count l_ProgramPos. Those tests
''' first point CurrDriveLetter and CurrProgFolder at the folder where they put the catalog. The
''' arrays are used from index 1, so expectations skip element 0.
''' </summary>
Public Class CatalogTests
    Inherits HostFiles

    Private Shared Function Info(ByVal Name As String, ByVal ProgramPath As String, ByVal FullPath As String) As clsXMLLaunchpad.XmlInfo
        Dim data As clsXMLLaunchpad.XmlInfo
        data.ProgramName = Name
        data.ProgramPath = ProgramPath
        data.AutoLaunch = "0"
        data.ProgramFullPath = FullPath
        Return data
    End Function

    <Fact>
    Public Sub Catalog_IsCreatedValidatedAndItsProgramsAddedFoundSelectedUpdatedDeletedAndRetrieved()
        Dim szFile As String = Path.Combine(Host, "MelsaNorProgram/ProgramInit.xml")
        ' The folder is marked for removal before it is made, so it is deleted even if an
        ' assertion fails partway.
        Later("MelsaNorProgram")
        Directory.CreateDirectory(Path.GetDirectoryName(szFile))
        Dim x As New clsXMLLaunchpad

        Assert.True(x.XmlCreate(szFile))
        Assert.True(x.XmlValidate(szFile))
        Assert.True(x.XmlAdd(szFile, Info("Notes", "Apps\Notes", "")))
        Assert.True(x.XmlAdd(szFile, Info("Paint", "Apps\Paint", "E:\Apps\Paint\paint.exe")))
        ' " notes" matches Notes, so the lookup ignores surrounding spaces and case.
        Assert.True(x.XmlDuplicateName(szFile, " notes"))
        Assert.False(x.XmlDuplicateName(szFile, "Word"))
        Assert.Equal("E:\Apps\Paint\paint.exe", x.XmlSelected(szFile, "PAINT").ProgramFullPath)
        ' Update finds the entry by name and replaces its paths. The lookup just above shows that
        ' the name matches without regard to case.
        Assert.True(x.XmlUpdate(szFile, Info("Paint", "Apps\Paint2", "")))
        Assert.True(x.XmlDelete(szFile, "Notes"))
        ' Deleting an entry that is already gone answers False and does not throw.
        Assert.False(x.XmlDelete(szFile, "Notes"))

        ' The count is cleared so that the value checked below comes only from this retrieve.
        l_ProgramPos = 0
        x.XmlRetrieve(szFile)
        Assert.Equal(1, l_ProgramPos)
        Assert.Equal({"Paint", "Apps\Paint2"}, {l_ProgramName(1), l_ProgramPath(1)})
    End Sub

    <Fact>
    Public Sub LoadPcVerXML_FillsTheArraysWithFolderPathsAndRewriteXMLWritesThemBack()
        ' The first path contains an escaped ampersand and has no trailing separator. The second
        ' path already ends in one.
        Put("MelsaNorProgram/ProgramInit.xml", Catalog({"Notes", "Apps\Tom &amp; Jerry", ""}, {"Paint", "Apps\Paint\", ""}))
        CurrDriveLetter = Host & "\"
        CurrProgFolder = "\MelsaNorProgram"

        LoadPcVerXML()
        Assert.Equal(2, l_ProgramPos)
        ' Loading turns &amp; into & and adds a missing trailing backslash, so Apps\Tom &amp;
        ' Jerry becomes Apps\Tom & Jerry\, while Apps\Paint\ is unchanged.
        Assert.Equal({"Apps\Tom & Jerry\", "Apps\Paint\"}, l_ProgramPath.Skip(1))

        l_ProgramPath(2) = "Apps\Moved\"
        ' After the write-back and a reload, the names keep their order, the ampersand survives
        ' the round trip and the edited path is stored.
        RewriteXML()
        LoadPcVerXML()
        Assert.Equal({"Notes", "Paint"}, l_ProgramName.Skip(1))
        Assert.Equal({"Apps\Tom & Jerry\", "Apps\Moved\"}, l_ProgramPath.Skip(1))
    End Sub

    <Fact>
    Public Sub Catalog_MalformedOrMissingIsInvalidAndLoadsNoPrograms()
        ' The Program element is never closed, so the file is not well-formed XML.
        Dim szFile As String = Put("MelsaNorProgram/ProgramInit.xml", "<Programs><Program Name=""Notes"">")
        CurrDriveLetter = Host & "\"
        CurrProgFolder = "\MelsaNorProgram"

        Assert.False(New clsXMLLaunchpad().XmlValidate(szFile))
        Assert.False(New clsXMLLaunchpad().XmlValidate(szFile & ".missing"))
        ' A catalog that fails to parse leaves the count at zero and does not throw.
        LoadPcVerXML()
        Assert.Equal(0, l_ProgramPos)
    End Sub
End Class
