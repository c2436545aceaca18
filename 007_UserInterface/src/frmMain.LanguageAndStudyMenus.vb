' Runs the main form's menus: changing the display language, choosing a study mode, opening the
' setup, help and about dialogs, and showing status-bar hints as the pointer moves over menu
' items. Choosing a study mode goes through UpdateStudyModePanels. It first calls
' InitializeMainPanels to put the labels, buttons, grids and shared globals back to standard
' production, then stores the chosen mode in gEnumActiveStudyType and lets UpdateStudyMenuStatus
' tick the matching pair of menu items. A language change saves the culture through
' RegistryManager and restarts the executable. Help lookup turns gsLanguage into a folder name
' beside the executable and falls back to the en folder. Option Compare Text makes every string
' comparison in this file ignore letter case.
Option Compare Text

Imports System
Imports System.Threading
Imports PcdWeldetro_ObjectLibrary

Imports System.Diagnostics

Partial Public Class frmMain

#Region "Language"

    ''' =========================================================================
    ''' <summary>
    ''' If language str is different than gsLanguage, change it
    ''' </summary>
    ''' <param name="Language">desired language in the four character format: xx-XX</param>
    ''' <remarks></remarks>
    ''' =========================================================================
    Private Sub LanguageMenu(ByVal Language As String)

        ' Because of Option Compare Text, "EN-us" counts as equal to "en-US" here, so a request
        ' that differs only in letter case causes no prompt and no restart.
        If gsLanguage = Language Then                                                               ' Don't process request if same language is requested
            Exit Sub
        End If

        ' Answering No leaves the culture, the registry and the running instance untouched; only
        ' Yes continues. The caption is a fixed string, while the question comes from the resource
        ' manager in the current language.
        If MessageBox.Show(gRM.GetString("sReadyChangeLanguage"), "Q-DAS Interface", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then ' Ask operator if ready
            Exit Sub
        End If

        Dim cultInfo As System.Globalization.CultureInfo                               ' Get information about requested CultureInfo (language)
        ' The CultureInfo constructor throws for a name the framework does not know. Nothing has
        ' been changed at that point, so gsLanguage and the registry keep their old values and the
        ' exception goes to the caller.
        cultInfo = New System.Globalization.CultureInfo(Language)

        ' Changing the thread cultures does not re-translate controls that already exist, because
        ' localized forms load their resource text when they are built. That is why the method
        ' ends by starting a fresh instance instead of relying on these two lines alone.
        Thread.CurrentThread.CurrentCulture = cultInfo                                              '' these two lines set the culture of everything on
        Thread.CurrentThread.CurrentUICulture = cultInfo                                            ' the form (since all forms Localizable property is true)
        ' gsLanguage is assigned only after CultureInfo accepted the name, so in this method it
        ' only ever receives a culture that could be created.
        gsLanguage = Language

        ' The culture is saved before the new process starts, so the value is already in the
        ' registry when the new instance runs.
        RegistryManager.SetCultureString(gsLanguage)                               ' Save new language in Registry

        Dim appProcess As New Process()
        ' ExecutablePath is the full path of the running program, so the new process is the same
        ' executable, started without command-line arguments.
        Dim projectName As String = System.Windows.Forms.Application.ExecutablePath
        appProcess.StartInfo.FileName = projectName
        appProcess.Start()                                                          ' start new app instance
        ' Application.Exit is reached only after Start returns. If Start throws, this instance
        ' keeps running with the new thread culture but its existing controls keep their old text.
        Application.Exit()                                                          ' Exit this one

    End Sub

    ''' <summary>
    ''' Ticks the language menu item that matches cultureString and unticks the others. All seven
    ''' items are cleared first, so at most one stays checked. A culture outside the seven listed,
    ''' such as "fr-FR", leaves every item unchecked, and matching ignores letter case under Option
    ''' Compare Text.
    ''' </summary>
    Private Sub UpdateLanguageMenuItem(ByVal cultureString As String)

        EnglishToolStripMenuItem.Checked = False
        menuChinese.Checked = False
        RussianToolStripMenuItem.Checked = False
        menuGerman.Checked = False
        menuSpanish.Checked = False
        menuPortuguese.Checked = False
        menuTurkish.Checked = False

        If cultureString = "en-US" Then
            EnglishToolStripMenuItem.Checked = True
        ElseIf cultureString = "ru-RU" Then
            RussianToolStripMenuItem.Checked = True
        ElseIf cultureString = "de-DE" Then
            menuGerman.Checked = True
        ElseIf cultureString = "zh-CHS" Then
            menuChinese.Checked = True
        ElseIf cultureString = "es-ES" Then
            menuSpanish.Checked = True
        ElseIf cultureString = "pt-PT" Then
            menuPortuguese.Checked = True
        ElseIf cultureString = "tr-TR" Then
            menuTurkish.Checked = True

        End If
    End Sub

    Private Sub SetupImages()
        ' Uses the first image of ImageListFlags as the Language menu icon; an empty image list
        ' makes the index 0 lookup throw.
        LanguageToolStripMenuItem.Image = ImageListFlags.Images(0)
    End Sub

#End Region

#Region "Study Mode"
    
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Exit the application
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each mode handler below follows the same order. First the panels and globals are reset and
    ''' the new mode is set, then any open part program in modPcdFunctions.PcdPart is closed. Each
    ''' handler is wired to two menu items, one with the Study_ prefix and one without, so both
    ''' copies behave alike. The Nothing check avoids calling Close when no part program has been
    ''' loaded.
    ''' </summary>
    Private Sub StandardProductionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardProductionToolStripMenuItem.Click, Study_StandardProductionToolStripMenuItem.Click
        ' Set to standard production mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.StandardProduction)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub
    
    ''' <summary>
    ''' Maps both special check items to EnumStudyTypes.SpecialCheck, with the same steps as the
    ''' standard production handler.
    ''' </summary>
    Private Sub SpecialCheckToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpecialCheckToolStripMenuItem.Click, Study_SpecialCheckToolStripMenuItem.Click
        ' Set to special check part mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.SpecialCheck)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both Type 1 items are wired to this handler and map to EnumStudyTypes.Type1.
    ''' </summary>
    Private Sub Study_Type1ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Type1ToolStripMenuItem.Click, Study_Type1ToolStripMenuItem.Click
        ' Set to TYPE1 study mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.Type1)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub
    
    ''' <summary>
    ''' Both Type 2 items map to EnumStudyTypes.Type2 and share the reset-then-close order.
    ''' </summary>
    Private Sub Study_Type2ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Type2ToolStripMenuItem.Click, Study_Type2ToolStripMenuItem.Click
        ' Set to TYPE2 study mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.Type2)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both Type 3 items map to EnumStudyTypes.Type3 and share the reset-then-close order.
    ''' </summary>
    Private Sub Study_Type3ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Type3ToolStripMenuItem.Click, Study_Type3ToolStripMenuItem.Click
        ' Set to TYPE3 study mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.Type3)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub

    ''' <summary>
    ''' The one-piece items map to PreRunTest1Part. Its case in UpdateStudyModePanels shows the
    ''' sPreRunTest1PartActive text and ticks both one-piece items.
    ''' </summary>
    Private Sub Study_OnePieceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OnePieceToolStripMenuItem.Click, Study_OnePieceToolStripMenuItem.Click
        ' Set to one piece pre-run mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.PreRunTest1Part)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub
    
    ''' <summary>
    ''' The five-piece items map to PreRunTest5Parts, which ticks both five-piece items and shows
    ''' the sPreRunTest5PartActive text.
    ''' </summary>
    Private Sub Study_FivePieceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FivePieceToolStripMenuItem.Click, Study_FivePieceToolStripMenuItem.Click
        ' Set to five piece pre-run mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.PreRunTest5Parts)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both process capability items map to EnumStudyTypes.ProcessCapability.
    ''' </summary>
    Private Sub Study_ProcessCapabilityToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcessCapabilityToolStripMenuItem.Click, Study_ProcessCapabilityToolStripMenuItem.Click
        ' Set to process capability mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.ProcessCapability)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both tool change items map to EnumStudyTypes.ToolChange.
    ''' </summary>
    Private Sub Study_ToolChangeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolChangeToolStripMenuItem.Click, Study_ToolChangeToolStripMenuItem.Click
        ' Set to tool change mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.ToolChange)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub

    ''' <summary>
    ''' The cold start items map to the enum value ColdStartTest, whose label text key is
    ''' sColdStartActive.
    ''' </summary>
    Private Sub Study_ColdStartToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColdStartToolStripMenuItem.Click, Study_ColdStartToolStripMenuItem.Click
        ' Set to cold start mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.ColdStartTest)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both special study items map to EnumStudyTypes.SpecialStudy.
    ''' </summary>
    Private Sub Study_SpecialStudyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpecialStudyToolStripMenuItem.Click, Study_SpecialStudyToolStripMenuItem.Click
        ' Set to special study mode
        UpdateStudyModePanels(classStudy.EnumStudyTypes.SpecialStudy)
        ' Close part program
        If (Not (modPcdFunctions.PcdPart Is Nothing)) Then
            modPcdFunctions.PcdPart.Close()
        End If
    End Sub

    ''' <summary>
    ''' Puts the main form back to its idle standard production state. The mode label reads standard
    ''' production, the interrupt button is hidden, the run buttons are disabled, both grids are
    ''' emptied and the mode menus are enabled. It also clears the active part program, display and
    ''' study names and sets gEnumActiveStudyType to StandardProduction. A caller that wants another
    ''' mode must therefore set it after this call, as UpdateStudyModePanels does.
    ''' </summary>
    Private Sub InitializeMainPanels()

        lblMode.Text = gRM.GetString("sStandardProductionModeActive")
        btnInterruptStudy.Visible = False

        lblSelectMeasurementRoutine.Text = gRM.GetString("sNoPartProgramSelected")
        lblSelectMeasurementRoutine.Cursor = Cursors.Hand
        ' Nothing in this method turns Start, Abort or Pause/Continue back on, so a reset leaves
        ' no run control available.
        btnStart.Enabled = False
        btnAbort.Enabled = False
        btnPause_Continue.Enabled = False

        lblOperatorMessage.Text = gRM.GetString("sSelectModeOrPartProgram")
        ' After a reset the operator message is red and the parts status is green with blank text,
        ' so only its background colour shows.
        lblOperatorMessage.BackColor = Color.Red
        lblStatusParts.Text = ""
        lblStatusParts.BackColor = Color.Green
        lblPcdStatus.Text = ""

        lblErrorMsg.Text = ""
        dgvKeySettings.Rows.Clear()
        dgvStatusLastPart.Rows.Clear()

        ' MainStatusMessage holds the resting status text. The MouseLeave handler below writes the
        ' same "Ready" string back whenever the pointer leaves a listed menu item.
        MainStatusMessage = gRM.GetString("sReady")
        StatusMessageLabel.Text = MainStatusMessage
        ToolStripStatusLabelStudyName.Text = gRM.GetString("sNone")
        ToolStripStatusLabelStudyName.ToolTipText = gRM.GetString("sStudyFileName")

        ' Refresh main form
        Me.Refresh()

        ' The mode menu, context menu and measurement routine item are enabled again here, so a
        ' reset also undoes any earlier disabling of them.
        ModeToolStripMenuItem.Enabled = True
        ContextMenuStripMain.Enabled = True
        SelectMeasurementRoutineToolStripMenuItem.Enabled = True

        ' Set back to default global variables
        gEnumActiveStudyType = classStudy.EnumStudyTypes.StandardProduction
        ' Emptying the active and display part program names and the study name means that, after
        ' a reset, no part program or study counts as selected.
        gstrActivePPName = ""
        gstrDisplayPPName = ""
        gstrActiveStudyName = ""

    End Sub
    
    ''' <summary>
    ''' Keeps the check marks of the two parallel mode menus in step: every item of both sets is
    ''' unticked, then the pair for StudyType is ticked. Fifteen items per set are cleared, but only
    ''' eleven mode values have a case, so the STUDY, EMS, MRO and pre-run group items are never
    ''' ticked here. For Linearity, Stability, AttributeStudy, Ford4, Ford5 and GM1 to GM3, every
    ''' item stays unchecked.
    ''' </summary>
    Public Sub UpdateStudyMenuStatus(ByVal StudyType As classStudy.EnumStudyTypes)
        ' Setup check marks for mode current mode
        Study_ColdStartToolStripMenuItem.Checked = False
        Study_EMSToolStripMenuItem.Checked = False
        Study_FivePieceToolStripMenuItem.Checked = False
        Study_MROToolStripMenuItem.Checked = False
        Study_OnePieceToolStripMenuItem.Checked = False
        Study_PreRunStudiesToolStripMenuItem.Checked = False
        Study_ProcessCapabilityToolStripMenuItem.Checked = False
        Study_SpecialCheckToolStripMenuItem.Checked = False
        Study_SpecialStudyToolStripMenuItem.Checked = False
        Study_StandardProductionToolStripMenuItem.Checked = False
        Study_ToolChangeToolStripMenuItem.Checked = False
        Study_Type1ToolStripMenuItem.Checked = False
        Study_Type2ToolStripMenuItem.Checked = False
        Study_Type3ToolStripMenuItem.Checked = False
        Study_STUDYToolStripMenuItem.Checked = False

        StandardProductionToolStripMenuItem.Checked = False
        SpecialCheckToolStripMenuItem.Checked = False
        StudyToolStripMenuItem.Checked = False
        EMSToolStripMenuItem.Checked = False
        Type1ToolStripMenuItem.Checked = False
        Type2ToolStripMenuItem.Checked = False
        Type3ToolStripMenuItem.Checked = False
        SpecialStudyToolStripMenuItem.Checked = False
        MROToolStripMenuItem.Checked = False
        ColdStartToolStripMenuItem.Checked = False
        ToolChangeToolStripMenuItem.Checked = False
        ProcessCapabilityToolStripMenuItem.Checked = False
        PreRunStudiesToolStripMenuItem.Checked = False
        OnePieceToolStripMenuItem.Checked = False
        FivePieceToolStripMenuItem.Checked = False

        ' Example: StudyType = ToolChange clears all thirty items, then ticks
        ' Study_ToolChangeToolStripMenuItem and ToolChangeToolStripMenuItem, so exactly two remain
        ' checked.
        Select Case StudyType
            Case classStudy.EnumStudyTypes.StandardProduction
                Study_StandardProductionToolStripMenuItem.Checked = True
                StandardProductionToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.Type1
                Study_Type1ToolStripMenuItem.Checked = True
                Type1ToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.Type2
                Study_Type2ToolStripMenuItem.Checked = True
                Type2ToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.Type3
                Study_Type3ToolStripMenuItem.Checked = True
                Type3ToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.SpecialCheck
                Study_SpecialCheckToolStripMenuItem.Checked = True
                SpecialCheckToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.SpecialStudy
                Study_SpecialStudyToolStripMenuItem.Checked = True
                SpecialStudyToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.ColdStartTest
                Study_ColdStartToolStripMenuItem.Checked = True
                ColdStartToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.ToolChange
                Study_ToolChangeToolStripMenuItem.Checked = True
                ToolChangeToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.ProcessCapability
                Study_ProcessCapabilityToolStripMenuItem.Checked = True
                ProcessCapabilityToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.PreRunTest1Part
                Study_OnePieceToolStripMenuItem.Checked = True
                OnePieceToolStripMenuItem.Checked = True
            Case classStudy.EnumStudyTypes.PreRunTest5Parts
                Study_FivePieceToolStripMenuItem.Checked = True
                FivePieceToolStripMenuItem.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Switches the form into the given mode. InitializeMainPanels runs first so nothing from the
    ''' previous mode remains. The matching case then stores the mode in gEnumActiveStudyType,
    ''' refreshes the menu check marks and puts the localized mode name into lblMode. Within each
    ''' case the global is set before UpdateStudyMenuStatus is called, because the global is the
    ''' value passed to it.
    ''' </summary>
    Public Sub UpdateStudyModePanels(ByVal mode As classStudy.EnumStudyTypes)
        ' Update menu
        Try
            ' Go back to default menu settings
            InitializeMainPanels()
            ' Change to new mode
            Select Case mode
                ' Setting StandardProduction repeats what the reset already did, but it also
                ' refreshes the check marks, which InitializeMainPanels does not touch.
                Case classStudy.EnumStudyTypes.StandardProduction       ''' ======================================= Standard PRODUCTION
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.StandardProduction
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sStandardProductionModeActive")
                Case classStudy.EnumStudyTypes.SpecialCheck   ''' ======================================= Special Check Part
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.SpecialCheck
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sSpecialCheckModeActive")
                Case classStudy.EnumStudyTypes.Type1                      ''' ======================================= Type 1 
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.Type1
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sType1ModeActive")
                Case classStudy.EnumStudyTypes.Type2                     ''' ======================================= Type 2
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.Type2
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sType2ModeActive")
                Case classStudy.EnumStudyTypes.Type3
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.Type3
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sType3ModeActive") ''' ======================================= Type 3
                ' The Linearity through GM3 cases set the global and the label but have no case in
                ' UpdateStudyMenuStatus, so both mode menus end up with nothing checked. Example:
                ' mode = GM2 leaves gEnumActiveStudyType = GM2, lblMode showing the sGMType2Active
                ' text, and no ticked item.
                Case classStudy.EnumStudyTypes.Linearity
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.Linearity
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sLinearityModeActive") ''' ======================================= Ford Motor Linearity
                Case classStudy.EnumStudyTypes.Stability
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.Stability
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sStabilityModeActive") ''' ======================================= Ford Motor Stability
                Case classStudy.EnumStudyTypes.AttributeStudy
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.AttributeStudy
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sAttributeModeActive") ''' ======================================= Ford Motor Attribute
                Case classStudy.EnumStudyTypes.Ford4
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.Ford4
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sFordType4Active") ''' ======================================= Ford Motor Type 4
                Case classStudy.EnumStudyTypes.Ford5
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.Ford5
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sFordType5Active") ''' ======================================= Ford Motor Type 5
                Case classStudy.EnumStudyTypes.GM1
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.GM1
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sGMType1AActive") ''' ======================================= GM STUDY
                Case classStudy.EnumStudyTypes.GM2     '''  =========================================== GM STUDY
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.GM2
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sGMType2Active")
                Case classStudy.EnumStudyTypes.GM3        '''  =========================================== GM STUDY
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.GM3
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sGMType3Active")
                Case classStudy.EnumStudyTypes.PreRunTest1Part                 '''  =========================================== PRE_RUN_1_PART
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.PreRunTest1Part
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sPreRunTest1PartActive")
                Case classStudy.EnumStudyTypes.PreRunTest5Parts
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.PreRunTest5Parts
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sPreRunTest5PartActive") '''  =========================================== PRE_RUN_5_PART
                Case classStudy.EnumStudyTypes.ProcessCapability   '''  =========================================== Process Capability
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.ProcessCapability
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sProcessCapabilityActive")
                Case classStudy.EnumStudyTypes.ToolChange     '''  =========================================== Tool Change
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.ToolChange
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sToolChangeActive")
                Case classStudy.EnumStudyTypes.ColdStartTest    '''  =========================================== Cold Start
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.ColdStartTest
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sColdStartActive")
                Case classStudy.EnumStudyTypes.SpecialStudy    '''  =========================================== Special Study
                    gEnumActiveStudyType = classStudy.EnumStudyTypes.SpecialStudy
                    UpdateStudyMenuStatus(gEnumActiveStudyType)
                    lblMode.Text = gRM.GetString("sSpecialStudyActive")
                ' For an unknown value, the mode stays StandardProduction from the reset and
                ' lblMode shows standard production. The menu check marks keep whatever they
                ' showed before.
                Case Else
                    ' No new mode type has been entered
            End Select
        Catch ex As Exception
            ' Any exception from the reset, the menu update or a resource lookup goes back to the
            ' caller. The click handlers above do not catch it, so in that case the open part
            ' program is not closed.
            Throw ex
        End Try
    End Sub

#End Region

#Region "Calibration and Setup Menus"

    Private Sub SetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupToolStripMenuItem.Click
        ' frmSetup is used through its Visual Basic default form instance, and ShowDialog blocks
        ' this form until the setup dialog closes.
        frmSetup.ShowDialog()
    End Sub

#End Region

#Region "View"

#Region "Help"

    ''' =========================================================================
    ''' <summary>
    ''' Take the input language and strip it down to the simple 2 character file structure.  For example, en-US
    ''' is converted to en. This is because the file structure uses en for English and fr for France (i.e. fr-FR), not fr-FR.
    ''' </summary>
    ''' <param name="culture"></param>
    ''' <returns>String representing the file folder path for the language</returns>
    ''' <remarks>
    ''' </remarks>
    ''' =========================================================================
    Private Function GetLanguageFolderNameFromCultureString(ByVal culture As String) As String

        ' Starts at "en", so an unlisted culture such as "fr-CA" or "nl-NL" falls back to English.
        ' Most cultures shrink to their two-letter prefix ("pt-PT" gives "pt"), while the two
        ' Chinese names are returned whole as folder names. Matching ignores letter case, so
        ' "ZH-chs" also returns "zh-CHS".
        Dim ret As String = "en"
        If culture = "en-US" Or culture = "" Then
            ret = "en"
        ElseIf culture = "it-IT" Then
            ret = "it"
        ElseIf culture = "fr-FR" Then
            ret = "fr"
        ElseIf culture = "de-DE" Then
            ret = "de"
        ElseIf culture = "es-ES" Then
            ret = "es"
        ElseIf culture = "ja-JP" Then
            ret = "ja"
        ElseIf culture = "ko-KR" Then
            ret = "ko"
        ElseIf culture = "pl-PL" Then
            ret = "pl"
        ElseIf culture = "pt-PT" Then
            ret = "pt"
        ElseIf culture = "ru-RU" Then
            ret = "ru"
        ElseIf culture = "sv-SE" Then
            ret = "sv"
        ElseIf culture = "tr-TR" Then
            ret = "tr"
        ElseIf culture = "zh-CHS" Then
            ret = "zh-CHS"
        ElseIf culture = "zh-CHT" Then
            ret = "zh-CHT"
        Else
            ret = "en"
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Given a culture (language) string (i.e. en-US, the location of the help file directory for 
    ''' that language will be returned.  The requirements are that the help file location be a directory
    ''' below the executable programs.  Thus, the help folder location will be the executable location
    ''' plus the 2 character language string (i.e. en, ru, fr, etc)
    ''' </summary>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    ''' <remarks> 
    ''' </remarks>
    Private Function GetHelpFileLocation(ByVal culture As String) As String
        ' Cuts ExecutablePath at its last directory separator and appends the language folder,
        ' always joined with a backslash. Example: executable X:\Dir\App.exe with culture "de-DE"
        ' gives X:\Dir\de; with "fr-CA" it gives X:\Dir\en.
        Return System.Windows.Forms.Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\" & GetLanguageFolderNameFromCultureString(culture)
    End Function

    ''' <summary>
    ''' Returns the directory location for non-translated help files.  This is the English
    ''' folder below the executable location.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetNeutralHelpFileLocation() As String
        ' Uses the same path rule as GetHelpFileLocation, but with a fixed culture argument that
        ' the mapping turns into the en folder, whatever gsLanguage holds.
        Return System.Windows.Forms.Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\" & GetLanguageFolderNameFromCultureString("")
    End Function

    ''' <summary>
    ''' Return the full qualified file name of the help file based upon system conditions and checking to see 
    ''' whether help files exist.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' This searches first the language directory of the current language, then if the file does not exist
    ''' it uses the neutral (English) help file directory.
    ''' </remarks>
    Public Function GetHelpFullFileName() As String
        ' With gsLanguage "ru-RU" and the executable in X:\Dir, this is X:\Dir\ru\PCDMIS_WELDETRO.CHM.
        ' If that file is missing, X:\Dir\en\PCDMIS_WELDETRO.CHM is used.
        Dim ret As String = GetHelpFileLocation(gsLanguage) & "\PCDMIS_WELDETRO.CHM"

        ' Only the language-specific file is checked here. The English path is returned without
        ' being tested, so callers still need to check that the returned file exists, as
        ' ViewHelpToolStripMenuItem_Click does.
        If Not System.IO.File.Exists(ret) Then
            ret = GetNeutralHelpFileLocation() & "\PCDMIS_WELDETRO.CHM"
        End If

        Return ret
    End Function

    Private Sub ViewHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewHelpToolStripMenuItem.Click

        Dim helpFile As String = GetHelpFullFileName()

        ' A second existence check is needed because the fallback path may be missing too. In that
        ' case the user sees a localized message and no help window opens.
        If Not System.IO.File.Exists(helpFile) Then
            MessageBox.Show(gRM.GetString("sHelpFileNotExist"), gRM.GetString("sHelp"))
            Exit Sub
        End If

        ' The resolved file is stored in HelpProviderMain.HelpNamespace and then handed to
        ' Help.ShowHelp, which opens the compiled help file at its table of contents with this
        ' form as parent.
        HelpProviderMain.HelpNamespace = helpFile
        Help.ShowHelp(Me, HelpProviderMain.HelpNamespace, HelpNavigator.TableOfContents, Nothing)

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' A new About form is created on every click and shown modally with this form as owner.
        Dim aboutform As New FormAbout
        aboutform.ShowDialog(Me)
    End Sub

#End Region

#End Region

#Region "Context Menu Strip Events"

    Private Sub MenuStripMain_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStripMain.MouseEnter
        ' This will turn on the context menu strip help events
        MenuStripMain.Focus()
        ' Tag holds the name of a help topic page. Entering the strip resets it to the menu bar
        ' page, and the item MouseEnter handlers below replace it with the page for the item under
        ' the pointer.
        MenuStripMain.Tag = "Q_DAS_User_Interface_Menu_Bar.htm"
    End Sub

    Private Sub ToolStripMenuItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewHelpToolStripMenuItem.MouseLeave, AboutToolStripMenuItem.MouseLeave, SelectMeasurementRoutineToolStripMenuItem.MouseLeave, ExitToolStripMenuItem.MouseLeave, SetupToolStripMenuItem.MouseLeave, Study_STUDYToolStripMenuItem.MouseLeave, Study_SpecialCheckToolStripMenuItem.MouseLeave, Study_EMSToolStripMenuItem.MouseLeave, Study_Type1ToolStripMenuItem.MouseLeave, Study_Type2ToolStripMenuItem.MouseLeave, Study_PreRunStudiesToolStripMenuItem.MouseLeave, Study_ProcessCapabilityToolStripMenuItem.MouseLeave, Study_MROToolStripMenuItem.MouseLeave, Study_OnePieceToolStripMenuItem.MouseLeave, Study_FivePieceToolStripMenuItem.MouseLeave, Study_StandardProductionToolStripMenuItem.MouseLeave, Study_Type3ToolStripMenuItem.MouseLeave, Study_ToolChangeToolStripMenuItem.MouseLeave, Study_SpecialStudyToolStripMenuItem.MouseLeave, Study_ColdStartToolStripMenuItem.MouseLeave, LanguageToolStripMenuItem.MouseLeave, EnglishToolStripMenuItem.MouseLeave, RussianToolStripMenuItem.MouseLeave
        ' Applies to all menu items.  
        MainStatusMessage = gRM.GetString("sReady")
        ' One handler serves every item in the Handles list and restores the resting "Ready" text
        ' in both MainStatusMessage and the status label. Items not listed, such as menuGerman or
        ' the mode items without the Study_ prefix, keep the last hint after the pointer leaves.
        ' Tag is not reset here, so it keeps the page of the last item entered.
        StatusMessageLabel.Text = MainStatusMessage
    End Sub

    Private Sub OpenToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectMeasurementRoutineToolStripMenuItem.MouseEnter
        ' The item hints write only StatusMessageLabel and not MainStatusMessage, so the stored
        ' resting text stays "Ready" while a hint is shown. This item points Tag at the
        ' measurement routine dialog page instead of the menu bar page.
        StatusMessageLabel.Text = gRM.GetString("sOpenPartProgram")
        MenuStripMain.Tag = "Select_Measurement_Routine_Dialog_Box.htm"
    End Sub

    ''' <summary>
    ''' The Language, English, Russian and Exit items all use the menu bar page as their Tag.
    ''' </summary>
    Private Sub LanguageToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LanguageToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchLanguage")
        MenuStripMain.Tag = "Q_DAS_User_Interface_Menu_Bar.htm"
    End Sub

    Private Sub EnglishToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToEnglish")
        MenuStripMain.Tag = "Q_DAS_User_Interface_Menu_Bar.htm"
    End Sub

    Private Sub RussianToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RussianToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToRussian")
        MenuStripMain.Tag = "Q_DAS_User_Interface_Menu_Bar.htm"
    End Sub

    Private Sub ExitToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sExitApplication")
        MenuStripMain.Tag = "Q_DAS_User_Interface_Menu_Bar.htm"
    End Sub

    ''' <summary>
    ''' Every Study_ item hint uses Mode_Menu.htm as its page; only the status text differs, taken
    ''' from a resource key for each item.
    ''' </summary>
    Private Sub Study_StandardProductionToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_StandardProductionToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToStandardProduction")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_SpecialCheckToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_SpecialCheckToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToSpecialCheck")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    ''' <summary>
    ''' The STUDY, EMS, MRO and pre-run items have no case in UpdateStudyMenuStatus and are never
    ''' ticked there, yet they get status hints like the selectable modes.
    ''' </summary>
    Private Sub Study_STUDYToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_STUDYToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToStudyMode")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_EMSToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_EMSToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToEMS")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_MROToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_MROToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToMRO")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_SpecialStudyToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Study_SpecialStudyToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToSpecialStudy")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub
    Private Sub Study_Type1ToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_Type1ToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToType1")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_Type2ToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_Type2ToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToType2")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_Type3ToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_Type3ToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToType3")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_PreRunStudiesToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Study_PreRunStudiesToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToPreRunStudies")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_ProcessCapabilityToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_ProcessCapabilityToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToProcessCapability")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_ToolChangeToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Study_ToolChangeToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToToolChange")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    Private Sub Study_ColdStartToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_ColdStartToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchToColdStart")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

    ''' <summary>
    ''' As with the other hints, the text is looked up from the resource manager each time the
    ''' pointer enters, so it appears in whatever language gRM currently supplies.
    ''' </summary>
    Private Sub Study_OnePieceToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Study_OnePieceToolStripMenuItem.MouseEnter
        StatusMessageLabel.Text = gRM.GetString("sSwitchTo1Piece")
        MenuStripMain.Tag = "Mode_Menu.htm"
    End Sub

#End Region

End Class
