' Menu, toolbar and combo-box handlers for the main form: the recent-file list, setup dialogs,
' view toggles, help lookup, language switching and the grid's context menu. The recent-file
' submenu is rebuilt from a history file each time the File menu opens. Each entry's click handler
' cuts the "(&n)" suffix off the item text to recover the path, closes any open file, then opens
' the chosen one. When a setup dialog returns OK, its handler refills the K-field settings combo
' box and, if the shared actionStatus says a file is open, asks whether to save and close that
' file before the new settings apply. Option Compare Text makes every string =, <> and
' IndexOf-free comparison here case-insensitive.
Option Compare Text
Option Explicit On
Imports System.Resources
Imports System.Threading
Imports PcdWeldetro_ObjectLibrary
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declare Private Variables"

    'provide unsaved file 

#End Region

    ''' <summary>
    ''' Rebuilds the recent-files submenu from scratch on every call. It makes sure the
    ''' TemporaryFiles folder exists under the system-visible data path, then reads
    ''' RecentFiles.history if that file is present. The last line of the file becomes the first
    ''' menu item, and at most eight items are made. If the history file does not exist, the submenu
    ''' is left empty.
    ''' </summary>
    Private Sub UpdateRecentFileMenuItem()
        Dim RecentListFileNameWithPath As String
        'make sure C:\ProgramData\PC-DMIS(2014 R2)\Temporary Files directory exist
        menuRecentFiles.DropDownItems.Clear()
        Dim strRecentDir As String = FileManager.GetSystemVisibleDataPath & "\TemporaryFiles"
        ' Only the folder is created here, never the history file, so a first run shows an empty
        ' list.
        If Not IO.Directory.Exists(strRecentDir) Then
            IO.Directory.CreateDirectory(strRecentDir)
        End If

        RecentListFileNameWithPath = strRecentDir & "\RecentFiles.history"

        If IO.File.Exists(RecentListFileNameWithPath) Then
            'Display recent file history
            Dim Fstr As New IO.StreamReader(RecentListFileNameWithPath)
            Dim FMItemName As String, I As Integer
            Dim FMitem As ToolStripMenuItem = Nothing
            Dim RecentPCXFilesList As ArrayList = New ArrayList

            I = 0
            ' Peek returns -1 at end of stream, so every line, blank ones included, goes into the
            ' list in file order.
            While Fstr.Peek() >= 0
                RecentPCXFilesList.Add(Fstr.ReadLine)
                I += 1
            End While
            Dim K As Integer
            ' Walks the list backwards from its end. With 10 lines, K = 0..7 picks indices 9 down
            ' to 2, so the two earliest lines are not shown. With 3 lines, only K = 0..2 pass the
            ' check, giving three items.
            For K = 0 To 7
                If (RecentPCXFilesList.Count - K - 1) >= 0 Then
                    ' The "(&n)" suffix makes n (1 to 8) the keyboard accelerator. menuItem_Click
                    ' depends on this exact "(&" marker to cut the path back out; for example
                    ' "C:\a.xml" at K = 0 becomes "C:\a.xml(&1)".
                    FMItemName = CStr(RecentPCXFilesList(RecentPCXFilesList.Count - K - 1)) & "(&" & (K + 1).ToString & ")"
                    FMitem = New ToolStripMenuItem(FMItemName)
                    ' Items are added in order K = 0, 1, 2, so inserting at K puts each one at the
                    ' end.
                    menuRecentFiles.DropDownItems.Insert(K, FMitem)
                    AddHandler FMitem.Click, AddressOf menuItem_Click
                End If
            Next K
            Fstr.Close()
        End If
    End Sub

    ''' <summary>
    ''' Building the list when the menu opens means it reflects any files opened or removed from
    ''' history since it was last shown.
    ''' </summary>
    Private Sub FileMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuFile.DropDownOpening
        UpdateRecentFileMenuItem()
    End Sub

    ''' <summary>
    ''' Shared click handler for every recent-file item. If CloseFile returns False, the whole click
    ''' is abandoned and the current file stays open. Otherwise the chosen file is opened, or the
    ''' user is offered the choice to drop a missing file from history.
    ''' </summary>
    Private Sub menuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menuItem As ToolStripMenuItem
        menuItem = CType(sender, ToolStripMenuItem)
        Dim pcxFileName1 As String
        pcxFileName1 = menuItem.Text
        Dim rPosition As Integer
        ' The text was built as path & "(&n)", so everything before the first "(&" is the path;
        ' for example "D:\x.dat(&3)" gives "D:\x.dat".
        rPosition = pcxFileName1.IndexOf("(&")

        pcxFileName1 = pcxFileName1.Substring(0, rPosition)

        ' The open file is closed before the chosen path is checked, so it is closed even when
        ' that path turns out to be missing.
        If actionStatus = ActionStatusEnum.FileOpened Then
            If (CloseFile() = False) Then
                Exit Sub
            End If
        End If
        If IO.File.Exists(pcxFileName1) Then
            ' On success the path is recorded through FileHistoryManager, and the next opening of
            ' the menu shows it; the status bar and window title follow.
            If OpenFile(pcxFileName1) Then
                FileHistoryManager.InsertFileToRecentList(pcxFileName1)
                UpdateStatusMessage(gRM.GetString("sFileOpened"))
                actionStatus = ActionStatusEnum.FileOpened
                UpdateWindowsTitle()

            Else
                MessageBox.Show(pcxFileName1 & " " & gRM.GetString("sFailedToLoadWeldetroDataFile"), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                UpdateStatusMessage(gRM.GetString("sFailedToOpenFile"))
                ' Any earlier file was already closed above, so a failed open leaves no file
                ' loaded and the state says so.
                actionStatus = ActionStatusEnum.IdleWithoutFileOpened
            End If
        Else
            ' For a missing file, answering No keeps the entry, so it appears again the next time
            ' the menu opens.
            Dim sFileNotExist As String = String.Format(gRM.GetString("sRemoveReferenceFromRecentList"), pcxFileName1)
            If MessageBox.Show(sFileNotExist, _
                                gRM.GetString("sWeldetroConfigurator"), _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                FileHistoryManager.RemoveFileFromList(pcxFileName1)
            End If
        End If
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuExit.Click
        gLogManager.Print("[UserAction] Click on File|Exit menu.")
        Me.Close()
    End Sub

#Region "Setup Menu"

    ''' <summary>
    ''' Shows the K-field setup form without blocking and hides this one; hiding rather than closing
    ''' keeps this form and its state alive while the setup form is in front.
    ''' </summary>
    Private Sub SetupKFieldConfigurationMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSetupKFieldConfiguration.Click, SetupKFieldToolButton.Click
        gLogManager.Print("[UserAction] Click K-Field Setup menu in Setup Menu.")
        frmKFieldSetup.Show()
        frmKFieldSetup.Activate()
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Parses the default catalog file named in settings into XML files at the
    ''' ParsedCatalogXMLFilesPath setting. An empty DefaultCatalogFile setting skips the import
    ''' silently through Exit Try. A False result shows a localized error. Exceptions are logged and
    ''' shown but not rethrown, so callers carry on after a failure.
    ''' </summary>
    Public Sub ConvertWeldetroCatalogToXMLFiles()
        Try
            If My.Settings.DefaultCatalogFile = "" Then
                Exit Try
            End If

            If classWeldetroMainCatalog.fctImportWeldetroCatalog(My.Settings.DefaultCatalogFile, My.Settings.ParsedCatalogXMLFilesPath) = False Then
                'Try to parse q-das catalog file failed.
                MessageBox.Show(gRM.GetString("sOperatorMessage3"), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in ConvertWeldetroCatalogToXMLFiles in frmWeldetroCatalogSetup, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Q-DAS Catalog Dialog
    Private Sub SetupWELDETROCatalogFileMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSetupWELDETROCatalog.Click, SetupCatalogFileToolButton.Click
        ' Opens the catalog dialog with the current and default catalog names. On OK it stores
        ' both names, refreshes the toolbar and re-imports the default catalog. If a file is open
        ' and the current catalog changed, it offers to point the file at the new catalog, then
        ' save and close it. Whatever the answer, the combo box is then refilled and the last used
        ' configuration file is reselected and applied.
        gLogManager.Print("[UserAction] Click Q-DAS Catalog Setting menu in Setup Menu.")
        Try
            Dim f As New frmWeldetroCatalogSetup(My.MySettings.Default.CurrentCatalogFile, My.MySettings.Default.DefaultCatalogFile)
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                'If strCurrentWeldetroCatalogFile is chaned,set the new one, 
                'don't forget modify qdasdata object and update toolbars and frmmain

                Dim bCatalogfileChanged As Boolean = False
                ' The comparison runs before the setting is overwritten. Because of the trim and
                ' upper-casing, "c:\Cat.txt " and "C:\CAT.TXT" count as unchanged, so no save
                ' prompt follows.
                If My.Settings.CurrentCatalogFile.Trim.ToUpper <> f.CurrentCatalogFileName.Trim.ToUpper Then
                    bCatalogfileChanged = True
                End If

                'set new catalog file name
                My.Settings.CurrentCatalogFile = f.CurrentCatalogFileName

                'set default catalog file name
                My.Settings.DefaultCatalogFile = f.DefaultCatalogFileName

                UpdateCurrentCatalogNameOnToolbar()

                ' ConvertWeldetroCatalogToXMLFiles reads the DefaultCatalogFile setting, so it
                ' must run after that setting is written above; run earlier, it would import the
                ' previous default catalog.
                ConvertWeldetroCatalogToXMLFiles()

                'Reload ConfigFile.
                'Here the macro can recreate again.
                If ((actionStatus = ActionStatusEnum.FileOpened) And (bCatalogfileChanged = True)) Then
                    If (MessageBox.Show(gRM.GetString("sSaveChangesForCatalogFile"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                        ' The catalog reference is updated only when the open data has one. If
                        ' CloseFile then returns False, controls stay enabled and no status
                        ' message is shown.
                        If Not myWeldetroData.CatalogFile Is Nothing Then
                            myWeldetroData.CatalogFile.CatalogFullFileName = f.CurrentCatalogFileName
                        End If
                        SaveFile()
                        If Me.CloseFile() Then
                            Me.DisableControls()
                            UpdateStatusMessage(gRM.GetString("sFileClosed"))
                        End If
                    End If
                End If

                ' These three steps also run when the prompt was declined or no file was open, so
                ' after every OK the combo box matches the saved settings.
                FillKFieldSettingFilesIntoComboBox()
                SetActiveKFieldSettingFile(FileManager.GetFileName(My.Settings.strLastWeldetroConfigFileName))
                ChangeKFieldSettingFile()
            End If
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in SetupWELDETROCatalogFileMenuItem_Click in frmMain, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, "SetupWELDETROCatalogFileMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' On OK, refreshes the combo box and hands off to UpdateToPredefinedValueFile. The inner Catch
    ''' only logs, so an error there, including one rethrown by that method, shows no message. The
    ''' outer Catch handles failures of the dialog itself and does show one.
    ''' </summary>
    Private Sub SetupPredefinedValuesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSetupPredefinedValues.Click, SetupDefinedFieldToolButton.Click
        gLogManager.Print("[UserAction] Click Defined Field Contents menu in Setup Menu.")
        Try
            If frmDefinedFieldContents.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    FillKFieldSettingFilesIntoComboBox()
                    SetActiveKFieldSettingFile(FileManager.GetFileName(My.Settings.strLastWeldetroConfigFileName))
                    UpdateToPredefinedValueFile()
                Catch ex As Exception
                    gLogManager.Print("[Exception Error] Exception is thrown in menuSetupPredefinedValues.Click in frmMain, Error Message:" & ex.Message)
                End Try
            End If
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in SetupPredefinedValuesMenuItem.Click in frmMain, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, "SetupPredefinedValuesMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the predefined-values handler, but with no follow-up step: only the combo
    ''' box is refilled and its selection restored.
    ''' </summary>
    Private Sub SetupInterfaceMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSetupInterfaceOptions.Click, SetupInterfaceToolButton.Click
        gLogManager.Print("[UserAction] Click Interface Setup menu in Setup Menu.")
        Try
            If frmInterfaceSetup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    FillKFieldSettingFilesIntoComboBox()
                    SetActiveKFieldSettingFile(FileManager.GetFileName(My.Settings.strLastWeldetroConfigFileName))
                Catch ex As Exception
                    gLogManager.Print("[Exception Error] Exception is thrown in SetupInterfaceMenuItem.Click in frmMain, Error Message:" & ex.Message)
                End Try
            End If
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in SetupInterfaceMenuItem.Click in frmMain, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, "SetupInterfaceMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the predefined-values handler, with UpdateToKeySettingsForStudies as the
    ''' follow-up, whose errors are only logged.
    ''' </summary>
    Private Sub SetupStudyOptionsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSetupKeySettingsForStudies.Click, SetupKeySettingForStudyToolButton.Click
        gLogManager.Print("[UserAction] Click Ket Setting For Study menu in Setup Menu.")
        Try
            If frmStudySettings.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    FillKFieldSettingFilesIntoComboBox()
                    SetActiveKFieldSettingFile(FileManager.GetFileName(My.Settings.strLastWeldetroConfigFileName))
                    UpdateToKeySettingsForStudies()
                Catch ex As Exception
                    gLogManager.Print("[Exception Error] Exception is thrown in SetupStudyOptionsMenuItem.Click in frmMain, Error Message:" & ex.Message)
                End Try
            End If
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in SetupStudyOptionsMenuItem.Click in frmMain, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, "SetupStudyOptionsMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "View Menu"

    ''' <summary>
    ''' The toggle reads the menu item's Checked state, not TopMost, and sets both the menu item and
    ''' the toolbar button, so they stay in step whichever one is clicked. For example, with the
    ''' menu unchecked, a toolbar click sets TopMost to True and checks both.
    ''' </summary>
    Private Sub AlwaysOnTopMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlwaysOnTopToolButton.Click, menuAlwaysOnTop.Click
        gLogManager.Print("[UserAction] Click View|Always On Top menu.")
        If menuAlwaysOnTop.Checked = False Then
            Me.TopMost = True
            menuAlwaysOnTop.Checked = True
            AlwaysOnTopToolButton.Checked = True
        Else
            Me.TopMost = False
            menuAlwaysOnTop.Checked = False
            AlwaysOnTopToolButton.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' myScreenNo records which monitor the form fills. Any value other than 2 moves the form to
    ''' the second entry of Screen.AllScreens, and 2 moves it back to the primary screen. The size
    ''' is set first, then the position, so the form covers that screen's working area. Images 1 and
    ''' 2 of ImageList1 mark which screen is in use.
    ''' </summary>
    Private Sub SwitchMonitorMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwitchMonitorToolButton.Click, menuSwitchMonitor.Click
        gLogManager.Print("[UserAction] Click View|Switch Monitor menu.")
        If myScreenNo = 2 Then
            menuSwitchMonitor.Image = ImageList1.Images(1)
            SwitchMonitorToolButton.Image = ImageList1.Images(1)
            Me.Size = Screen.PrimaryScreen.WorkingArea.Size
            Me.Left = Screen.PrimaryScreen.WorkingArea.Left
            Me.Top = Screen.PrimaryScreen.WorkingArea.Top
            myScreenNo = 1
        Else
            menuSwitchMonitor.Image = ImageList1.Images(2)
            SwitchMonitorToolButton.Image = ImageList1.Images(2)
            Dim screens() As Screen = Screen.AllScreens
            Me.Size = screens(1).WorkingArea.Size
            Me.Left = screens(1).WorkingArea.Left
            Me.Top = screens(1).WorkingArea.Top
            myScreenNo = 2
        End If
    End Sub

#End Region

#Region "Help Menu"

    ''' <summary>
    ''' Maps a culture string to a help subfolder name. Region-specific codes reduce to two letters,
    ''' the two Chinese variants keep their full names, and an empty or unknown culture falls back
    ''' to "en". Under Option Compare Text the matches ignore case, so "DE-de" gives "de".
    ''' </summary>
    Private Function GetLanguageFolderNameFromCultureString(ByVal culture As String) As String
        Dim lang As String = "en"
        If culture = "en-US" Or culture = "" Then
            lang = "en"
        ElseIf culture = "it-IT" Then
            lang = "it"
        ElseIf culture = "fr-FR" Then
            lang = "fr"
        ElseIf culture = "de-DE" Then
            lang = "de"
        ElseIf culture = "es-ES" Then
            lang = "es"
        ElseIf culture = "ja-JP" Then
            lang = "ja"
        ElseIf culture = "ko-KR" Then
            lang = "ko"
        ElseIf culture = "pl-PL" Then
            lang = "pl"
        ElseIf culture = "pt-PT" Then
            lang = "pt"
        ElseIf culture = "ru-RU" Then
            lang = "ru"
        ElseIf culture = "sv-SE" Then
            lang = "sv"
        ElseIf culture = "tr-TR" Then
            lang = "tr"
        ElseIf culture = "zh-CHS" Then
            lang = "zh-CHS"
        ElseIf culture = "zh-CHT" Then
            lang = "zh-CHT"
        Else
            lang = "en"
        End If

        Return lang
    End Function

    Private Function GetHelpFileLocation(ByVal culture As String) As String
        ' Takes the executable's folder, the text before the last separator, and adds the language
        ' folder; for example "C:\App\x.exe" with "fr-FR" gives "C:\App\fr".
        Return Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\" & GetLanguageFolderNameFromCultureString(culture)
    End Function

    Private Function GetNeutralHelpFileLocation() As String
        ' An empty culture maps to "en", so this is always the English folder next to the
        ' executable.
        Return Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\" & GetLanguageFolderNameFromCultureString("")
    End Function

    ''' <summary>
    ''' Tries the folder for gsLanguage first and falls back to the English folder. The fallback
    ''' path is returned even if that file is missing too, so callers must check it exists, as
    ''' HelpContentMenuItem_Click does.
    ''' </summary>
    Public Function GetHelpFullFileName() As String
        Dim helpFileName As String = GetHelpFileLocation(gsLanguage) & "\PCDMIS_QDASCFG.CHM"
        If Not IO.File.Exists(helpFileName) Then
            helpFileName = GetNeutralHelpFileLocation() & "\PCDMIS_QDASCFG.CHM"
        End If
        Return helpFileName
    End Function
    Private Sub HelpContentMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolButton.Click, menuHelpContent.Click
        gLogManager.Print("[UserAction] Click menu Help|Contents and Index menu.")
        Dim fileName As String = GetHelpFullFileName()
        ' HelpNamespace is set only after the file is found, and ShowHelp then opens the help file
        ' at its table of contents.
        If IO.File.Exists(fileName) Then
            Me.HelpProviderMain.HelpNamespace = fileName
            Help.ShowHelp(Me, Me.HelpProviderMain.HelpNamespace, HelpNavigator.TableOfContents, Nothing)
        Else
            MessageBox.Show(gRM.GetString("sHelpFileNotExist"), gRM.GetString("sHelp"))
        End If

    End Sub

    Private Sub HelpAboutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuAbout.Click
        gLogManager.Print("[UserAction] Click on menu Help|About.")
        Dim f As New FormAbout
        ' Passing Me makes this form the owner of the modal About box.
        f.ShowDialog(Me)
    End Sub
#End Region

    ''' <summary>
    ''' With no file open, the new settings are applied at once through ChangeKFieldSettingFile.
    ''' With a file open, Yes applies them, saves and closes the file, while No leaves the open file
    ''' untouched. Exceptions go back to the caller, whose inner Catch logs them.
    ''' </summary>
    Private Sub UpdateToKeySettingsForStudies()
        Try
            If actionStatus = ActionStatusEnum.FileOpened Then
                If (MessageBox.Show(gRM.GetString("sSaveChangesForKeySettings"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                    ChangeKFieldSettingFile()
                    SaveFile()
                    If (CloseFile()) Then
                        DisableControls()
                        UpdateStatusMessage(gRM.GetString("sFileClosed"))
                    End If
                    Exit Try
                End If
            Else
                ChangeKFieldSettingFile()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as UpdateToKeySettingsForStudies; only the prompt text differs.
    ''' </summary>
    Private Sub UpdateToPredefinedValueFile()
        Try
            If actionStatus = ActionStatusEnum.FileOpened Then
                If (MessageBox.Show(gRM.GetString("sSaveChangesForPredefinedValue"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                    ChangeKFieldSettingFile()
                    SaveFile()
                    If (CloseFile()) Then
                        DisableControls()
                        UpdateStatusMessage(gRM.GetString("sFileClosed"))
                    End If
                    Exit Try
                End If
            Else
                ChangeKFieldSettingFile()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the combo-box list closes. With a file open, it prompts only if the file name or
    ''' the content differs from the stored old values. Yes applies, saves and closes the file. No
    ''' puts the old name back in the combo box, and TextChanged then updates the tooltip. With no
    ''' file open, the choice applies at once. All four fields are cleared at the end so the next
    ''' selection starts fresh, but an exception skips that reset and reaches the caller.
    ''' </summary>
    Private Sub UpdateToNewConfigFile()
        Try
            If actionStatus = ActionStatusEnum.FileOpened Then
                ' Under Option Compare Text, a choice that differs only in case counts as
                ' unchanged; for example old "Setup.xml" and new "SETUP.xml" give no prompt.
                If m_NewConfigFileName <> m_OldConfigFileName Or m_NewConfigFileContent <> m_OldConfigFileContent Then
                    If (MessageBox.Show(gRM.GetString("sSaveChangesForWeldetroDataFile"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                        ChangeKFieldSettingFile()
                        SaveFile()
                        If (CloseFile()) Then
                            DisableControls()
                            UpdateStatusMessage(gRM.GetString("sFileClosed"))
                        End If
                    Else
                        KFieldSettingsToolComboBox.Text = m_OldConfigFileName
                    End If
                End If
            Else
                ChangeKFieldSettingFile()
            End If
            m_OldConfigFileName = String.Empty
            m_NewConfigFileName = String.Empty
            m_OldConfigFileContent = String.Empty
            m_NewConfigFileContent = String.Empty
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "KFieldSettings ComboBox"
    Private Sub KFieldSettingsToolComboBox_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles KFieldSettingsToolComboBox.DropDown
        ' Records the selection before the list opens, so DropDownClosed can tell whether a
        ' different entry was picked.
        m_OldConfigFileName = KFieldSettingsToolComboBox.Text
    End Sub

    ''' <summary>
    ''' Captures the chosen name and sets the tooltip before deciding; exceptions from
    ''' UpdateToNewConfigFile are logged and shown here.
    ''' </summary>
    Private Sub KFieldSettingsToolComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles KFieldSettingsToolComboBox.DropDownClosed
        Try
            m_NewConfigFileName = KFieldSettingsToolComboBox.Text
            KFieldSettingsToolComboBox.ToolTipText = KFieldSettingsToolComboBox.Text

            UpdateToNewConfigFile()
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in ToolComboBoxKFieldSettings_Changed in frmMain, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, "ToolComboBoxKFieldSettings_Changed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub KFieldSettingsToolComboBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KFieldSettingsToolComboBox.TextChanged
        ' Keeps the tooltip in step when code changes the text, such as the restore in
        ' UpdateToNewConfigFile.
        KFieldSettingsToolComboBox.ToolTipText = KFieldSettingsToolComboBox.Text
    End Sub
#End Region

#Region "Language Menu Item"
    ''' <summary>
    ''' Each language item passes a fixed culture string. These strings must match those tested in
    ''' GetLanguageFolderNameFromCultureString and UpdateLanguageMenuItem, or the help folder and
    ''' the check mark fall back or stay blank.
    ''' </summary>
    Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuEnglish.Click
        ChangeLanguageByCultureString("en-US")
    End Sub

    Private Sub ItalianToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItalian.Click
        ChangeLanguageByCultureString("it-IT")
    End Sub


    Private Sub FrenchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFrench.Click
        ChangeLanguageByCultureString("fr-FR")
    End Sub
    Private Sub GermanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuGerman.Click
        ChangeLanguageByCultureString("de-DE")
    End Sub

    Private Sub SpanishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSpanish.Click
        ChangeLanguageByCultureString("es-ES")
    End Sub

    Private Sub PortugueseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuPortuguese.Click
        ChangeLanguageByCultureString("pt-PT")
    End Sub

    Private Sub JapaneseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuJapanese.Click
        ChangeLanguageByCultureString("ja-JP")
    End Sub

    Private Sub ChineseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuChinese.Click
        ChangeLanguageByCultureString("zh-CHS")
    End Sub

    Private Sub KoreanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuKorean.Click
        ChangeLanguageByCultureString("ko-KR")
    End Sub

    Private Sub SwedishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSwedish.Click
        ChangeLanguageByCultureString("sv-SE")
    End Sub
    Private Sub ChineseTraditionalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuChineseTraditional.Click
        ChangeLanguageByCultureString("zh-CHT")
    End Sub


    Private Sub menuPolish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuPolish.Click
        ChangeLanguageByCultureString("pl-PL")
    End Sub

    Private Sub menuRussian_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuRussian.Click
        ChangeLanguageByCultureString("ru-RU")
    End Sub


    Private Sub menuTurkish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuTurkish.Click
        ChangeLanguageByCultureString("tr-TR")
    End Sub

    ''' <summary>
    ''' Choosing the language already in use, compared without case, or answering No does nothing.
    ''' Otherwise the culture is stored through RegistryManager, this form is closed, and a new
    ''' process of the same executable is started.
    ''' </summary>
    Private Sub ChangeLanguageByCultureString(ByVal Language As String)
        'If this language has already been selected, ignore.
        If gsLanguage = Language Then
            Exit Sub
        End If
        Dim Msg As String = gRM.GetString("sRestartUserInterfaceNow")
        Dim Title As String = gRM.GetString("sChangeLanguage")
        If MessageBox.Show(Msg, Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' The culture is written before the restart so the new process can pick it up.
        RegistryManager.SetCultureString(Language)

        Me.Close()
        Dim f As New Process
        Dim appFullName As String = Application.ExecutablePath
        f.StartInfo.FileName = appFullName
        f.Start()
    End Sub

    ''' <summary>
    ''' All fourteen language items are reset, then the one for the culture is checked. Any other
    ''' culture leaves every one of them unchecked.
    ''' </summary>
    Private Sub UpdateLanguageMenuItem(ByVal cultureString As String)
        menuEnglish.Checked = False
        menuChinese.Checked = False
        menuRussian.Checked = False
        menuGerman.Checked = False
        menuSpanish.Checked = False
        menuPortuguese.Checked = False
        menuTurkish.Checked = False
        menuItalian.Checked = False
        menuFrench.Checked = False
        menuJapanese.Checked = False
        menuKorean.Checked = False
        menuSwedish.Checked = False
        menuPolish.Checked = False
        menuChineseTraditional.Checked = False


        ' Option Compare Text makes these matches ignore case.
        If cultureString = "en-US" Then
            menuEnglish.Checked = True
        ElseIf cultureString = "ru-RU" Then
            menuRussian.Checked = True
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
        ElseIf cultureString = "it-IT" Then
            menuItalian.Checked = True
        ElseIf cultureString = "fr-FR" Then
            menuFrench.Checked = True
        ElseIf cultureString = "ja-JP" Then
            menuJapanese.Checked = True
        ElseIf cultureString = "ko-KR" Then
            menuKorean.Checked = True
        ElseIf cultureString = "sv-SE" Then
            menuSwedish.Checked = True
        ElseIf cultureString = "pl-PL" Then
            menuPolish.Checked = True
        ElseIf cultureString = "zh-CHT" Then
            menuChineseTraditional.Checked = True
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Sets the DataGridView ContextMenuStrip control to the only ContextMenuStrip
    ''' shared by all of the Columns in the DataGridView.
    ''' </summary>
    Public Sub SetupContextMenus()
        ' Associate the common ContextMenuCellValue to all the 
        ' DataGridViewColumns which require it.
        Dim col As DataGridViewColumn
        ' Only columns present at the time of the call get the menu, so it must be called again
        ' after columns are added.
        For Each col In Me.dgvCharacteristicsData.Columns
            col.ContextMenuStrip = ContextMenuCellValue
        Next
        ' Mono opens only the grid's own menu, not a column's.
        Me.dgvCharacteristicsData.ContextMenuStrip = ContextMenuCellValue

    End Sub
    ''' <summary>
    ''' DataGridViewCellEventArgs carries ColumnIndex and RowIndex, so the stored value names the
    ''' last cell the pointer entered; moving over parts of the grid outside any cell leaves the
    ''' previous cell stored.
    ''' </summary>
    Private Sub dgvCharacteristicsData_CellMouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCharacteristicsData.CellMouseEnter
        ' Save the location of the cell under the mouse.
        myMouseLocation = e
    End Sub
End Class
