' Part of the main form that validates edits in the characteristics grid and wires up menu,
' toolbar and context-help behaviour. In the FileNumber combo column, the list of choices grows
' when the user types a new value and shrinks when a replaced value is no longer used by any row.
' Those choices are then copied into collFileNumber for saving. Deleting selected rows hands their
' data objects to RemoveItemsFromCharacteristicDataList and then refreshes the grid. Context help
' works in two steps: MouseEnter handlers focus a control and store a help topic in its Tag, and
' HelpRequested handlers pass that Tag to HelpProviderMain as the keyword.
Option Compare Text
Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

#End Region

#Region "Dgv Event Handlers"

#Region "Character data"
    ''' <summary>
    ''' Runs while a cell edit is being committed and handles only the FileNumber column. It
    ''' normalises the typed text and adds unknown values to both the editor's list and the column's
    ''' list, because a combo cell only accepts values that are present in its Items. It then writes
    ''' the value back and retires the previous value (myValueBeforeEdit) once no row uses it any
    ''' more.
    ''' </summary>
    Private Sub dgvCharacteristicsData_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvCharacteristicsData.CellValidating
        ' file number
        If e.ColumnIndex = dgvCharacteristicsData.Columns("FileNumber").Index Then
            ' DirectCast of Nothing gives Nothing, so when no editor is active the whole block is
            ' skipped.
            Dim vECbx As DataGridViewComboBoxEditingControl = _
                DirectCast(sender, DataGridView).EditingControl
            If vECbx IsNot Nothing Then
                Dim vDgv As DataGridView = vECbx.EditingControlDataGridView
                Dim vValueToValidate = vECbx.Text.Trim.ToUpper
                ' Example: "  a12 " becomes "A12", and a blank entry becomes "ALL".
                If vValueToValidate = "" Then vValueToValidate = "ALL"
                If vECbx.Items.IndexOf(vValueToValidate) = -1 Then
                    ' add the new item in the combobox
                    vECbx.Items.Add(vValueToValidate)
                    ' add the new item in the dgv column
                    Dim vColumn As DataGridViewComboBoxColumn = DirectCast(vDgv.Columns(vDgv.CurrentCell.ColumnIndex), DataGridViewComboBoxColumn)
                    If vColumn IsNot Nothing Then
                        vColumn.Items.Add(vValueToValidate)
                    End If
                End If
                vDgv.CurrentCell.Value = vValueToValidate

                ' Only a previous value that is in the list and is not one of the built-in entries
                ' "ALL" or "N-A" can be retired. And is not short-circuiting, so all three tests
                ' are always evaluated.
                If vECbx.Items.Contains(myValueBeforeEdit) And _
                    myValueBeforeEdit <> "ALL" _
                    And myValueBeforeEdit <> "N-A" Then
                    Dim counter As Integer = 0
                    ' The current row was given the new value above. Example: if "A1" was used
                    ' only in this row and is changed to "B2", counter is 0 and "A1" leaves both
                    ' lists; if another row still holds "A1", counter is 1 and it stays.
                    For Each row As DataGridViewRow In dgvCharacteristicsData.Rows
                        If row.Cells("FileNumber").Value = myValueBeforeEdit Then
                            counter += 1
                        End If
                    Next
                    If counter = 0 Then
                        vECbx.Items.Remove(myValueBeforeEdit)
                    End If

                    Dim vColumn As DataGridViewComboBoxColumn = DirectCast(vDgv.Columns(vDgv.CurrentCell.ColumnIndex), DataGridViewComboBoxColumn)
                    If vColumn IsNot Nothing Then
                        If counter = 0 Then
                            vColumn.Items.Remove(myValueBeforeEdit)
                        End If
                    End If
                End If
            End If

            ' Save the new items in an array so they can be saved in the config file
            If vECbx IsNot Nothing Then
                ' ReDim without Preserve discards the old array, which is then rebuilt from the
                ' editor's items on every FileNumber validation; three items give ReDim(2), so
                ' indices run 0 to 2.
                ReDim Me.collFileNumber(vECbx.Items.Count - 1)
                For i As Integer = 0 To vECbx.Items.Count - 1
                    Me.collFileNumber(i) = vECbx.Items(i).ToString
                Next
            End If

            ' end file number
        End If
    End Sub

    ''' <summary>
    ''' Acts only on Delete, with at least one row selected and the grid editable, and only after a
    ''' localised Yes/No confirmation. Each selected row must carry its classCharacteristicData in
    ''' Tag; those objects are gathered and removed together.
    ''' </summary>
    Private Sub dgvCharacteristicsData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvCharacteristicsData.KeyUp
        If e.KeyCode = Keys.Delete And Me.dgvCharacteristicsData.SelectedRows.Count > 0 And Not Me.dgvCharacteristicsData.ReadOnly Then
            If MessageBox.Show(gRM.GetString("sDeleteCharData"), _
                               gRM.GetString("sWeldetroConfigurator"), _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim colCharData As New CollectionCharacteristicsData
                For Each row As DataGridViewRow In Me.dgvCharacteristicsData.SelectedRows
                    Dim vCharData As classCharacteristicData = DirectCast(row.Tag, classCharacteristicData)
                    colCharData.Add(vCharData)
                Next

                ' delete the items in the list
                RemoveItemsFromCharacteristicDataList(colCharData)

                ' update screen ... 
                Application.DoEvents()
                UpdateOrderInFileForFileNumberAllInDataGridView()
                Application.DoEvents()
                UpdateCmdCounterForRows()
                Application.DoEvents()
            End If
        End If
    End Sub
#End Region

#End Region

#Region "MainForm Menu Item Handles"
    ''' <summary>
    ''' The branch is chosen from the current check mark, so Checked and toolbar visibility flip
    ''' together. When showing the toolbar, its top panel is also forced visible.
    ''' </summary>
    Private Sub ToolbarMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuToolbar.Click
        If Me.menuToolbar.Checked Then			' If the button was checked, and was clicked
            Me.menuToolbar.Checked = False			' Then it should no longer be checked
            Me.ToolStripMain.Visible = False		' Toolbar should not be visible
        Else							' Otherwise, 
            Me.menuToolbar.Checked = True			' The button should be checked
            Me.ToolStripContainer1.TopToolStripPanel.Visible = True	' Mono hides the panel with its only toolbar
            Me.ToolStripMain.Visible = True		' And the toolbar should be visible
        End If
    End Sub

    ''' <summary>
    ''' Same toggle pattern as the toolbar, but no container panel needs to be made visible.
    ''' </summary>
    Private Sub StatusbarMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuStatusbar.Click
        If Me.menuStatusbar.Checked Then			' If the button was checked, and was clicked
            Me.menuStatusbar.Checked = False			' Then it should no longer be checked
            Me.StatusStripMain.Visible = False		' Statusbar should not be visible
        Else							' Otherwise, 
            Me.menuStatusbar.Checked = True			' The button should be checked
            Me.StatusStripMain.Visible = True		' And the statusbar should be visible
        End If
    End Sub

    Private Sub QuickFindMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuQuickFind.Click, QuickFindButton.Click
        ' Ignored unless a file is open. Each click builds a new modeless find form owned by this
        ' form and replaces the reference in m_FindReplaceForm. Matches are highlighted in
        ' FoundCellBackColor (LightGreen unless changed).
        If actionStatus = ActionStatusEnum.FileOpened Then
            m_FindReplaceForm = New FormFindReplace(Me, FindReplaceModeEnum.FindMode, FindDateGirdViewTypeEnum.WELDETROData)
            m_FindReplaceForm.FocusedItemColor = m_ColorManager.FoundCellBackColor
            m_FindReplaceForm.Show(Me)
        End If
    End Sub

    Private Sub QuickReplaceMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuQuickReplace.Click, QuickReplaceButton.Click
        ' Same as Quick Find, but opens the form in replace mode.
        If actionStatus = ActionStatusEnum.FileOpened Then
            m_FindReplaceForm = New FormFindReplace(Me, FindReplaceModeEnum.ReplaceMode, FindDateGirdViewTypeEnum.WELDETROData)
            m_FindReplaceForm.FocusedItemColor = m_ColorManager.FoundCellBackColor
            m_FindReplaceForm.Show(Me)
        End If
    End Sub

    Private Sub EditMenu_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles menuEdit.DropDownOpening
        ' The check mark is refreshed from gValidateManualInput each time the Edit menu opens,
        ' rather than being kept in step whenever the flag changes.
        menuCheckDuplicationForK2001AfterEdit.Checked = gValidateManualInput
    End Sub

    Private Sub CheckDuplicationForK2001AfterEditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuCheckDuplicationForK2001AfterEdit.Click
        ' Flips the flag and stores it in My.Settings. Turning it on runs a duplicate check
        ' straight away; the result of that check is not used here.
        gValidateManualInput = Not gValidateManualInput
        My.Settings.bCheckDuplicationsForK2001AfterEdit = gValidateManualInput
        If gValidateManualInput Then
            VerifyDuplicationsForK2001()
        End If
    End Sub

    Private Sub menuCheckDuplicationedItems_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuCheckDuplicationedItems.Click
        ' In these branches a True result means no K2001 duplicates were found.
        If VerifyDuplicationsForK2001() Then
            MessageBox.Show(gRM.GetString("sNoDuplicatesFound"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.OK)
        Else
            MessageBox.Show(gRM.GetString("sK2001IsDuplicated"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.OK)
        End If
    End Sub


#End Region

#Region "Help Provider Handles"

    ''' <summary>
    ''' Uses the topic stored in the menu strip's Tag by the MouseEnter handlers, and falls back to
    ''' the menu bar page when Tag is Nothing.
    ''' </summary>
    Private Sub MenuStripMain_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MenuStripMain.HelpRequested
        Dim strKeyWord As String = "Q_DAS_Configurator_Menu_Bar.htm"
        If MenuStripMain.Tag IsNot Nothing Then
            strKeyWord = CType(MenuStripMain.Tag, String)
        End If
        HelpProviderMain.SetHelpKeyword(MenuStripMain, strKeyWord)
    End Sub

    Private Sub MenuStripMain_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStripMain.MouseEnter
        ' Focusing on hover sends F1 to the menu strip; the Tag is reset to the general menu bar
        ' topic until an item overrides it.
        MenuStripMain.Focus()
        MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
    End Sub

    Private Sub menuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuNew.MouseEnter, _
                                                                                                 menuOpen.MouseEnter, _
                                                                                                 menuSave.MouseEnter, _
                                                                                                 menuExit.MouseEnter, _
                                                                                                 menuAbout.MouseEnter, _
                                                                                                 menuSetupKFieldConfiguration.MouseEnter, _
                                                                                                 menuLanguage.MouseEnter, _
                                                                                                 menuSetupWELDETROCatalog.MouseEnter, _
                                                                                                 menuSetupPredefinedValues.MouseEnter, _
                                                                                                 menuSetupInterfaceOptions.MouseEnter, _
                                                                                                 menuSetupKeySettingsForStudies.MouseEnter, _
                                                                                                 menuSaveAs.MouseEnter, _
                                                                                                 menuCopyTo.MouseEnter, _
                                                                                                 menuHelpContent.MouseEnter, _
                                                                                                 menuClose.MouseEnter, _
                                                                                                 menuAlwaysOnTop.MouseEnter, _
                                                                                                 menuSwitchMonitor.MouseEnter, _
                                                                                                 menuToolbar.MouseEnter, _
                                                                                                 menuStatusbar.MouseEnter, _
                                                                                                 menuFindAndReplace.MouseEnter, _
                                                                                                 menuQuickFind.MouseEnter, _
                                                                                                 menuQuickReplace.MouseEnter, _
                                                                                                 menuUpdate.MouseEnter, _
                                                                                                 menuRecentFiles.MouseEnter

        ' Every handled event comes from a ToolStripMenuItem, so the cast holds. Each item's Name
        ' selects its help page, and a name with no matching Case leaves the Tag unchanged.
        Dim aMenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim aKeyWord As String = aMenuItem.Name

        Select Case aKeyWord
            Case "menuOpen"
                MenuStripMain.Tag = "Editing_the_Q-DAS_Data_File.htm"
            Case "menuNew"
                MenuStripMain.Tag = "Creating_the_Q-DAS_Data_File.htm"
            Case "menuUpdate"
                MenuStripMain.Tag = "Updating_the_Q-DAS_Data_File.htm"
            Case "menuClose"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuSave"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuSaveAs"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuCopyTo"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuLanguage"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuRecentFiles"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuExit"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuFindAndReplace"
                MenuStripMain.Tag = "Editing_the_Q-DAS_Data_File.htm"
            Case "menuQuickFind"
                MenuStripMain.Tag = "Editing_the_Q-DAS_Data_File.htm"
            Case "menuQuickReplace"
                MenuStripMain.Tag = "Editing_the_Q-DAS_Data_File.htm"
            Case "menuCheckDuplicationForK2001AfterEdit"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuAlwaysOnTop"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuSwitchMonitor"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuToolbar"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuStatusbar"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
            Case "menuSetupKFieldConfiguration"
                MenuStripMain.Tag = "Setting_Up_K-Field_Configuration.htm"
            Case "menuSetupWELDETROCatalog"
                MenuStripMain.Tag = "Setting_Up_the_Q-DAS_Catalog_File.htm"
            Case "menuSetupPredefinedValues"
                MenuStripMain.Tag = "Setting_Up_Predefined_Values.htm"
            Case "menuSetupKeySettingsForStudies"
                MenuStripMain.Tag = "Setting_Up_Study_Options.htm"
            Case "menuSetupInterfaceOptions"
                MenuStripMain.Tag = "Setting_Up_Interface_Options.htm"
            Case "menuHelpContent"
                ' An empty string is not Nothing, so MenuStripMain_HelpRequested passes an empty
                ' keyword instead of falling back to the menu bar page.
                MenuStripMain.Tag = ""
            Case "menuAbout"
                MenuStripMain.Tag = "Q_DAS_Configurator_Menu_Bar.htm"
        End Select
    End Sub

    ''' <summary>
    ''' Shared by the two grids, the toolbar and the status bar. The sender's Tag becomes the
    ''' keyword on MenuStripMain, not on the sender itself; a Tag of Nothing leaves the previous
    ''' keyword in place.
    ''' </summary>
    Private Sub MainPanel_HelpRequested(ByVal sender As Object, ByVal hlpevent As HelpEventArgs) Handles dgvPartData.HelpRequested, dgvCharacteristicsData.HelpRequested, ToolStripMain.HelpRequested, StatusStripMain.HelpRequested
        Dim aControl As Control = DirectCast(sender, Control)
        If aControl.Tag IsNot Nothing Then
            HelpProviderMain.SetHelpKeyword(Me.MenuStripMain, aControl.Tag.ToString)
        End If
    End Sub

    Private Sub dgvPartData_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPartData.MouseEnter
        ' Each MouseEnter handler focuses its control so that F1 reaches it, and records that
        ' area's help page in Tag for MainPanel_HelpRequested to read.
        dgvPartData.Focus()
        dgvPartData.Tag = "Q_DAS_Configuration_Parts_data_Area.htm"
    End Sub

    Private Sub dgvCharacteristicsData_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCharacteristicsData.MouseEnter
        dgvCharacteristicsData.Focus()
        dgvCharacteristicsData.Tag = "Q_DAS_Configurator_Characteristics_data_Area.htm"
    End Sub

    Private Sub ToolStripMain_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMain.MouseEnter
        ToolStripMain.Focus()
        ToolStripMain.Tag = "Toolbar.htm"
    End Sub

    Private Sub StatusStripMain_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusStripMain.MouseEnter
        StatusStripMain.Focus()
        StatusStripMain.Tag = "Q_DAS_Configurator_Status_Bar.htm"
    End Sub


#End Region


End Class
