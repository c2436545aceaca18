Imports System.IO
Imports PcdWeldetro_ObjectLibrary
Imports Xunit

''' <summary>
''' The rules the export rests on: the file name, the split by file number, the check of each key
''' by its field type, the value of a predefined key, and the append to an existing .dfq.
''' </summary>
Public Class RuleTests
    Inherits Runtime

    Private Function WrittenFiles() As String()
        Return Directory.GetFiles(OutFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    <Fact>
    Public Sub AStandardProductionFileIsNamedBySegmentsSeparatorAndCounter()
        ChangeData(Sub(d)
                       With d.InterfaceSettings
                           .FileNameSegment1 = classWeldetroInterfaceSettings.EnumFileName.PartName
                           .FileNameSegment2 = classWeldetroInterfaceSettings.EnumFileName.Empty
                           .FileNameSegment3 = classWeldetroInterfaceSettings.EnumFileName.SerialNumber
                           .FileNameSegment5 = classWeldetroInterfaceSettings.EnumFileName.RevisionNumber
                           .FileNameSeparator = classWeldetroInterfaceSettings.EnumSeparator.TwoHyphens
                           .Use4DigitsCounter = True
                       End With
                   End Sub)
        ExportOnce("StandardProduction")
        ExportOnce("StandardProduction")
        Assert.Equal({"BRACKET--SN-0001--B--0001.dfq", "BRACKET--SN-0001--B--0002.dfq"}, WrittenFiles())

        ' Without any segment the counter alone names the file.
        ChangeData(Sub(d)
                       With d.InterfaceSettings
                           .FileNameSegment1 = classWeldetroInterfaceSettings.EnumFileName.Empty
                           .FileNameSegment3 = classWeldetroInterfaceSettings.EnumFileName.Empty
                           .FileNameSegment5 = classWeldetroInterfaceSettings.EnumFileName.Empty
                           .Use4DigitsCounter = False
                       End With
                   End Sub)
        ExportOnce("StandardProduction")
        Assert.Contains("0001.dfq", WrittenFiles())
    End Sub

    ''' <summary>The trace field rule with an empty file name in the trace gives no name: the export says so and writes nothing.</summary>
    <Fact>
    Public Sub AnEmptyNameFromTheTraceWritesNoFile()
        ChangeData(Sub(d)
                       d.InterfaceSettings.InterfaceFileNameRule = False
                       d.InterfaceSettings.TracefieldFileNameRule = True
                   End Sub)
        File.AppendAllText(PartProgram, "cmd|type=K_TRACE_FIELD|id=TR2|name=FILENAME|value=" & vbLf)
        OnOwnThread(Sub()
                        AnswerMessages()
                        ExportOnce("StandardProduction")
                    End Sub)

        Assert.EndsWith("Unable to create file name.", Assert.Single(Messages))
        Assert.False(File.Exists(".dfq"))
    End Sub

    <Fact>
    Public Sub EachFileNumberGetsItsOwnFileWithTheCharacteristicsMarkedForAll()
        ChangeData(Sub(d)
                       Dim numbers As String() = {"ALL", "1", "1", "2", "2", "N-A"}
                       For i As Integer = 1 To numbers.Length
                           d.CharacteristicsData(i).FileNumber = numbers(i - 1)
                       Next
                   End Sub)
        ExportOnce("Type1")

        Assert.Equal({"Part1_1.dfq", "Part1_2.dfq"}, WrittenFiles())
        Assert.Equal("K0100 3", Lines("Part1_1.dfq")(0))
        Assert.Equal({"K2002/1 Bore X", "K2002/2 Diameter", "K2002/3 Position"}, Lines("Part1_1.dfq").Where(Function(l) l.StartsWith("K2002/")).ToArray())
        Assert.Equal({"K2002/1 Bore X", "K2002/2 Temperature", "K2002/3 Plane Z"}, Lines("Part1_2.dfq").Where(Function(l) l.StartsWith("K2002/")).ToArray())
        Assert.Equal({"K0001/1 10.020", "K0001/2 20.500", "K0001/3 4.900"}, Lines("Part1_2.dfq").Where(Function(l) l.StartsWith("K0001/")).ToArray())
    End Sub

    <Fact>
    Public Sub EachKeyIsCheckedByItsFieldTypeBeforeItIsWritten()
        ChangeData(Sub(d)
                       d.KeyFieldSettings.Search("K1001").FieldType = "I5"
                       d.KeyFieldSettings.Search("K0002").FieldType = "I3"
                       d.KeyFieldSettings.Search("K0002").MaxLength = "1"
                       d.KeyFieldSettings.Search("K0001").MaxLength = "5"
                       d.KeyFieldSettings.Search("K2002").MaxLength = "4"
                       d.KeyFieldSettings.Search("K2001").FieldType = "X"
                   End Sub)
        ExportOnce("Type1")
        Dim written As String() = Lines("Part1.dfq")

        ' Whole numbers: "4711" fits I5; "255" is longer than the one place K0002 allows, "0" is not.
        Assert.Contains("K1001 4711", written)
        Assert.Equal({"K0002/1 0", "K0002/2 0", "K0002/3 0", "K0002/4 0"}, written.Where(Function(l) l.StartsWith("K0002/")).ToArray())
        ' Numbers are measured as the number they read (10.020 as 10.02): only 25.013 is too long.
        Assert.Equal({"K0001/1 10.020", "K0001/3 0.050", "K0001/4 20.500", "K0001/5 4.900"}, written.Where(Function(l) l.StartsWith("K0001/")).ToArray())
        ' Text over its length is still written; a date always; an unknown field type never.
        Assert.Contains("K2002/2 Diameter", written)
        Assert.Equal(5, written.Count(Function(l) l.StartsWith("K0004/")))
        Assert.DoesNotContain(written, Function(l) l.StartsWith("K2001/"))
    End Sub

    <Fact>
    Public Sub APredefinedKeyWithABlankCatalogExportsTheChosenValueBeforeTheBar()
        ' The configurator writes a predefined key with <Catalog />; 007 stores "value | description".
        ChangeData(Sub(d)
                       d.KeyFieldSettings.Add(New classKeyField("K0015", "", "", "K0015", "I3", False, "3", "UI_1", True, True))
                       For Each charData As classCharacteristicData In d.CharacteristicsData
                           charData.K0015 = "3 | Capability study"
                       Next
                   End Sub)
        ExportOnce("Type1")

        Assert.Equal({"K0015/1 3", "K0015/2 3", "K0015/3 3", "K0015/4 3", "K0015/5 3", "K0015/0 3"}, Lines("Part1.dfq").Where(Function(l) l.StartsWith("K0015/")).ToArray())
    End Sub

    <Fact>
    Public Sub ASecondExportAppendsItsValuesToTheDfqAndKeepsItsOwnSnapshot()
        ExportOnce("Type1")
        ExportOnce("Type1")

        Assert.Equal(JobTests.ExampleLines.Concat(JobTests.ExampleLines.Skip(18)).ToArray(), Lines("Part1.dfq"))
        Assert.True(File.Exists(Path.Combine(Folder, "Part1_00001.WeldetroData.xml")))
        Assert.True(File.Exists(Path.Combine(Folder, "Part1_00002.WeldetroData.xml")))
    End Sub

    ''' <summary>A run that ends without success exports into the temporary .dfq, and a second one appends to it.</summary>
    <Fact>
    Public Sub ASecondUnsuccessfulRunAppendsItsValuesToTheTemporaryDfq()
        For run As Integer = 1 To 2
            Assert.True(Start(DataFile, "Type1", OutFolder))
            Dim part As Object = [Module]("modGlobalDeclarations").GetField("gPcdPart", Any).GetValue(Nothing)
            Assert.True(CBool(Invoke(Window, "ReadPartProgram", part)) AndAlso CBool(Invoke(Window, "GenerateWeldetroAsciiFile", False)))
        Next

        Assert.Equal(JobTests.ExampleLines.Concat(JobTests.ExampleLines.Skip(18)).ToArray(), Lines("Part1.dfq____temp"))
    End Sub

End Class
