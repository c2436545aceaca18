Option Compare Text

Imports System.IO
Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Dim myProductName As String = "PC-DMIS Q-DAS Interface - Configurator"
    Dim myVersion As String = $"v{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}"

    Dim myCharacteristicDataList As New CollectionCharacteristicsData()
    Dim myPartDataList As New classPartData()
    Dim myWeldetroData As New classWeldetroData()

    Dim MySettings As New classWeldetroInterfaceSettings()
    Dim myDialogResult As DialogResult = DialogResult.Yes
    Dim IsFileDirty As Boolean = False
    Dim actionStatus As ActionStatusEnum = ActionStatusEnum.IdleWithoutFileOpened

    Dim intCommentNr(20) As Integer 'this variable is used by frmCharacteristicsDialog.vb. It will be -1 after inserting the selected measurement loop in both string variables
    Dim LastCommentString As String = String.Empty
    Dim isTemperatureUnitCelsius As Boolean = True

    Private WithEvents PcdAppEvents As PCDLRN.ApplicationObjectEvents

    Private m_ColorManager As New ColorManager()

    ''' <summary>
    ''' configuration file name before user changed any setting.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_OldConfigFileName As String = String.Empty

    ''' <summary>
    ''' create by user new configuration file name, which was not saved collectively on hard disk.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_NewConfigFileName As String = String.Empty

    ''' <summary>
    ''' configuration file content before user changed any setting.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_OldConfigFileContent As String = String.Empty

    ''' <summary>
    ''' created configuration file content, which was not save collectively on hard disk.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_NewConfigFileContent As String = String.Empty

    ''' <summary>
    ''' Constructor of main form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The thread culture must be set before InitializeComponent, so that any culture-specific
        ' resources loaded there match gsLanguage.
        Dim culture As Globalization.CultureInfo = New Globalization.CultureInfo(gsLanguage)

        System.Threading.Thread.CurrentThread.CurrentCulture = culture
        System.Threading.Thread.CurrentThread.CurrentUICulture = culture

        InitializeComponent()

        UpdateLanguageMenuItem(gsLanguage)

    End Sub


    ''' <summary>
    ''' define a series of colors to highlight special cell
    ''' e.g. Q-DAS header, read-only Cell, TraceValue Cell, DefaultCellStyle
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupColorManager()
        m_ColorManager.DefaultCellStyleBackColor = Color.AntiqueWhite
        m_ColorManager.ReadOnlyCellBackColor = Color.LightGray
        m_ColorManager.TraceValueCellBackColor = Color.Aquamarine
        m_ColorManager.PCDHeaderCellBackColor = Color.LightYellow
        m_ColorManager.FoundCellBackColor = Color.LightGreen
        m_ColorManager.DuplicatedItemBackColor = Color.Red
    End Sub

    Private Sub InitializeErrorCounter()
        m_ErrorCounter = New ErrorCounter()
    End Sub

    Private Sub InitializeHelpProvider()
        HelpProviderMain.HelpNamespace = GetHelpFullFileName()
        HelpProviderMain.SetHelpNavigator(Me, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(MenuStripMain, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(ToolStripMain, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(dgvPartData, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(dgvCharacteristicsData, HelpNavigator.Topic)
        HelpProviderMain.SetHelpNavigator(StatusStripMain, HelpNavigator.Topic)

        HelpProviderMain.SetHelpKeyword(Me, "PC-DMIS_Q-DAS_Interface.htm")
        HelpProviderMain.SetHelpKeyword(MenuStripMain, "Q_DAS_Configurator_Menu_Bar.htm")
        HelpProviderMain.SetHelpKeyword(ToolStripMain, "Toolbar.htm")
        HelpProviderMain.SetHelpKeyword(dgvPartData, "Q_DAS_Configuration_Parts_data_Area.htm")
        HelpProviderMain.SetHelpKeyword(dgvCharacteristicsData, "Q_DAS_Configurator_Characteristics_data_Area.htm")
        HelpProviderMain.SetHelpKeyword(StatusStripMain, "Q_DAS_Configurator_Status_Bar.htm")

    End Sub

    Private Sub InitializeUIFont()
        ' The font is overridden only for the zh-CHS language. All other languages keep the
        ' designer fonts.
        If (gsLanguage = "zh-CHS") Then
            MainMenuStrip.Font = New Font("Microsoft YaHei", 9)

            ToolStripMain.Font = New Font("Microsoft YaHei", 9)

            StatusStripMain.Font = New Font("Microsoft YaHei", 9)

            Group_PartData.Font = New Font("Microsoft YaHei", 9)
            dgvPartData.Font = New Font("Microsoft YaHei", 9)

            Group_CharacteristicsData.Font = New Font("Microsoft YaHei", 9)
            dgvCharacteristicsData.Font = New Font("Microsoft YaHei", 9)
        End If
    End Sub


    ''' <summary>
    ''' 'see UML Activity-Diagram Docu\Design_UML_DiagramsUML_FormLoad.GIF
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormLoad(sender As Object, e As EventArgs) Handles Me.Load

        CheckForIllegalCrossThreadCalls = False

        intDimensionType = -1

        ' The localized resource value replaces the product name set in the field initializer.
        myProductName = gRM.GetString("sProductionName")

        gValidateManualInput = My.Settings.bCheckDuplicationsForK2001AfterEdit

        ' Create the Log Manager object and log file object.
        Dim logFilePath As String = FileManager.GetSystemVisibleDataPath + "\Configurator.log"

        ' If the log file cannot be created under its fixed name, a second attempt is made with a
        ' timestamped name. There is only one retry, so a failure there propagates out of Load.
        Try
            gLogManager = New LogManager(logFilePath)
        Catch ex As Exception
            logFilePath = FileManager.GetSystemVisibleDataPath + "\Configurator_" + DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss") + ".log"

            ' Recreate the Log Manager.
            gLogManager = New LogManager(logFilePath)
        End Try

        gLogManager.Print("Calling frmMain_FormLoad...")
        gLogManager.Print("Create new log file - " + logFilePath)

        Dim versionInfo As New VersionInfoFromJenkins()
        ' This replaces the initial version string with one that also carries the build number.
        myVersion = $"v{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{versionInfo.BuildNumber}"

        Me.Cursor = Cursors.WaitCursor
        StatusLabelMessage.Text = gRM.GetString("sStatusMsg1")

        myScreenNo = 1

        SetupImages()
        SetupColorManager()
        SetupContextMenus()
        DefinePosOnScreen()
        InitializeHelpProvider()
        InitializeErrorCounter()

        ' Find existing Key Config Files on File System and add them to the gListOfKeyConfigFiles
        gListOfKeyConfigFiles = SearchForExistingConfigFiles(FileManager.GetSystemVisibleDataPath + "\Settings")

        UpdateWindowsTitle()

        gWeldetroDataFileName = String.Empty
        ' On load there is no data file, it is not dirty, and the status is idle.
        SetFileDirty(False)
        actionStatus = ActionStatusEnum.IdleWithoutFileOpened

        Me.Cursor = Cursors.Default

        StatusLabelMessage.Text = gRM.GetString("sReady")
        InitializeUIFont()
    End Sub

    ''' <summary>
    ''' closing configurator form, in case of still handing XML file by user,
    ''' before configurator will be closed does user will be asked to save the changes.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        gLogManager.Print("[UserAction] Click on Form Close Button.")
        ' Validate Database content and Properties setting before saving settings
        If (CloseFile()) Then
            gLogManager.Print("Configuration exits normally.")
            gLogManager.Close()

            ' Save user settings on Properties form
            My.Settings.Save()
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Shutdown the entire application when
        ' the main form is closed.
        Application.Exit()
    End Sub

    Private Function ReadConfigFileToString(ByVal ConfigFileName As String) As String
        Dim configFileContent As String = String.Empty

        ' The file is located by name through gListOfKeyConfigFiles, so the name must be one that
        ' was found by SearchForExistingConfigFiles.
        Dim myConfigFile As classKeyConfigFile = gListOfKeyConfigFiles.Search(ConfigFileName)

        Dim reader As StreamReader = New StreamReader(myConfigFile.KeyConfigFileFullName)
        configFileContent = reader.ReadToEnd()
        reader.Close()

        Return configFileContent
    End Function

    ''' <summary>
    ''' Event triggered by changing the value of Visible property 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Me.Cursor = Cursors.WaitCursor

        ' When the form is hidden, the active config file name and its full content are captured
        ' as the "old" state. The "new" fields are filled when the form is shown again.
        If Not Me.Visible Then
            m_OldConfigFileName = KFieldSettingsToolComboBox.Text
            m_OldConfigFileContent = ReadConfigFileToString(m_OldConfigFileName)

            Return
        End If

        Activate()

        Try

            ' Fill list of config. file into GroupBox
            FillKFieldSettingFilesIntoComboBox()
            UpdateCurrentCatalogNameOnToolbar()

            ' Take Last Config. File from Settings file
            If (My.Settings.strLastWeldetroConfigFileName.Trim() <> String.Empty) Then
                ' If the file is not found any longer, take Default.qdascfg.xml file
                If (Not File.Exists(FileManager.GetSystemVisibleDataPath + "\Settings\" + My.Settings.strLastWeldetroConfigFileName)) Then
                    My.Settings.strLastWeldetroConfigFileName = "Default.qdascfg.xml"
                End If

                ' Only the bare file name is used to select the entry in the combo box.
                Dim fileName As String = FileManager.GetFileName(My.Settings.strLastWeldetroConfigFileName)


                ' check last config. location on the last file
                SetActiveKFieldSettingFile(fileName)

                m_NewConfigFileName = KFieldSettingsToolComboBox.Text
                m_NewConfigFileContent = ReadConfigFileToString(m_NewConfigFileName)

                gLogManager.Print("The active K-Field xml file name is " + FileManager.GetFileName(My.Settings.strLastWeldetroConfigFileName))
            Else
                ' because SelectedIndexOnChanged event was not occured and the initial value of Modified status is false, configurator does not save the content of config file after checking Is_Select attribute.
                ' As a result it will display a Messageboxs by exiting configurator, e.g. "The Properties of **.qdascfg.xml file were modified... Save?"
                ' Due to this issue, first config. file must not be null by starting configurator 
                If (KFieldSettingsToolComboBox.Items.Count > 0) Then
                    KFieldSettingsToolComboBox.SelectedIndex = 0
                End If
            End If

            ' Update UI
            If (KFieldSettingsToolComboBox.Items.Count > 0) Then
                ' The UI is switched to a config file only when at least one exists.
                UpdateToNewConfigFile()
            End If
        Catch ex As Exception
            ' Any exception during setup is only logged, so the form still appears and the cursor
            ' is reset below.
            gLogManager.Print("Exception is thrown in VisibleChanged in frmMain, Error Message:" + ex.Message)

        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmMain_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        ' F3 repeats the search only after the find form has been created.
        If e.KeyCode = Keys.F3 And Not m_FindReplaceForm Is Nothing Then
            m_FindReplaceForm.FindNext()
        End If
    End Sub

    Private Function CreateWeldetroDataFileName() As String
        Dim dataFileName As String = String.Empty

        If (Not gPcdActivePartName Is Nothing AndAlso gPcdActivePartName.Trim() <> String.Empty) Then
            ' Dropping the last 4 characters removes a three-letter extension with its dot, so
            ' "C:\Parts\Bracket.PRG" becomes "C:\Parts\Bracket.WeldetroData.xml". If the part name is
            ' Nothing or blank, an empty string is returned instead.
            dataFileName = gPcdActivePartName.Substring(0, gPcdActivePartName.Length - 4) + ".WeldetroData.xml"
        End If

        Return dataFileName
    End Function

    Private Sub NewFileMenuItem_Click(sender As Object, e As EventArgs) Handles menuNew.Click, NewFileToolButton.Click
        gLogManager.Print("[UserAction] Click on File|New button menu.")

        ' At this point we should have already checked if the user is running standalone and terminated if necessary.

        If Not InitializePcdmisObjects() Then
            Return
        End If

        ' Any open file is closed first. If CloseFile returns False, the New action is abandoned
        ' and the open file is left as it is.
        If actionStatus = ActionStatusEnum.FileOpened Then
            If Not CloseFile() Then
                Return
            End If
        End If

        ' Uncommitted cell edits are ended before the grids are cleared and refilled.
        dgvCharacteristicsData.EndEdit()
        dgvPartData.EndEdit()
        ' The error count is reset here because the mandatory-field check below counts afresh,
        ' adding one error per empty mandatory row.
        ResetErrorCount()
        UpdateErrorCounterOnStatusbar()

        Me.Cursor = Cursors.WaitCursor
        UpdateStatusMessage(gRM.GetString("sCreating"))
        actionStatus = ActionStatusEnum.FileBeingCreated

        ' Clear Part Data Grid before every use
        ClearPartDataGridView()

        ' K1001, K1002 and K1004 are copied from the part only when their key is configured to
        ' come from the active part program. Only the first grid row whose key matches is updated.
        If gMyKeyList.Search("K1001").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString Then
            myPartDataList.K1001 = gPcdPart.SerialNumber
            For Each myDataGridCurrentRow As DataGridViewRow In dgvPartData.Rows
                If myDataGridCurrentRow.Cells(0).FormattedValue = "K1001" Then
                    myDataGridCurrentRow.Cells(1).Value = myPartDataList.K1001
                    Exit For
                End If
            Next
        End If

        If gMyKeyList.Search("K1002").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString Then
            myPartDataList.K1002 = gPcdPart.PartName
            For Each myDataGridCurrentRow As DataGridViewRow In dgvPartData.Rows
                If myDataGridCurrentRow.Cells(0).FormattedValue = "K1002" Then
                    myDataGridCurrentRow.Cells(1).Value = myPartDataList.K1002
                    Exit For
                End If
            Next
        End If

        If gMyKeyList.Search("K1004").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString Then
            myPartDataList.K1004 = gPcdPart.RevisionNumber
            For Each myDataGridCurrentRow As DataGridViewRow In dgvPartData.Rows
                If myDataGridCurrentRow.Cells(0).FormattedValue = "K1004" Then
                    myDataGridCurrentRow.Cells(1).Value = myPartDataList.K1004
                    Exit For
                End If
            Next
        End If

        For Each myDataGridCurrentRow As DataGridViewRow In dgvPartData.Rows
            ' Every key shown in column 0 must be present in gMyKeyList, because Search is used
            ' without a check for Nothing.
            If gMyKeyList.Search(myDataGridCurrentRow.Cells(0).FormattedValue.ToString()).Mandatory Then
                If myDataGridCurrentRow.Cells(1).FormattedValue.ToString.Trim = "" Then
                    myDataGridCurrentRow.Cells(1).ErrorText = gRM.GetString("sMandatoryField")
                    IncreaseErrorCount()
                End If
            End If
        Next


        ' Clear Characteristic Data Grid before every use
        ClearCharacteristicDataGridView()

        gLogManager.Print("Reading Dimention to create characteristic Data List...")
        gLogManager.StartTimer()
        ' This can return Nothing. In that case the characteristics grid stays empty, but the file
        ' is still marked as created and dirty.
        myCharacteristicDataList = CreateCharDataListByReadingPartProgram()
        gLogManager.Print("End Reading Dimention to create characteristic Data List.")
        gLogManager.EndTimer()

        gLogManager.Print("Filling characteristic Data List into Data Grid View...")
        gLogManager.StartTimer()
        ' Fill out Characteristic Data Grid
        If (Not myCharacteristicDataList Is Nothing) Then
            FillCharacteristicDataGridWith(myCharacteristicDataList)
            'Redo setup after data are filled
            SetupContextMenus()
            'Message when K2001 is duplicated--->PCDMIS622-28
            If (Not VerifyDuplicationsForK2001()) Then
                System.Windows.Forms.MessageBox.Show(gRM.GetString("sK2001IsDuplicated"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.OK)
            End If
        End If

        gLogManager.Print("End Filling characteristic Data List into Data Grid View.")
        gLogManager.EndTimer()

        ' A new file has not been written to disk yet, so it starts as dirty. Closing it will then
        ' prompt the user to save.
        SetFileDirty(True)
        actionStatus = ActionStatusEnum.FileOpened
        UpdateErrorCounterOnStatusbar()
        UpdateWindowsTitle()
        EnableControls()

        Me.Cursor = Cursors.Default
        UpdateStatusMessage(gRM.GetString("sNewFileCreated"))


    End Sub

    Private Function OpenFile(ByVal FileName As String) As Boolean
        Me.Cursor = Cursors.WaitCursor

        Dim e As String

        e = gRM.GetString("sLoadingWeldetroDataFile")

        UpdateStatusMessage(e)

        ' The result stays False unless loading succeeds. On failure the current data file name is
        ' cleared, and the cursor and status are reset either way.
        OpenFile = False

        If LoadWeldetroDataFile(FileName) Then
            gWeldetroDataFileName = FileName
            OpenFile = True
            SetupContextMenus()
            EnableControls()
            'Message when K2001 is duplicated--->PCDMIS622-28
            If (Not VerifyDuplicationsForK2001()) Then
                System.Windows.Forms.MessageBox.Show(gRM.GetString("sK2001IsDuplicated"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.OK)
            End If
        Else
            gWeldetroDataFileName = String.Empty
            OpenFile = False
        End If

        Me.Cursor = Cursors.Default

        UpdateStatusMessage(gRM.GetString("sReady"))

    End Function

    ''' <summary>
    ''' open file via menu OpenFile
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OpenFileMenuItem_Click(sender As Object, e As EventArgs) Handles menuOpen.Click, OpenFileToolButton.Click
        gLogManager.Print("[UserAction] Click on File|Open menu.")

        ' Launch default Open File Dialog
        Dim OpenFileDlg As New OpenFileDialog

        OpenFileDlg.Filter = gRM.GetString("sWeldetroDataFile") + "(*.WeldetroData.xml)|*.WeldetroData.xml"

        ' The dialog is pre-filled only when a data file already exists next to the active part
        ' program.
        Dim fname As String = CStr(CreateWeldetroDataFileName(GetActivePartProgramFileName()))

        If File.Exists(fname) Then
            Dim helpfname As String

            OpenFileDlg.InitialDirectory = FileManager.GetPath(GetActivePartProgramFileName())

            helpfname = FileManager.GetFileName(fname)
            helpfname = helpfname.Substring(0, helpfname.Length - 4)

            OpenFileDlg.FileName = FileManager.GetFileName(fname)

        End If

        If OpenFileDlg.ShowDialog(Me) = DialogResult.OK Then
            ' The current file is closed only after the user confirms the dialog, so cancelling
            ' leaves the open file untouched.
            If actionStatus = ActionStatusEnum.FileOpened Then
                If Not CloseFile() Then
                    Return
                End If
            End If

            ' The status stays FileBeingOpened while loading. It then becomes FileOpened on
            ' success or IdleWithoutFileOpened on failure, even though the previous file has
            ' already been closed.
            actionStatus = ActionStatusEnum.FileBeingOpened

            If OpenFile(OpenFileDlg.FileName) Then
                FileHistoryManager.InsertFileToRecentList(OpenFileDlg.FileName)
                UpdateStatusMessage(gRM.GetString("sFileOpened"))
                actionStatus = ActionStatusEnum.FileOpened
                UpdateWindowsTitle()
            Else
                MessageBox.Show(OpenFileDlg.FileName + " " + gRM.GetString("sFailedToLoadWeldetroDataFile"), My.Application.Info.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                UpdateStatusMessage(gRM.GetString("sFailedToOpenFile"))
                actionStatus = ActionStatusEnum.IdleWithoutFileOpened
            End If
        End If
    End Sub

    Private Sub CloseFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles menuClose.Click
        gLogManager.Print("[UserAction] Click on File|Close menu.")

        If CloseFile() Then
            DisableControls()
            UpdateStatusMessage(gRM.GetString("sFileClosed"))
        End If
    End Sub

    Private Sub SaveMenuItem_Click(sender As Object, e As EventArgs) Handles menuSave.Click, SaveToolButton.Click
        gLogManager.Print("[UserAction] Click on File|Save menu.")

        If SaveFile() Then
            UpdateStatusMessage(gRM.GetString("sFileSavedSuccessfully"))
        Else
            UpdateStatusMessage(gRM.GetString("sFailedToSaveFile"))
        End If
    End Sub

    Private Sub SaveAsMenuItem_Click(sender As Object, e As EventArgs) Handles menuSaveAs.Click
        gLogManager.Print("[UserAction] Click on File|Save As menu.")

        ' Launch Save File Dialog
        Dim SaveFileDlg As New SaveFileDialog

        SaveFileDlg.Filter = gRM.GetString("sWeldetroConfigFile") + " (*.WeldetroData.xml)|*.WeldetroData.xml|" & _
            gRM.GetString("sAllFiles") + " (*.*)|*.*"

        ' The dialog starts at the open data file when there is one. Otherwise it starts at the
        ' name derived from the active part program, and failing that it keeps the dialog's own
        ' default.
        If actionStatus = ActionStatusEnum.FileOpened And gWeldetroDataFileName <> "" Then
            ' When a file is opened for edit
            SaveFileDlg.InitialDirectory = FileManager.GetPath(gWeldetroDataFileName)
            SaveFileDlg.FileName = FileManager.GetFileName(gWeldetroDataFileName)
        ElseIf gPcdActivePartName IsNot Nothing Then
            ' When SaveAs from PC-DMIS
            SaveFileDlg.InitialDirectory = FileManager.GetPath(gPcdActivePartName.Substring(0, gPcdActivePartName.Length - 4) + ".WeldetroData.xml")
            SaveFileDlg.FileName = FileManager.GetFileName(gPcdActivePartName.Substring(0, gPcdActivePartName.Length - 4) + ".WeldetroData.xml")
        End If

        If SaveFileDlg.ShowDialog() = DialogResult.OK Then
            ' The chosen name becomes the current data file before SaveFile, so SaveFile writes to
            ' it.
            gWeldetroDataFileName = SaveFileDlg.FileName
            SaveFile()
        End If
    End Sub

    ''' <summary>
    ''' Method to copy the Q-DAS data file, the part program and the CAD file to a selected folder.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CopyToMenuItem_Click(sender As Object, e As EventArgs) Handles menuCopyTo.Click, CopyToToolButton.Click
        gLogManager.Print("[UserAction] Click on File|CopyTo menu.")
        ' Launch SaveFolderDialog
        Dim OFolderDialog As New FolderBrowserDialog
        Dim FileName As IO.FileInfo
        Dim OldWeldetroFileName As String
        Dim PathWeldetroFile As String
        Dim CADFileName As String
        Dim PrgFilename As String
        Dim OrgPathWeldetroFile As String
        Dim NewPathForWeldetroFiles As String
        Dim SpareNameLetters As String

        With OFolderDialog
            .Description = gRM.GetString("sCopyTo")
            ' Cancelling the folder dialog returns without touching any file.
            If .ShowDialog() <> DialogResult.OK Then
                Return
            End If
            NewPathForWeldetroFiles = .SelectedPath
        End With
        ' The companion .prg and .cad files are looked for in the same folder as the current data
        ' file.
        OrgPathWeldetroFile = gWeldetroDataFileName

        FileName = New FileInfo(OrgPathWeldetroFile)
        PathWeldetroFile = FileName.DirectoryName
        OldWeldetroFileName = FileName.Name

        ' Dropping the last 17 characters removes ".WeldetroData.xml". For example,
        ' "Bracket.WeldetroData.xml" gives "Bracket", so the companion files become "Bracket.cad" and
        ' "Bracket.prg". A name shorter than 17 characters throws here.
        SpareNameLetters = FileName.Name.Remove(FileName.Name.Length - 17, 17)
        CADFileName = SpareNameLetters + ".cad"
        PrgFilename = SpareNameLetters + ".prg"

        'check if program file and xml file exist

        If File.Exists(gWeldetroDataFileName) And File.Exists(PathWeldetroFile + "\" + PrgFilename) Then
            ' Copies of these files already in the chosen folder are replaced. The folder of the
            ' files themselves already holds them, so nothing is copied there.
            If PathWeldetroFile = NewPathForWeldetroFiles Then Return
            'copy both files
            File.Copy(OrgPathWeldetroFile, NewPathForWeldetroFiles + "\" + OldWeldetroFileName, True)
            File.Copy(PathWeldetroFile + "\" + PrgFilename, NewPathForWeldetroFiles + "\" + PrgFilename, True)

            'copy the cad file if exists
            If File.Exists(PathWeldetroFile + "\" + CADFileName) Then
                File.Copy(PathWeldetroFile + "\" + CADFileName, NewPathForWeldetroFiles + "\" + CADFileName, True)
            End If
        Else
            ' Each missing file gets its own message, so both messages can appear.
            If Not File.Exists(gWeldetroDataFileName) Then
                System.Windows.Forms.MessageBox.Show(gRM.GetString("sXMLFileNotExist"), gRM.GetString("sError"))
            End If

            If Not File.Exists(PathWeldetroFile + "\" + PrgFilename) Then
                System.Windows.Forms.MessageBox.Show(gRM.GetString("sPartProgramNotExist"), gRM.GetString("sError"))
            End If
        End If
    End Sub

    Public Function WeldetroDataFileMatchWithPartProgram() As Boolean
        ' Compare the File Path for Q-DAS Data File with Part Program File
        Dim PartFileNameWithoutExtension As String
        Dim WeldetroDataFileNameWithoutExtension As String
        Dim PathPartFile As String
        Dim PathQdasdataFile As String

        PathPartFile = FileManager.GetPath(gPcdActivePartName)
        PathQdasdataFile = FileManager.GetPath(gWeldetroDataFileName)

        PartFileNameWithoutExtension = FileManager.GetFileName(gPcdActivePartName)
        PartFileNameWithoutExtension = PartFileNameWithoutExtension.Substring(0, PartFileNameWithoutExtension.Length - 4)

        WeldetroDataFileNameWithoutExtension = FileManager.GetFileName(gWeldetroDataFileName)
        ' Dropping the last 17 characters removes ".WeldetroData.xml" from the data file name, so it
        ' can be compared with the part name, which had 4 characters stripped above.
        WeldetroDataFileNameWithoutExtension = WeldetroDataFileNameWithoutExtension.Substring(0, WeldetroDataFileNameWithoutExtension.Length - 17)

        ' Both the folder and the base name must match, and case is ignored. For example,
        ' "C:\P\Bracket.prg" matches "c:\p\BRACKET.WeldetroData.xml".
        If Not (PathPartFile.ToUpper = PathQdasdataFile.ToUpper And PartFileNameWithoutExtension.ToUpper = WeldetroDataFileNameWithoutExtension.ToUpper()) Then
            Return False ' Return FALSE if file path not match
        End If

        Return True ' Return TRUE if file path match
    End Function

    Public Sub PrepareForUpdatingData(ByRef AddedItems As CollectionCharacteristicsData, _
                                      ByRef RemovedItems As CollectionCharacteristicsData, _
                                      ByRef ModifiedItems As CollectionCharacteristicsData, _
                                      ByRef ModifiedHeaderItems As List(Of HeaderItem))

        Dim HasModifiedHeader As Boolean = False
        Dim HasModifiedDimensions As Boolean = False
        Dim HasAddedDimensions As Boolean = False
        Dim HasRemovedDimensions As Boolean = False

        Dim SomethingHasChanged As Boolean = CheckDifferenceBetweenWeldeTroDataAndPartProgram(HasModifiedHeader, _
                                                                                          HasModifiedDimensions, _
                                                                                          HasAddedDimensions, _
                                                                                          HasRemovedDimensions)

        ' The ByRef lists are assigned only for the kinds of change that were detected. For any
        ' kind not detected, the caller's values are left as they were.
        If SomethingHasChanged Then

            ' Pending grid edits are saved first, so the added, removed and modified lists are
            ' built from the current content.
            If IsFileDirty Then
                SaveChangesOnDataGridView()
            End If

            If HasAddedDimensions Then
                AddedItems = CheckAddedCharacteristicDataList()
            End If

            If HasRemovedDimensions Then
                RemovedItems = CheckRemovedCharacteristicDataList()
            End If

            If HasModifiedDimensions Then
                ModifiedItems = CheckModifiedCharacteristicDataList()
            End If

            If HasModifiedHeader Then
                ModifiedHeaderItems = GetModifiedHeaderItems()
            End If
        End If

    End Sub


    Private Sub UpdateWeldetroDataMenuItem_Click(sender As Object, e As EventArgs) Handles menuUpdate.Click, UpdateToolButton.Click

        gLogManager.Print("[UserAction] Click on File|New Update menu.")

        Dim FormUpdate As New FormUpdate(Me)

        ' The update form is shown modeless with this form as owner, so the main form stays usable
        ' while it is open.
        FormUpdate.Show(Me)

    End Sub



End Class
