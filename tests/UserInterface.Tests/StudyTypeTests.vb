Imports PcdWeldetro_ObjectLibrary
Imports Xunit

''' <summary>Study types as they cross files and programs: the names are 004's EnumStudyTypes names.</summary>
Public Class StudyTypeTests
    Inherits OperatorProgram

    ''' <summary>
    ''' Walks the menu depth first and yields the items that have no drop-down items. Separators and
    ''' other non-menu items are skipped. Leaves come out in menu order, and the final Assert.Equal
    ''' depends on that order.
    ''' </summary>
    Private Shared Iterator Function Leaves(ByVal item As ToolStripMenuItem) As IEnumerable(Of ToolStripMenuItem)
        If item.DropDownItems.Count = 0 Then Yield item
        For Each child As ToolStripItem In item.DropDownItems
            If TypeOf child Is ToolStripMenuItem Then
                For Each leaf In Leaves(CType(child, ToolStripMenuItem))
                    Yield leaf
                Next
            End If
        Next
    End Function

    <Fact>
    Public Sub ModeMenu_SetsStudyTypesWhoseNamesQIRuntimeAccepts()
        ' QI_Runtime is loaded by assembly name, and its window type is found by its simple name.
        Dim runtimeForm As Type = Reflection.Assembly.Load("QI_Runtime").GetTypes().First(Function(t) t.Name = "frmMain")
        ' Only the name check is asked of QI_Runtime's window, so it is not built.
        Dim qiRuntime As Object = System.Runtime.Serialization.FormatterServices.GetUninitializedObject(runtimeForm)
        ' The operator window is constructed but never shown. The Using block disposes it.
        Using main As New UserInterface.frmMain
            Dim names As New List(Of String)
            For Each leaf In Leaves(Member(Of ToolStripMenuItem)(main, "_ModeToolStripMenuItem"))
                ' PerformClick runs the leaf's click handler. That handler is expected to check
                ' the leaf and to set gEnumActiveStudyType, which is read right after.
                leaf.PerformClick()
                ' The third argument of QI_Runtime's command line is this name (frmMain.5 btnStart_Click).
                Dim studyType As classStudy.EnumStudyTypes = CType(GetGlobal("gEnumActiveStudyType"), classStudy.EnumStudyTypes)
                Assert.True(leaf.Checked, leaf.Text)
                names.Add(studyType.ToString)
                ' The enum's name is the string QI_Runtime must accept, so each study type the
                ' menu can set is checked against IsValidStudyMode.
                Assert.True(CBool(Invoke(qiRuntime, "IsValidStudyMode", studyType.ToString)), studyType.ToString)
            Next
            ' Exactly eleven leaves in this order. Adding, removing or moving a menu leaf fails
            ' the test here.
            Assert.Equal({"StandardProduction", "SpecialCheck", "Type1", "Type2", "Type3", "PreRunTest1Part", "PreRunTest5Parts",
                          "ProcessCapability", "ToolChange", "ColdStartTest", "SpecialStudy"}, names)
        End Using
    End Sub

    <Fact>
    Public Sub OpenStudiesList_KeepsTheStudiesWithAFolderAndTheirTypes()
        Dim studies As String = DataPath("TemporaryFiles/Studies")
        ' "Kept" has both a folder and a list entry. "NotListed" has only a folder.
        IO.Directory.CreateDirectory(studies & "/Kept")
        IO.Directory.CreateDirectory(studies & "/NotListed")
        Dim list As New CollectionStudies
        list.Add(New classStudy("pp.prg", "orig.prg", "Kept", classStudy.EnumStudyTypes.Type2, "", 1, 10))
        ' "NoFolder" has only a list entry, so the list must drop it.
        list.Add(New classStudy("pp.prg", "orig.prg", "NoFolder", classStudy.EnumStudyTypes.Linearity, "", 0, 5))
        list.XMLSerializeStudies(DataPath("OpenStudies.xml"))

        Using main As New UserInterface.frmMain
            ' The returned list holds only studies whose folder exists.
            Dim synchronised = CType(Invoke(main, "SynchronizeOpenStudyXmlFileWithStudiesData"), CollectionStudies)
            Assert.Equal({"Kept"}, synchronised.Select(Function(s) s.StudyName).ToArray())
        End Using

        ' Reading the file back shows the pruned list was also written to disk, not only returned,
        ' and that the kept study's type and count of 1 survive the rewrite.
        Dim reread = CollectionStudies.XmlDeserializeStudies(DataPath("OpenStudies.xml"))
        Assert.Equal({"Kept"}, reread.Select(Function(s) s.StudyName).ToArray())
        Assert.Equal(classStudy.EnumStudyTypes.Type2, reread(0).StudyType)
        Assert.Equal(1, reread(0).CurrentFinishedParts)
        ' A study folder with no list entry is deleted.
        Assert.False(IO.Directory.Exists(studies & "/NotListed"))
        Assert.True(IO.Directory.Exists(studies & "/Kept"))
    End Sub

End Class
