Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Globalization
Imports PCDLRN

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private myProductName As String = "PC-DMIS Q-DAS Interface - User Interface"
    Private myVersion As String = String.Format("v{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)

    ''' <summary>
    ''' Initialize culture settings for locale
    ''' </summary>
    Private Sub InitializeCulture()
        ' gsLanguage must be a culture name that .NET recognises, or this throws before
        ' InitializeComponent runs. The culture is set first so the designer's resource lookups
        ' use it.
        Dim culture As New CultureInfo(gsLanguage)

        ' Make this culture default
        Thread.CurrentThread.CurrentCulture = culture

        ' Make this culture default for UI
        Thread.CurrentThread.CurrentUICulture = culture
    End Sub

    Public Sub New()
        ' Initialize current culture
        InitializeCulture()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Update all language settings
        Call UpdateLanguageMenuItem(gsLanguage)
    End Sub

    Private WithEvents PcdEvents As PCDLRN.ApplicationObjectEvents
    Private WithEvents PcdPartEvents As PCDLRN.PartProgram
    Private EndOfExecution As Boolean = False
    Private MainStatusMessage As String = ""

    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim ButtonWidth As Int32

        Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

        InitializeHelpProvider()
        'get the user interface font from the registry during load so that it can be used in all the forms. 

        InitializeUIFont()

        Try
            'added the following code to event this form from being displayed in the lower left corner of the screen when in run mode
            Dim rect As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
            ' The form fills the primary screen's working area, which excludes the taskbar, so it
            ' does not open in a corner when the program runs.
            Me.Width = rect.Width
            Me.Height = rect.Height
            Me.Top = rect.Top
            Me.Left = rect.Left

            Dim PcdVersion As New PcdWeldetro_ObjectLibrary.VersionInfoFromJenkins
            ' This replaces the two-part version from the field initializer with a three-part one,
            ' e.g. Major 4, Minor 2, BuildNumber 15 gives "v4.2.15".
            myVersion = String.Format("v{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, PcdVersion.BuildNumber)

            'Read the global Settings
            Try
                ' On a read failure the operator only gets an information box. Loading continues
                ' and gMyInterfaceSettings keeps whatever value it already had.
                gMyInterfaceSettings = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.XmlDeserializeInterfaceSettings(gsGlobalSettingsPath & "\Settings.XML")
            Catch ex As Exception
                MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine & vbNewLine & ex.Message, "frmMain_Load - ReadInterfaceSettings", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            'added the next 7 lines of code to make the start, abort, and pause/continue buttons the same size on the main form to make them easier to click especially when operators are wearing gloves.
            ButtonWidth = (btnPause_Continue.Width + btnAbort.Width + btnStart.Width) / 3
            ' The widths are read before any is changed. "/" gives a Double that is rounded to
            ' Int32, e.g. 100+100+101 = 301, 301/3 = 100.33, giving 100 each. The total width can
            ' shrink by a pixel or two.
            btnPause_Continue.Width = ButtonWidth
            btnAbort.Width = ButtonWidth
            btnStart.Width = ButtonWidth

            'get folder location from settings
            Dim xmlIntfce As New PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings

            'ensure folder structure exists
            If System.IO.File.Exists(gsGlobalSettingsPath & "\Settings.XML") Then
                'Read the global Settings
                xmlIntfce = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.XmlDeserializeInterfaceSettings(gsGlobalSettingsPath & "\Settings.XML")
                Dim myFolder As String

                'determine folder location from settings file
                If xmlIntfce.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.DefaultFolder Then
                    ' The tree is created only when Settings.XML exists and FolderSetting is
                    ' DefaultFolder. CreateDirectory leaves existing folders alone, so repeating
                    ' this on every load is harmless. An empty DefaultFolder makes CreateDirectory
                    ' throw. The outer handler then skips the rest of the load, including
                    ' InitializeMainPanels and the title update.
                    myFolder = xmlIntfce.DefaultFolder

                    'Check that the directory exists to save interim PP.
                    Call System.IO.Directory.CreateDirectory(myFolder)

                    Call System.IO.Directory.CreateDirectory(myFolder & "\EMS")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\EMS\Type_1")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\EMS\Type_2")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\EMS\Type_3")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\EMS\GM_Type_1A")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\EMS\GM_Type_2")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\EMS\GM_Type_3")

                    Call System.IO.Directory.CreateDirectory(myFolder & "\MRO")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\MRO\1_Piece")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\MRO\5_Piece")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\MRO\Cold_Start")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\MRO\Proc_Cap")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\MRO\Tool_Change")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\Std_Prod")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\Special_Studies")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\SaveCentral")
                    Call System.IO.Directory.CreateDirectory(myFolder & "\Special_Check")

                End If

            End If

            InitializedDataGridComplete = True

            SetupImages()

            InitializeMainPanels()

            ' The synchronized list is kept here. The same call at close discards its result.
            gMyStudiesList = SynchronizeOpenStudyXmlFileWithStudiesData()

            'update title with version
            Me.Text = gRM.GetString("sApplicationName") & " " & myVersion

        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine & vbNewLine & ex.Message, "frmMain_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Errors while releasing PC-DMIS are ignored so that the splash screen is still closed.
        Try
            'ensure that all processes have been terminated.
            Call modPcdFunctions.ReleasePCD()
        Catch ex As Exception

        End Try
        Try
            Call SynchronizeOpenStudyXmlFileWithStudiesData()
        Catch ex As Exception

        End Try
        frmSplashScreen.Close()        'ensure that the splash screen closes when the main form is closed.
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        'to make the buttons on the main screen the same size which makes them easier to click by the operators wearing gloves
        Dim ButtonWidth As Int32
        Try
            ' This repeats on every Resize, so rounding can shrink the buttons by a pixel or two
            ' on each pass.
            ButtonWidth = (btnPause_Continue.Width + btnAbort.Width + btnStart.Width) / 3
            btnPause_Continue.Width = ButtonWidth
            btnAbort.Width = ButtonWidth
            btnStart.Width = ButtonWidth

        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine & vbNewLine & ex.Message, "frmMain_ResizeEnd", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub PcdEvents_OnObjectExecuted(ByVal PartProg As PCDLRN.PartProgram, ByVal Cmmd As PCDLRN.Command) Handles PcdEvents.OnObjectExecuted
        Dim myProgress As Integer

        'PCD part events are generated for every PartProgram object in PCDMIS, not just those in the interface.
        'To account for this, we first confirm that the part program that generated the event is the active part in the interface.
        If PartProg.FullName <> gstrActivePPName Then Exit Sub

        'Generate one event for every feature that gets executed.
        'This section updates the progress bar on the UI.
        If Me.ProgressBar.Value <> ProgressBar.Maximum Then
            myProgress = Me.ProgressBar.Value + 1
            Me.ProgressBar.Value = myProgress
        End If
        StatusStripMain.Refresh()
    End Sub

    ''' <summary>
    ''' Event fires when part program execution ends in PC-DMIS.
    ''' </summary>
    ''' <param name="PartProg">Identifies the part program executed</param>
    ''' <param name="TerminationType">Termination type
    ''' 0 = Execution completed
    ''' 1 = Execution aborted
    ''' 2 = Execution stopped 
    ''' </param>
    Private Sub PcdEvents_OnEndExecution(ByVal PartProg As PCDLRN.PartProgram, ByVal TerminationType As Integer) Handles PcdEvents.OnEndExecution
        'PCD part events are generated for every PartProgram object in PCDMIS, not just those in the interface.
        'To account for this, we first confirm that the part program that generated the event is the active part in the interface.
        If PartProg.FullName <> gstrActivePPName Then Exit Sub

        'save the termination type
        MyTerminationType = TerminationType
        ' MyTerminationType is set before this flag because TimerEndProgram_Tick reads both once
        ' it sees the flag. EndMeasurement then runs from the timer, not from inside this event.
        EndOfExecution = True
        MainStatusMessage = gRM.GetString("sReady")
        StatusMessageLabel.Text = MainStatusMessage


    End Sub

    ''' <summary>
    ''' Shows the PC-DMIS status message and, if configured, closes PC-DMIS and QI_Runtime once the Q-DAS file is generated.
    ''' </summary>
    ''' <param name="Msg">Status message sent by PC-DMIS.</param>
    ''' <remarks></remarks>
    Private Sub PcdEvents_OnUpdateStatusMessage(ByVal Msg As String) Handles PcdEvents.OnUpdateStatusMessage
        Dim i As Integer = 1
        lblPcdStatus.Text = Msg
        lblPcdStatus.Refresh()

        ' Option Compare Text makes these matches case-insensitive, but the wording must otherwise
        ' equal the status text PC-DMIS sends. The shutdown only runs when the blnTerminatePCDMIS
        ' setting is True.
        If (Msg = "Q-DAS file is generated." Or Msg = "QI_Runtime throws error message.") And My.Settings.blnTerminatePCDMIS = True Then
            Dim PcdInterface As System.Diagnostics.Process()

            'Close PC-DMIS and QI_Runtime processes
            System.Threading.Thread.Sleep(3000)

            'Close PC-DMIS
            'Quit the PC-DMIS object
            'First kill QI_Runtime
            PcdInterface = System.Diagnostics.Process.GetProcessesByName("QI_Runtime")
            i = PcdInterface.Length
            If i > 0 Then
                For Each myProcess In PcdInterface
                    myProcess.Kill()
                Next
            End If

            ' When PcdApp is Nothing, QI_Runtime has already been killed but PCDLRN processes are
            ' left running.
            If PcdApp IsNot Nothing Then
                'First close the PartProgram(s).
                Call PcdParts.CloseAll()
                ' Part programs are closed before Quit. Any PCDLRN process still alive after Quit
                ' is then killed.
                Call PcdApp.Quit()

                PcdInterface = System.Diagnostics.Process.GetProcessesByName("PCDLRN")
                'Get the new list number
                i = PcdInterface.Length
                If i > 0 Then
                    For Each myProcess In PcdInterface
                        myProcess.Kill()
                    Next
                End If

                ' Assigning Nothing to the WithEvents fields detaches their handlers, so no
                ' further PC-DMIS events reach this form.
                PcdEvents = Nothing
                PcdPartEvents = Nothing
                PcdPart = Nothing
                PcdParts = Nothing
                PcdApp = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' This event is triggered when the execution is stopped and the dialog box appears.  
    ''' </summary>
    ''' <param name="ErrorMsg">Parameter returned by dialog box that displays the error message.</param>
    ''' <remarks></remarks>
    Private Sub PcdPartEvents_OnExecuteDialogErrorMsg(ByVal ErrorMsg As String) Handles PcdPartEvents.OnExecuteDialogErrorMsg
        ' Pause/Continue is relabelled so the operator's next click resumes the stopped execution.
        lblErrorMsg.Text = ErrorMsg
        lblErrorMsg.Refresh()
        btnPause_Continue.Text = gRM.GetString("sContinue")
        lblOperatorMessage.Text = gRM.GetString("sExecutionStop")
        lblOperatorMessage.Refresh()
    End Sub

    Private Sub TimerEndProgram_Tick(sender As System.Object, e As System.EventArgs) Handles TimerEndProgram.Tick
        If EndOfExecution Then
            ' The timer is disabled before EndMeasurement because EndOfExecution is not reset
            ' here. Without this, every later tick would call EndMeasurement again.
            TimerEndProgram.Enabled = False
            EndMeasurement(MyTerminationType)
        End If
    End Sub

    ''' <summary>
    ''' The procedure updates the statuses for a study. 
    ''' </summary>
    ''' <param name="studyType">A global variable that contains the type of the current study the operator selected from the main menu.</param>
    ''' <remarks></remarks>
    Private Sub UpdateOperatorMessage(studyType As PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes)
        'variable to hold the operator message to the operator
        Dim OperMessage As String = ""
        Dim PartMessage As String = ""

        ' Neither StandardProduction nor NOREFMEAS has a case below, so the values set here are kept. The UD
        ' series cases and any unlisted type leave both messages empty, which clears the labels.
        If studyType = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.StandardProduction Or studyType = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.NOREFMEAS Then
            OperMessage = gRM.GetString("sLoadPPPressStart")
            PartMessage = String.Empty
        End If

        Select Case studyType
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.Type1
                OperMessage = gRM.GetString("sLoadPPPressStart")
                ' Each resource string needs placeholders matching this argument order. A
                ' placeholder index beyond the supplied arguments throws FormatException.
                PartMessage = String.Format(gRM.GetString("sCurrentMeasReference"), gExecutedRefMeas, gTotalRefMeas)

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.Type2
                OperMessage = String.Format(gRM.GetString("sOperLoadPartTrial"), gExecutedOperators, gExecutedParts, gExecutedTrials)
                PartMessage = String.Format(gRM.GetString("sCurrentMeasOperPartTrial"), gExecutedOperators, gTotalOperators, gExecutedParts, gTotalParts, gExecutedTrials, gTotalTrials)

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.Type3
                OperMessage = String.Format(gRM.GetString("sLoadPartTrial"), gExecutedParts, gExecutedTrials)
                PartMessage = String.Format(gRM.GetString("sCurrentMeasTrialPart"), gExecutedTrials, gTotalTrials, gExecutedParts, gTotalParts)

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.AttributeStudy, PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.CGRR
                OperMessage = String.Format(gRM.GetString("sLoadPart"), gExecutedParts)
                PartMessage = String.Format(gRM.GetString("sCurrentMeasPart"), gExecutedParts, gTotalParts)

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.SPCCPU, PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.SPCCAU, PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.CONTSERIES, PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.STREAMSERIES
                OperMessage = gRM.GetString("sLoadPPPressStart")
                PartMessage = String.Empty

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.NormalLogFinishUDSeries

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.NormalTucFinishUDSeries

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.JumbledLogFinishUDSeries

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.JumbledTucFinishUDSeries

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.JumbledTucFrontUDSeries

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.JumbledLogFrontUDSeries

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.JumbledTucBackUDSeries

            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.JumbledLogBackUDSeries

        End Select
        lblOperatorMessage.Text = OperMessage
        lblOperatorMessage.BackColor = Color.Green
        lblOperatorMessage.Refresh()
        lblStatusParts.Text = PartMessage
        lblStatusParts.Refresh()
    End Sub

End Class
