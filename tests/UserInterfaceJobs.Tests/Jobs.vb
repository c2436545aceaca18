Imports System.IO
Imports PcdWeldetro_ObjectLibrary
Imports Xunit
Imports STUDY = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes

''' <summary>The operator program's jobs, each through the program's own handlers.</summary>
Public Class Jobs
    Inherits PartProgramSession

    <Fact>
    Public Sub SelectingAPartProgramCopiesItAndFillsTheMainWindow()
        ' first without the mandatory part number: refused with a message, nothing copied
        SelectPartProgram(Sub(d) KeyRow(Ctl(Of DataGridView)(d, "dgvWeldetroData"), "K1001").Cells(2).Value = "")
        ' Exactly one message, the refusal. The missing Std_Prod folder shows that nothing was
        ' copied.
        Assert.Single(Messages)
        Assert.False(Directory.Exists(DataPath("TemporaryFiles/Std_Prod")))

        ' This time the dialog is left as shown, so the example data is accepted.
        SelectPartProgram()
        ' A standard production run works on a copy of the part program under
        ' TemporaryFiles/Std_Prod.
        Dim copy As String = DataPath("TemporaryFiles/Std_Prod/part.prg")
        Assert.True(File.Exists(copy))
        ' Single requires exactly one data file whose name carries the part name and the study
        ' type.
        Dim written As String = Directory.GetFiles(DataPath("TemporaryFiles/Std_Prod"), "part_StandardProduction_*.WeldetroData.xml").Single()
        ' The part number 4711 comes from the example data file, unchanged by the dialog.
        Assert.Equal("4711", classWeldetroData.XmlDeserializeWeldetroData(written).PartData.K1001)
        Assert.True(File.Exists(DataPath("Catalogs/K4220.WeldetroCatalog.xml")))
        ' The main grid lists these six keys, in this order.
        Assert.Equal({"K0006", "K0008", "K0015", "K0014", "K0061", "K0062"}, Grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
        Assert.True(Ctl(Of Button)(Main, "btnStart").Enabled)
        ' The label shows the path of the selected part program, not the path of its copy.
        Assert.Equal(PartProgram, Ctl(Of Label)(Main, "lblSelectMeasurementRoutine").Text)
    End Sub

    <Fact>
    Public Sub MainGridOffersPredefinedAndCatalogValuesAndMarksMandatoryCells()
        SelectPartProgram()
        ' K0006 already holds a value before any run. StartRunsThePartProgramAndShowsEachDimension
        ' shows it advancing with each run.
        Assert.Equal("SN0002", KeyRow(Grid, "K0006").Cells(2).Value)
        ' Predefined values are offered as "number | text", catalog values as "(n) [..] [..] []".
        Assert.Contains("1 | Production", DirectCast(KeyRow(Grid, "K0015").Cells(2), DataGridViewComboBoxCell).Items.Cast(Of String)())
        Assert.Contains("(1) [Inspector 1] [I1] []", DirectCast(KeyRow(Grid, "K0014").Cells(2), DataGridViewComboBoxCell).Items.Cast(Of String)())
        ' True here means errors were found: K0008 is mandatory and still empty, so its cell
        ' carries an error text.
        Assert.True(Main.CheckForErrorsInDataGrid())
        Assert.NotEqual("", KeyRow(Grid, "K0008").Cells(2).ErrorText)
        ' Setting Value in code raises no editing events, so the end-of-edit handler is invoked by
        ' hand for column 2 of that row. This clears the error and updates the operator message.
        KeyRow(Grid, "K0008").Cells(2).Value = "7"
        Invoke(Main, "dgvKeySettings_CellEndEdit", Grid, New DataGridViewCellEventArgs(2, KeyRow(Grid, "K0008").Index))
        Assert.Equal("", KeyRow(Grid, "K0008").Cells(2).ErrorText)
        ' The expected text is read through gRM, so the assertion holds in whatever language the
        ' strings are in.
        Assert.Equal(DirectCast(GetGlobal("gRM"), Resources.ResourceManager).GetString("sLoadPPPressStart"), Ctl(Of Label)(Main, "lblOperatorMessage").Text)
        Assert.True(Ctl(Of Button)(Main, "btnStart").Enabled)
    End Sub

    <Fact>
    Public Sub CatalogSelectionWritesTheChosenValuesBackIntoTheMainGrid()
        SelectPartProgram()
        For Each catalogKey As String In {"K0061", "K0062"}
            Dim row As DataGridViewRow = KeyRow(Grid, catalogKey)
            ' The dialog callback is registered before the click that opens the dialog. It must
            ' press OK, otherwise the dialog stays open.
            WhenShown(Of UserInterface.frmCatalogValueSelection)(
                Sub(c)
                    If catalogKey = "K0062" Then
                        ' a process parameter's value, chosen in the lower grid
                        Ctl(Of DataGridView)(c, "dgvProcessParameterValue").Rows(0).Cells("colSelect").Value = True
                    Else
                        Dim values As DataGridView = Ctl(Of DataGridView)(c, "dgvCatalogValues1")
                        ' The last catalog value is ticked. For K0061 this writes "2" into the
                        ' main grid.
                        values.Rows(values.Rows.Count - 1).Cells("colChecked").Value = True
                    End If
                    Click(c, "btnOK")
                End Sub)
            ' A click on column 4 of a key row opens the catalog selection for that key.
            RunJob(Sub() Invoke(Main, "dgvKeySettings_CellClick", Grid, New DataGridViewCellEventArgs(4, row.Index)))
        Next
        Assert.Empty(Messages)
        Assert.Equal("2", KeyRow(Grid, "K0061").Cells(2).Value)
        Assert.Equal("[1 0]", KeyRow(Grid, "K0062").Cells(2).Value)
    End Sub

    ''' <summary>Values of two parameters are ticked row by row; unticking every value of the first again drops it.</summary>
    <Theory>
    <InlineData(False, "[1 1,2 3]")>
    <InlineData(True, "[2 3]")>
    Public Sub ProcessParameterValuesOfTwoParametersAreChosenByClickingEachParameterRow(ByVal untickFirst As Boolean, ByVal expected As String)
        ' A second process parameter, Humidity, and its lines are appended to the catalog file
        ' beside the data file before SelectPartProgram imports the catalogs, so the dialog lists
        ' two parameter rows.
        File.AppendAllLines(Path.Combine(Path.GetDirectoryName(DataFile), "catalog.dfd"),
                            {"K4242/2 Humidity", "K4249/2 2", "K4249/2 3", "K4245/1 20 C", "K4245/2 40 %", "K4245/3 60 %"})
        SelectPartProgram()
        WhenShown(Of UserInterface.frmCatalogValueSelection)(
            Sub(c)
                Dim parameters As DataGridView = Ctl(Of DataGridView)(c, "dgvCatalogValues1")
                Dim values As DataGridView = Ctl(Of DataGridView)(c, "dgvProcessParameterValue")
                ' OnMouseDown and OnMouseUp are protected, so they are reached through Invoke. The
                ' point 2 pixels inside the cell at column 1 lands on the given row.
                Dim clickRow As Action(Of Integer) =
                    Sub(index)
                        ' a click on the row: the toolkit clears the selection before it selects the row
                        Dim cell As Drawing.Rectangle = parameters.GetCellDisplayRectangle(1, index, False)
                        Dim press As New MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0)
                        Invoke(parameters, "OnMouseDown", press)
                        Invoke(parameters, "OnMouseUp", press)
                    End Sub
                For Each row As DataGridViewRow In parameters.Rows
                    clickRow(row.Index)
                    ' After a row click, the lower grid shows that parameter's values, and its
                    ' last value is ticked.
                    values.Rows(values.Rows.Count - 1).Cells("colSelect").Value = True
                Next
                If untickFirst Then
                    ' Parameter 1 is selected again, so the lower grid shows its values before
                    ' every one of them is unticked.
                    clickRow(0)
                    For Each value As DataGridViewRow In values.Rows
                        value.Cells("colSelect").Value = False
                    Next
                End If
                Click(c, "btnOK")
            End Sub)
        RunJob(Sub() Invoke(Main, "dgvKeySettings_CellClick", Grid, New DataGridViewCellEventArgs(4, KeyRow(Grid, "K0062").Index)))
        Assert.Empty(Messages)
        ' Each parameter with a ticked value appears as its number followed by the value, comma
        ' separated inside brackets. Without a value, parameter 1 drops out, which leaves "[2 3]"
        ' instead of "[1 1,2 3]".
        Assert.Equal(expected, KeyRow(Grid, "K0062").Cells(2).Value)
    End Sub

    <Fact>
    Public Sub CatalogSelectionFromThePartProgramDialogReachesItsGrid()
        ' The first selection imports the catalogs, so K1003 has a catalog to choose from in the
        ' second.
        SelectPartProgram() ' imports the catalogs
        Dim chosen As String = Nothing
        SelectPartProgram(
            Sub(d)
                Dim row As DataGridViewRow = KeyRow(Ctl(Of DataGridView)(d, "dgvWeldetroData"), "K1003")
                WhenShown(Of UserInterface.frmCatalogValueSelection)(
                    Sub(c)
                        Ctl(Of DataGridView)(c, "dgvCatalogValues1").Rows(0).Cells("colChecked").Value = True
                        Click(c, "btnOK")
                    End Sub)
                ' The catalog dialog opens from column 4 of the part program dialog's own grid.
                ' The chosen value is read before that dialog closes.
                Invoke(d, "dgvWeldetroData_CellClick", Ctl(Of DataGridView)(d, "dgvWeldetroData"), New DataGridViewCellEventArgs(4, row.Index))
                chosen = CStr(row.Cells(2).Value)
            End Sub)
        ' Joining the messages makes a failure show their texts.
        Assert.Equal("", String.Join("|", Messages))
        Assert.Equal("1", chosen)
        Dim written As String = Directory.GetFiles(DataPath("TemporaryFiles/Std_Prod"), "*.WeldetroData.xml").Single()
        ' The value chosen in the dialog reaches the written data file.
        Assert.Equal("1", classWeldetroData.XmlDeserializeWeldetroData(written).PartData.K1003)
    End Sub

    <Fact>
    Public Sub StartRunsThePartProgramAndShowsEachDimension()
        SelectPartProgram()
        Measure()
        Assert.Empty(Messages)
        ' The example part program measures two dimensions.
        Assert.Equal({"Bore X", "Bore Y"}, Results.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)).ToArray())
        ' the hidden flag beside the smiley: 1 in tolerance (green), 0 out of tolerance (red)
        Assert.Equal({1, 0}, Results.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(r.Cells(3).Value)).ToArray())
        ' One run moves K0006 from SN0002 to SN0003. The second run below moves it to SN0004.
        Assert.Equal("SN0003", KeyRow(Grid, "K0006").Cells(2).Value)
        Assert.Equal(3, Ctl(Of ToolStripProgressBar)(Main, "ProgressBar").Maximum)
        Assert.True(Ctl(Of Button)(Main, "btnStart").Enabled)
        ' a second Start attaches to the host that is still running
        Measure()
        Assert.Equal("SN0004", KeyRow(Grid, "K0006").Cells(2).Value)
    End Sub

    <Fact>
    Public Sub TheRunStartsQIRuntimeWhichWritesTheMeasuredValuesIntoTheTargetFolder()
        ' With this setting off, the run starts QI_Runtime as a separate process, which is then
        ' found in gProcRunTime.
        SetSetting("blnCallRuntimeinPP", False)
        SelectPartProgram()
        ' Settings.XML as shipped names the part program's folder; the schedule folder passes an
        ' empty one, and QI_Runtime falls back to the data folder's Data
        For Each target As String In {"TemporaryFiles/Std_Prod", "Data"}
            RunJob(AddressOf Measure)
            Dim runtime As Process = DirectCast(GetGlobal("gProcRunTime"), Process)
            ' Waits up to 30 seconds. The process is killed on timeout so it does not outlive the
            ' test.
            If Not runtime.WaitForExit(30000) Then runtime.Kill() : Assert.True(False, "QI_Runtime did not end")
            ' Subset checks only the listed lines, so other lines of the file may vary between
            ' runs.
            Assert.Subset(New HashSet(Of String)(File.ReadAllLines(DataPath(target & "/0001.dfq"))),
                          New HashSet(Of String) From {"K1001 4711", "K2001/1 Bore X", "K0001/1 10.02", "K0001/2 5.3"})
            ' Both the interface settings and the active data carry a FolderSetting. Both are
            ' switched to ScheduleFolder, so the second pass writes under Data.
            DirectCast(GetGlobal("gMyInterfaceSettings"), classWeldetroInterfaceSettings).FolderSetting = classWeldetroInterfaceSettings.EnumFolder.ScheduleFolder
            DirectCast(GetGlobal("gMyWeldetroData"), classWeldetroData).InterfaceSettings.FolderSetting = classWeldetroInterfaceSettings.EnumFolder.ScheduleFolder
        Next
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub PauseContinueAndAbortActOnTheRun()
        SelectPartProgram()
        KeyRow(Grid, "K0008").Cells(2).Value = "7"
        Dim strings As Resources.ResourceManager = DirectCast(GetGlobal("gRM"), Resources.ResourceManager)
        ' Click returns while the run goes on, so Pause acts on a run in progress.
        Click(Main, "btnStart")
        Click(Main, "btnPause_Continue")
        Assert.Equal(strings.GetString("sContinue"), Ctl(Of Button)(Main, "btnPause_Continue").Text)
        ' A WaitFor limited to 2 seconds must time out, which shows the paused run did not end.
        Assert.False(WaitFor(Function() CBool(Member(Main, "EndOfExecution")), 2), "a paused run went on")
        Click(Main, "btnPause_Continue")
        ' The run has ended only when EndOfExecution is set and TimerEndProgram has stopped.
        ' DoEvents then lets pending window updates apply before the grid is read.
        Assert.True(WaitFor(Function() CBool(Member(Main, "EndOfExecution")) AndAlso Not Ctl(Of Timer)(Main, "TimerEndProgram").Enabled))
        Application.DoEvents()
        Assert.Equal("SN0003", KeyRow(Grid, "K0006").Cells(2).Value)

        Click(Main, "btnStart")
        ' Abort follows Start at once, and the operator message must be the cancel text, read
        ' through gRM.
        Click(Main, "btnAbort")
        Assert.True(WaitFor(Function() CBool(Member(Main, "EndOfExecution")) AndAlso Not Ctl(Of Timer)(Main, "TimerEndProgram").Enabled))
        Application.DoEvents()
        Assert.Equal(strings.GetString("sUserCancelExecution"), Ctl(Of Label)(Main, "lblOperatorMessage").Text)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub AStudyRunsPartAfterPartAndLeavesTheOpenListWhenComplete()
        ' The menu handler is invoked directly, with no sender.
        Invoke(Main, "Study_Type2ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        ' These values make a study of 1 operator, 2 parts and 2 trials, four runs in all, as the
        ' counters show.
        SelectNewStudy("GRR-1", New Dictionary(Of String, String) From {{"K2205", "2"}, {"K2220", "1"}, {"K2221", "2"}})
        Assert.True(File.Exists(DataPath("TemporaryFiles/Studies/GRR-1/part.prg")))
        Assert.Contains("GRR-1", File.ReadAllText(DataPath("OpenStudies.xml")))
        Dim steps As New List(Of String)
        For run As Integer = 1 To 4
            ' The counters are read before each run. Trials advance within a part, then the part
            ' advances: 1/1/1, 1/1/2, 1/2/1, 1/2/2.
            steps.Add(String.Format("{0}/{1}/{2}", GetGlobal("gExecutedOperators"), GetGlobal("gExecutedParts"), GetGlobal("gExecutedTrials")))
            Measure()
        Next
        Assert.Equal({"1/1/1", "1/1/2", "1/2/1", "1/2/2"}, steps.ToArray())
        Assert.Empty(Messages)
        ' After the fourth run, the study leaves the open list, the program is back at standard
        ' production, and Start stays disabled.
        Assert.DoesNotContain("GRR-1", File.ReadAllText(DataPath("OpenStudies.xml")))
        Assert.Equal(STUDY.StandardProduction, GetGlobal("gEnumActiveStudyType"))
        Assert.True(Ctl(Of ToolStripMenuItem)(Main, "Study_StandardProductionToolStripMenuItem").Checked)
        Assert.False(Ctl(Of Button)(Main, "btnStart").Enabled)
    End Sub

    <Fact>
    Public Sub AnInterruptedStudyIsResumedFromTheDialogsList()
        Invoke(Main, "Study_Type2ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        SelectNewStudy("GRR-2", New Dictionary(Of String, String) From {{"K2205", "2"}, {"K2220", "1"}, {"K2221", "2"}})
        Measure()
        ' Interrupting after one run returns the program to standard production.
        Click(Main, "btnInterruptStudy")
        Assert.Equal(STUDY.StandardProduction, GetGlobal("gEnumActiveStudyType"))
        Invoke(Main, "Study_Type2ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        ' The interrupted study is picked from the dialog's list of study names.
        SelectPartProgram(Sub(d) Ctl(Of ComboBox)(d, "cboStudyName").SelectedItem = "GRR-2")
        Assert.Equal("", String.Join("|", Messages))
        Assert.Equal("GRR-2", GetGlobal("gstrActiveStudyName"))
        ' The counters resume where the interrupted study stopped: part 1, trial 2.
        Assert.Equal("1/1/2", String.Format("{0}/{1}/{2}", GetGlobal("gExecutedOperators"), GetGlobal("gExecutedParts"), GetGlobal("gExecutedTrials")))
    End Sub

    <Fact>
    Public Sub AStudyWhoseDataFileCannotBeReadIsAnnouncedAndNotWrittenOver()
        Invoke(Main, "Study_Type2ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        SelectNewStudy("GRR-3", New Dictionary(Of String, String) From {{"K2205", "2"}, {"K2220", "1"}, {"K2221", "2"}})
        ' The study's data file name is taken while the study is active.
        Dim studyFile As String = CStr(GetGlobal("gstrActiveWeldetroDataFileName"))
        Click(Main, "btnInterruptStudy")
        SelectPartProgram()
        SelectPartProgram(Sub(d)
                              Ctl(Of ComboBox)(d, "cboStudyName").SelectedItem = "GRR-3"
                              ' The file is broken after the study is chosen in the dialog but
                              ' before the dialog closes, so reading it fails.
                              File.WriteAllText(studyFile, "<broken")
                          End Sub)
        Assert.NotEmpty(Messages)
        ' The failed read is announced and leaves Start disabled.
        Assert.False(Ctl(Of Button)(Main, "btnStart").Enabled)
    End Sub

    <Fact>
    Public Sub SetupIsSavedAndItsMachineNumberBecomesK0012()
        SelectPartProgram() ' imports the catalogs, K4070 among them
        WhenShown(Of UserInterface.frmSetup)(
            Sub(s)
                Dim machines As ComboBox = Ctl(Of ComboBox)(s, "cboGageNumber")
                ' The machine is set through the combo's text, using the first item, which comes
                ' from the imported catalog.
                machines.Text = CStr(machines.Items(0))
                Ctl(Of CheckBox)(s, "chkCopyCADFile").Checked = True
                Click(s, "btnOK")
            End Sub)
        RunJob(Sub() Invoke(Main, "SetupToolStripMenuItem_Click", Nothing, EventArgs.Empty))
        ' The setting keeps the catalog item's text as shown.
        Assert.Equal("(1) [Bore diameter] [BD] [1]", Setting("sMachineNumber"))
        Assert.True(CBool(Setting("blnCopyCadFile")))
        Dim machine As String = Nothing
        ' A CAD file beside the part program is expected to be copied along with it, since
        ' blnCopyCadFile is now on.
        File.WriteAllText(Path.ChangeExtension(PartProgram, ".CAD"), "cad")
        SetSetting("strLastPartPrgPath", Path.GetDirectoryName(PartProgram)) ' the folder browsed to
        ' The part program dialog's K0012 row is filled from the saved machine number.
        SelectPartProgram(Sub(d) machine = CStr(KeyRow(Ctl(Of DataGridView)(d, "dgvWeldetroData"), "K0012").Cells(2).Value))
        Assert.Equal("(1) [Bore diameter] [BD] [1]", machine)
        Assert.True(File.Exists(DataPath("TemporaryFiles/Std_Prod/part.CAD")))
    End Sub

    <Fact>
    Public Sub AboutShowsVersionAndBuild()
        Dim version As String = Nothing, build As String = Nothing
        WhenShown(Of UserInterface.FormAbout)(
            Sub(a)
                version = Ctl(Of Label)(a, "lblProductVersion").Text
                build = Ctl(Of Label)(a, "lblBuildNumber").Text
                Click(a, "btnClose")
            End Sub)
        RunJob(Sub() Invoke(Main, "AboutToolStripMenuItem_Click", Nothing, EventArgs.Empty))
        Dim v As Version = Program.GetName().Version
        ' The version label shows the major and minor version of the program's assembly, followed
        ' by " (RC)".
        Assert.Equal(String.Format("{0}.{1} (RC)", v.Major, v.Minor), version)
        ' The build label names the platform, x86 or x64, followed by a build number.
        Assert.Matches("^x(86|64) Build # \d+$", build)
    End Sub
End Class
