Imports System.IO
Imports PcdWeldetro_ObjectLibrary
Imports Xunit
Imports STUDY = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes

''' <summary>
''' A part program with the data file the configurator writes beside it, and the operator's steps
''' on the main window: select it (or a study), start a run and wait for its end.
''' </summary>
Public MustInherit Class PartProgramSession
    Inherits OperatorProgram

    Protected ReadOnly PartProgram As String
    Protected ReadOnly DataFile As String

    Public Sub New()
        Dim folder As String = Path.Combine(Home, "programs")
        Directory.CreateDirectory(folder)
        PartProgram = Path.Combine(folder, "part.prg")
        DataFile = Path.Combine(folder, "part.WeldetroData.xml")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "part.prg"), PartProgram)
        File.Copy(Path.Combine(ProgramFolder, "Catalogs", "Catalog Example.dfd"), Path.Combine(folder, "catalog.dfd"))
        WriteDataFile(DataFile, Path.Combine(folder, "catalog.dfd"))
    End Sub

    ''' <summary>The data file the configurator writes beside a part program.</summary>
    Private Shared Sub WriteDataFile(ByVal fileName As String, ByVal catalog As String)
        Dim d As New classWeldetroData With {.PartData = New classPartData With {.K1001 = "4711"}}
        d.CharacteristicsData = New CollectionCharacteristicsData From {
            New classCharacteristicData With {.CmdCounter = 0, .K0006 = "SN0001"},
            New classCharacteristicData With {.CmdCounter = 1, .PcdId = "DIM1.X", .K2001 = "Bore X", .Nominal = "10", .UTol = "0.1", .LTol = "-0.1"},
            New classCharacteristicData With {.CmdCounter = 2, .PcdId = "DIM1.Y", .K2001 = "Bore Y", .Nominal = "5", .UTol = "0.1", .LTol = "-0.1"}}
        ' Key, custom name, catalog, field name, type, mandatory, length, where from, predefined, active
        d.KeyFieldSettings = New CollectionKeyFields From {
            New classKeyField("K1001", "", "", "Part number", "AN", True, "30", "UI_2", False, True),
            New classKeyField("K1003", "", "K4220", "Machines", "A", False, "40", "UI_2", False, True),
            New classKeyField("K0012", "", "", "Machine", "I", False, "10", "UI_2", False, True),
            New classKeyField("K2205", "", "", "Parts", "I", False, "5", "UI_2", False, True),
            New classKeyField("K2220", "", "", "Operators", "I", False, "5", "UI_2", False, True),
            New classKeyField("K2221", "", "", "Trials", "I", False, "5", "UI_2", False, True),
            New classKeyField("K2222", "", "", "Reference measurements", "I", False, "5", "UI_2", False, True),
            New classKeyField("K0006", "", "", "Part ident", "A", True, "14", "UI_1", False, True),
            New classKeyField("K0008", "", "", "Operator", "I", True, "10", "UI_1", False, True),
            New classKeyField("K0015", "", "", "Cause", "I", False, "5", "UI_1", True, True),
            New classKeyField("K0014", "", "K4090", "Inspector", "A", False, "20", "UI_1", False, True),
            New classKeyField("K0061", "", "K4220", "Machines", "A", False, "40", "UI_1", False, True),
            New classKeyField("K0062", "", "K4240", "Process parameters", "A", False, "40", "UI_1", False, True),
            New classKeyField("K2001", "", "", "Characteristic", "AN", False, "20", "WELDETRO_CFG", False, True),
            New classKeyField("K0001", "", "", "Measured value", "F", False, "20", "PCD_DIM", False, True)}
        ' the interface settings as the configurator copies them into the data file
        d.InterfaceSettings = classWeldetroInterfaceSettings.XmlDeserializeInterfaceSettings(Path.Combine(ProgramFolder, "Settings", "Settings.XML"))
        d.CatalogFile = New classCatalogFile(catalog)
        d.XMLSerializeWeldetroData(fileName)
    End Sub

    Protected ReadOnly Property Grid As DataGridView
        Get
            Return Ctl(Of DataGridView)(Main, "dgvKeySettings")
        End Get
    End Property

    Protected ReadOnly Property Results As DataGridView
        Get
            Return Ctl(Of DataGridView)(Main, "dgvStatusLastPart")
        End Get
    End Property

    Protected Function KeyRow(ByVal grid As DataGridView, ByVal key As String) As DataGridViewRow
        Return grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = key)
    End Function

    ''' <summary>File|Select part program: the dialog shows the part program last used, answered with OK.</summary>
    Protected Sub SelectPartProgram(Optional ByVal answer As Action(Of UserInterface.frmSelectPartProgram) = Nothing)
        Ctl(Of Label)(Main, "lblSelectMeasurementRoutine").Text = PartProgram
        WhenShown(Of UserInterface.frmSelectPartProgram)(
            Sub(d)
                If answer IsNot Nothing Then answer(d)
                Click(d, "btnOK")
            End Sub)
        RunJob(Sub() Invoke(Main, "SelectMeasurementRoutineToolStripMenuItem_Click", Main, EventArgs.Empty))
    End Sub

    ''' <summary>The dialog's "add new study": a new name, then the part program browsed to, and the study keys.</summary>
    Protected Sub SelectNewStudy(ByVal name As String, ByVal keys As Dictionary(Of String, String))
        SelectPartProgram(
            Sub(d)
                Ctl(Of CheckBox)(d, "chkAddNewStudy").Checked = True
                Ctl(Of TextBox)(d, "txtNewStudyName").Text = name
                ' what Browse does with the file chosen
                d.GetType().GetField("WeldetroDataLoadComplete", Any).SetValue(d, False)
                Ctl(Of TextBox)(d, "txtMeasurementRoutine").Text = PartProgram
                d.FillCharDataInDataGridView(classWeldetroData.XmlDeserializeWeldetroData(DataFile))
                For Each k In keys
                    KeyRow(Ctl(Of DataGridView)(d, "dgvWeldetroData"), k.Key).Cells(2).Value = k.Value
                Next
            End Sub)
    End Sub

    ''' <summary>Start, then wait until the host has executed the part program and the run is closed.</summary>
    Protected Sub Measure()
        If CStr(KeyRow(Grid, "K0008").Cells(2).Value) = "" Then KeyRow(Grid, "K0008").Cells(2).Value = "7"
        Click(Main, "btnStart")
        Assert.True(WaitFor(Function() CBool(Member(Main, "EndOfExecution")) AndAlso Not Ctl(Of Timer)(Main, "TimerEndProgram").Enabled), "the run did not end")
        Application.DoEvents()
    End Sub
End Class
