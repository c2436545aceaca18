Imports PcdWeldetro_ObjectLibrary
Imports Xunit

''' <summary>File|New: the host's active part program read into both grids.</summary>
Public Class NewFileTests
    Inherits Workspace

    Private Function PcdIds() As String()
        Return Characteristics.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("PcdId").Value)).ToArray()
    End Function

    <Fact>
    Public Sub NewReadsTheHeaderAndOneRowPerAxisKeyInAndFeatureControlFrame()
        StartAndNew("BRACKET.prg")

        Assert.Equal({"SN-0001", "BRACKET", "B"}, {PartValue("K1001"), PartValue("K1002"), PartValue("K1004")})
        Assert.Equal({"DIM1.X", "DIM1.Y", "KEYIN1.D", "FCF1.PLN1.FLATNESS"}, PcdIds())
        Dim y As DataGridViewRow = Row("DIM1.Y")
        Assert.Equal({"20.000", "0.200", "-0.050", "3"}, {y.Cells("Nominal").Value, y.Cells("UTol").Value, y.Cells("LTol").Value, y.Cells("K2022").Value})
        Assert.Equal({"12.500", "0.020", "-0.010"}, {Row("KEYIN1.D").Cells("Nominal").Value, Row("KEYIN1.D").Cells("UTol").Value, Row("KEYIN1.D").Cells("LTol").Value})
        Assert.Equal("0.050", Row("FCF1.PLN1.FLATNESS").Cells("UTol").Value)
        Assert.Equal("DIM1.X", Row("DIM1.X").Cells("K2001").Value)
        Assert.True(CBool(Member(Main, "IsFileDirty")))
    End Sub

    <Fact>
    Public Sub NewWithoutARunningHostSaysSoAndReadsNothing()
        Main = New WeldetroKeyConfig.frmMain()
        Main.Show()
        Application.DoEvents()
        System.Environment.SetEnvironmentVariable("PCDLRN_PART_PROGRAM", Nothing)
        Answer(DialogResult.OK)
        Invoke(Main, "NewFileMenuItem_Click", Nothing, EventArgs.Empty)

        Assert.Single(Messages)
        Assert.Equal(0, Characteristics.Rows.Count)
        Assert.False(CBool(Member(Main, "IsFileDirty")))
    End Sub

    ''' <summary>Trace fields fill the part rows of keys taken from the trace, a part comment of two
    ''' lines gives K2002 where that key is taken from the comment, a signed minus tolerance is kept
    ''' as the host option says, a true position frame gives its X and Y components with half its
    ''' tolerance, and the dimensions inside a toolkit command are read as the top-level ones.</summary>
    <Fact>
    Public Sub TraceFieldsPartCommentsAndSignedMinusTolerancesAreReadAsTheKeyConfigurationAndHostSay()
        Dim keys As CollectionKeyFields = CollectionKeyFields.XmlDeserializeKeyFields(DataPath("Settings/Default.qdascfg.xml"))
        keys.Search("K1003").Status = True
        keys.Search("K2002").WhereFrom = classKeyField.EnumWhereFromValues.PCD_COMMENT.ToString
        keys.XMLSerializeKeyFields(DataPath("Settings/Default.qdascfg.xml"))
        StartAndNew("SIGNED.prg")

        Assert.Equal("LOT-42", PartValue("K1003"))
        Assert.Equal({"Bore position X", "Bore position Y"}, {Row("DIM1.X").Cells("K2002").Value, Row("DIM1.Y").Cells("K2002").Value})
        Assert.Equal("-0.050", Row("DIM1.Y").Cells("LTol").Value)
        Assert.Equal("-0.010", Row("KEYIN1.D").Cells("LTol").Value)
        Assert.Equal("-0.020", Row("FCF1.PLN1.FLATNESS").Cells("LTol").Value)
        Dim tp As String() = {"FCF2.CIR1.TP", "FCF2.CIR1.X", "FCF2.CIR1.Y"}
        Assert.Equal({"0.100", "0.050", "0.050"}, tp.Select(Function(id) CStr(Row(id).Cells("UTol").Value)).ToArray())
        Assert.Equal({"0.000", "5.000", "7.000"}, tp.Select(Function(id) CStr(Row(id).Cells("Nominal").Value)).ToArray())
        Assert.Equal({"5.000", "0.100", "-0.100"}, {Row("TKDIM.X").Cells("Nominal").Value, Row("TKDIM.X").Cells("UTol").Value, Row("TKDIM.X").Cells("LTol").Value})
        Assert.Equal({"30.000", "0.500", "-0.500"}, {Row("TKKEY.A").Cells("Nominal").Value, Row("TKKEY.A").Cells("UTol").Value, Row("TKKEY.A").Cells("LTol").Value})
    End Sub
End Class
