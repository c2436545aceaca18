Imports System.Drawing
Imports System.IO
Imports PcdWeldetro_ObjectLibrary
Imports Xunit
Imports STUDY = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes

''' <summary>The rules the jobs rest on.</summary>
Public Class Rules
    Inherits PartProgramSession

    ''' <summary>
    ''' Each study type advances its own counters run by run (operator/part/trial/reference
    ''' measurement as Start saves them) and ends, leaving the open studies, after its last run.
    ''' </summary>
    <Theory>
    <InlineData(STUDY.Type1, "K2222=3", "0/0/0/1,0/0/0/2,0/0/0/3")>
    <InlineData(STUDY.Type2, "K2205=1;K2220=2;K2221=2", "1/1/1/0,1/1/2/0,2/1/1/0,2/1/2/0")>
    <InlineData(STUDY.Linearity, "K2205=2;K2221=2;K2222=1", "0/1/1/0,0/2/1/0,0/1/2/0,0/2/2/0")>
    Public Sub StudyCountersAdvancePerRunAndTheStudyEnds(ByVal type As STUDY, ByVal keys As String, ByVal expected As String)
        ' The study type is put on the main window before the dialog opens; the loop below keeps
        ' measuring only while gEnumActiveStudyType still equals this type.
        Main.UpdateStudyModePanels(type)
        ' "K2205=1;K2220=2" splits on ";" and then "=" into {K2205: "1", K2220: "2"}, and each
        ' value goes into column 2 of that key's row in the dialog grid.
        SelectNewStudy("S-" & type.ToString(), keys.Split(";"c).ToDictionary(Function(k) k.Split("="c)(0), Function(k) k.Split("="c)(1)))
        Dim steps As New List(Of String)
        Do
            ' Each entry is taken before its run, in operator/part/trial/reference order. For
            ' Type2 with one part, two operators and two trials, this gives four entries: 1/1/1/0,
            ' 1/1/2/0, 2/1/1/0, 2/1/2/0.
            steps.Add(String.Join("/", {"gExecutedOperators", "gExecutedParts", "gExecutedTrials", "gExecutedRefMeas"}.Select(Function(n) GetGlobal(n).ToString())))
            Measure()
        Loop While CType(GetGlobal("gEnumActiveStudyType"), STUDY) = type AndAlso steps.Count < 10
        ' An empty list means no unanswered modal window, such as a message box, opened during any
        ' run.
        Assert.Empty(Messages)
        Assert.Equal(expected, String.Join(",", steps))
        Assert.DoesNotContain("S-" & type.ToString(), File.ReadAllText(DataPath("OpenStudies.xml")))
    End Sub

    ''' <summary>A reference measurement study resumed after its first run goes on with the second.</summary>
    <Fact>
    Public Sub AResumedReferenceStudyGoesOnWithItsNextMeasurement()
        Main.UpdateStudyModePanels(STUDY.Type1)
        ' A Type1 study of three reference measurements is created, and only its first one is run
        ' before the interrupt.
        SelectNewStudy("REF-1", New Dictionary(Of String, String) From {{"K2222", "3"}})
        Measure()
        Click(Main, "btnInterruptStudy")
        Main.UpdateStudyModePanels(STUDY.Type1)
        ' The existing study is picked by name in the dialog's combo box instead of being added as
        ' new.
        SelectPartProgram(Sub(d) Ctl(Of ComboBox)(d, "cboStudyName").SelectedItem = "REF-1")
        Assert.Empty(Messages)
        Assert.Equal(2, GetGlobal("gExecutedRefMeas"))
    End Sub

    ''' <summary>A completed special check run asks for the next part, as production does; only a cancel says cancelled.</summary>
    <Fact>
    Public Sub ACompletedSpecialCheckRunAsksForTheNextPart()
        ' The menu handler is called directly with no sender, which puts the main window into
        ' special check mode before the part program is chosen.
        Invoke(Main, "SpecialCheckToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        SelectPartProgram()
        Measure()
        Assert.Empty(Messages)
        ' The expected text comes from the same ResourceManager the constructor put into gRM, so
        ' it matches whatever language the program is using.
        Assert.Equal(DirectCast(GetGlobal("gRM"), Resources.ResourceManager).GetString("sLoadNewPart"), Ctl(Of Label)(Main, "lblOperatorMessage").Text)
    End Sub

    ''' <summary>QI_Runtime gets the data file, the study type and the target folder: the part program's folder, or the default folder's tree.</summary>
    <Theory>
    <InlineData(classWeldetroInterfaceSettings.EnumFolder.PartProgramFolder)>
    <InlineData(classWeldetroInterfaceSettings.EnumFolder.DefaultFolder)>
    Public Sub QIRuntimeIsStartedWithDataFileStudyTypeAndTargetFolder(ByVal folderSetting As classWeldetroInterfaceSettings.EnumFolder)
        Dim settings As New classWeldetroInterfaceSettings With {.FolderSetting = folderSetting, .DefaultFolder = Path.Combine(Home, "export")}
        ' This replaces the Settings.XML that the splash screen copied into the data folder, so
        ' the run reads this folder choice.
        settings.XMLSerializeInterfaceSettings(DataPath("Settings/Settings.XML"))
        SetSetting("blnCallRuntimeinPP", False)
        SelectPartProgram()
        ' The Process object is taken after selection and before the run; the same object's
        ' StartInfo is checked after Measure.
        Dim runtime As Process = DirectCast(GetGlobal("gProcRunTime"), Process)
        Dim folderBefore As String = Directory.GetCurrentDirectory()
        ' The current directory belongs to the whole process, so the Finally block restores it for
        ' the tests that follow.
        Directory.SetCurrentDirectory(Home) ' QI_Runtime starts in this folder
        Try
            Measure()
            Assert.Empty(Messages)
            Assert.Equal(Path.Combine(ProgramFolder, "QI_Runtime.exe"), runtime.StartInfo.FileName)
            Dim dataFile As String = CStr(GetGlobal("gstrActiveWeldetroDataFileName"))
            Dim folder As String = Path.GetDirectoryName(CStr(GetGlobal("gstrActivePPName")))
            If folderSetting = classWeldetroInterfaceSettings.EnumFolder.DefaultFolder Then
                ' For the default folder, the expected target is the Std_Prod subfolder under
                ' Home\export, joined with a literal backslash.
                folder = Path.Combine(Home, "export") & "\Std_Prod"
                Assert.True(Directory.Exists(folder)) ' the tree the main window makes at its start
            End If
            ' The arguments are three quoted values separated by spaces: the data file,
            ' "StandardProduction" and the target folder.
            Assert.Equal("""" & dataFile & """ ""StandardProduction"" """ & folder & """", runtime.StartInfo.Arguments)
        Finally
            Directory.SetCurrentDirectory(folderBefore)
            Try
                ' Kill throws if the process never started or has already exited, which is why the
                ' exception is swallowed.
                runtime.Kill()
            Catch
            End Try
        End Try
    End Sub

    <Fact>
    Public Sub StudyKeysOutsideTheStudySettingsFallBackToTheirDefault()
        ' These study settings are written into the data folder before the Type2 study is
        ' selected.
        Dim settings As New classStudyKeySettings("2", New classKeyValues("5", "1", "10", False), New classKeyValues("0", "0", "0", False),
                                                  New classKeyValues("1", "1", "3", False), New classKeyValues("2", "1", "5", False), New classKeyValues("0", "0", "0", False))
        settings.XMLSerializeWeldetroData(DataPath("Settings/Type2.StudySettings.XML"))
        Main.UpdateStudyModePanels(STUDY.Type2)
        SelectNewStudy("S-range", New Dictionary(Of String, String) From {{"K2205", "99"}, {"K2221", "3"}})
        Assert.Empty(Messages)
        ' The requested 99 parts come out as 5 and the 3 trials are kept; operators, given no
        ' value, come out as 1.
        Assert.Equal(5, GetGlobal("gTotalParts"))
        Assert.Equal(3, GetGlobal("gTotalTrials"))
        Assert.Equal(1, GetGlobal("gTotalOperators"))
    End Sub

    <Fact>
    Public Sub ANewStudyIsNotCreatedWhileMandatoryValuesAreMissing()
        Main.UpdateStudyModePanels(STUDY.Type2)
        ' K1001 is mandatory in the data file, so clearing it should refuse the study and show
        ' exactly one message box.
        SelectNewStudy("S-refused", New Dictionary(Of String, String) From {{"K1001", ""}, {"K2205", "2"}, {"K2220", "1"}, {"K2221", "2"}})
        Assert.Single(Messages)
        Assert.False(Directory.Exists(DataPath("TemporaryFiles/Studies/S-refused")))
        Assert.DoesNotContain("S-refused", File.ReadAllText(DataPath("OpenStudies.xml")))
    End Sub

    <Fact>
    Public Sub AnEmptyMandatoryMainGridValueIsAnnouncedWhenTheGridIsFilled()
        SelectPartProgram()
        ' Only selection has run here; Measure, which enters 7 for the mandatory K0008, has not,
        ' so refilling the grid should mark the operator message red.
        Invoke(Main, "SetupDataGridArea")
        Assert.Equal(Color.Red, Ctl(Of Label)(Main, "lblOperatorMessage").BackColor)
    End Sub

    ''' <summary>modK0006: the part ident splits into its text and trailing counter, and the counter counts up keeping its width.</summary>
    <Theory>
    <InlineData("Part0042", "Part", "0042", False, "0043")>
    <InlineData("SN0099", "SN", "0099", False, "0100")>
    <InlineData("7", "", "7", False, "8")>
    <InlineData("AB0009", "AB", "0009", True, "0009")>
    Public Sub K0006SplitsIntoTextAndCounter(ByVal ident As String, ByVal text As String, ByVal counter As String, ByVal first As Boolean, ByVal nextCounter As String)
        Dim k0006 As Type = Program.GetType("UserInterface.modK0006")
        ' The module is passed as a Type, so Invoke calls the shared function with no instance;
        ' the text lands at index 2 and the counter at index 1.
        Dim parts As String() = DirectCast(Invoke(k0006, "fctSplitString", ident), String())
        Assert.Equal(text, parts(2))
        Assert.Equal(counter, parts(1))
        ' "0099" counts up to "0100" and keeps four digits. With first set to True, "0009" is
        ' returned unchanged.
        Assert.Equal(nextCounter, Invoke(k0006, "fctBuidCounterForK0006", counter, first))
    End Sub

    ''' <summary>modSaveValuesFromDataGrid: part keys go to the part, K0 keys to the first characteristic (to every other one in the Four_Mt studies), K2 keys to the first.</summary>
    <Theory>
    <InlineData(STUDY.StandardProduction, "X,-,-")>
    <InlineData(STUDY.Four_MtCD, "-,X,X")>
    Public Sub ValuesFromTheGridGoToPartAndCharacteristics(ByVal type As STUDY, ByVal expected As String)
        Dim part As New classPartData
        Dim characteristics As New CollectionCharacteristicsData From {New classCharacteristicData, New classCharacteristicData, New classCharacteristicData}
        ' Fresh objects go into the globals so the writes below can be read back from these
        ' references.
        SetGlobal("gMyPartData", part)
        SetGlobal("gMyCharacteristicsDataSettings", characteristics)
        ' How the K0 keys are routed depends on this study type, so it must be set before
        ' SaveValuesInList runs.
        SetGlobal("gEnumActiveStudyType", type)
        Dim save As Type = Program.GetType("UserInterface.modSaveValuesFromDataGrid")
        Invoke(save, "SaveValuesInList", "K1001", "4711")
        Invoke(save, "SaveValuesInList", "K0008", "X")
        Invoke(save, "SaveValuesInList", "K2205", "5")
        ' An unknown key changes none of the values checked below.
        Invoke(save, "SaveValuesInList", "K9999", "ignored")
        Assert.Equal("4711", part.K1001)
        ' StandardProduction puts K0008 only on the first characteristic ("X,-,-"); Four_MtCD puts
        ' it on the second and third ("-,X,X").
        Assert.Equal(expected, String.Join(",", characteristics.Select(Function(c) If(c.K0008, "-"))))
        Assert.Equal({"5", Nothing, Nothing}, characteristics.Select(Function(c) c.K2205).ToArray())
    End Sub
End Class
