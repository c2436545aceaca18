' Drives the form for editing a key-field configuration that is shown as rows in dgvKFieldList and
' kept in gMyKeyList. On load it reopens the last file recorded in My.Settings from the Settings
' folder, or else starts a new list cloned from supportedKeyFieldList. Cell edits lock or unlock
' dependent cells in the same row and set myDirtyFlag once m_InitComplete is True. Save and SaveAs
' write the list and record the file name, and closing asks about unsaved changes through
' CloseWindow. Option Compare Text makes every string "=" and Select Case in the class
' case-insensitive, including the column-name and source-value checks.
Option Compare Text
Imports PcdWeldetro_ObjectLibrary
Partial Public Class frmKFieldSetup
    Inherits System.Windows.Forms.Form

#Region "init Helper and UI"
    Private Sub InitializeHelpProvider()
        ' The help topic is bound to the form itself, so pressing F1 anywhere on it opens this
        ' page.
        HelpProviderKFieldSetup.HelpNamespace = frmMain.GetHelpFullFileName
        HelpProviderKFieldSetup.SetHelpNavigator(Me, HelpNavigator.Topic)
        HelpProviderKFieldSetup.SetHelpKeyword(Me, "Setting_Up_K-Field_Configuration.htm")
    End Sub
    Private Sub InitializeUIFont()
        ' Under Option Compare Text, a differently cased "zh-chs" also matches; every other
        ' language keeps the designer fonts.
        If gsLanguage = "zh-CHS" Then
            Me.Font = New Font("Microsoft YaHei", 9)
            MenuStripSetupKField.Font = New Font("Microsoft YaHei", 9)
            ToolStripSetupKField.Font = New Font("Microsoft YaHei", 9)
            dgvKFieldList.Font = New Font("Microsoft YaHei", 9)
            StatusStripSetupKField.Font = New Font("Microsoft YaHei", 9)
        End If
    End Sub
#End Region
#Region "frmKFieldSetup Load and Unload"
    Private Sub frmKFieldSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CellValueChanged fires while the grid is being built, and this flag stops those events
        ' from marking the document dirty.
        m_InitComplete = False
        InitializeIcons()
        PosOnScreen()
        myDialogTitle = Me.Text
        InitializeSupportedKeyFieldList()
        InitializeDataGrid()
        InitializeHelpProvider()
        InitializeUIFont()
        m_InitComplete = True
        ' Only the file name part of the stored setting is used, and it is always looked for in
        ' the Settings folder under the system data path. If the setting is empty or that file no
        ' longer exists, a new list is created instead.
        If My.Settings.strLastWeldetroConfigFileName = "" Then
            CreateNewKFieldSettingFile()
        Else
            myXMLFileName = FileManager.GetFileName(My.Settings.strLastWeldetroConfigFileName)
            If System.IO.File.Exists(FileManager.GetSystemVisibleDataPath() & "\Settings\" & myXMLFileName) Then
                LoadKFieldSettingFile(FileManager.GetSystemVisibleDataPath() & "\Settings\" & myXMLFileName)
            Else
                CreateNewKFieldSettingFile()
            End If
        End If
    End Sub
    Private Sub frmKFieldSetup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' CloseWindow returns False only when the user chooses Cancel, which keeps the form open.
        e.Cancel = Not CloseWindow()
    End Sub
    Private Sub frmKFieldSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.Visible = True
    End Sub
#End Region
    Private Sub frmKFieldSetup_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The first F3 does nothing until a Find or Replace window has been opened. After that, it
        ' repeats the search in the most recent one.
        If e.KeyCode = Keys.F3 And Not m_FindReplaceForm Is Nothing Then
            m_FindReplaceForm.FindNext()
        End If
    End Sub
#Region "menu clik event"
    Private Sub menuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuNew.Click, ToolButtonNew.Click
        CreateNewKFieldSettingFile()
    End Sub
    Private Sub menuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuOpen.Click, ToolButtonOpen.Click
        Dim OpenFD As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Dim Res As DialogResult
        Try
            With OpenFD
                ' The dialog is shown again until the chosen path exists, and Cancel leaves
                ' without loading anything.
                Do
                    .InitialDirectory = FileManager.GetSystemVisibleDataPath & "\Settings"
                    .CheckPathExists = True
                    .DefaultExt = "*.xml"
                    .Filter = gRM.GetString("sKFieldCfgFile") & " (*.qdascfg.xml)|*.qdascfg.xml|" & gRM.GetString("sAllFiles") & " (*.*)|*.*"
                    Res = .ShowDialog
                    If Res = DialogResult.Cancel Then Exit Sub
                Loop Until System.IO.File.Exists(.FileName)
                LoadKFieldSettingFile(.FileName)

            End With

        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in menuOpen.Click in frmKFieldSetup, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, gRM.GetString("sLoadXMLCfgFile"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub menuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSave.Click, ToolButtonSave.Click
        Save()
    End Sub
    Private Sub menuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSaveAs.Click
        SaveAs()
    End Sub
    Private Sub menuQuickFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuQuickFind.Click, QuickFindButton.Click
        ' Each click creates a new find window and replaces the reference, so F3 always goes to
        ' the last one opened.
        m_FindReplaceForm = New FormFindReplace(Me, FindReplaceModeEnum.FindMode, FindDateGirdViewTypeEnum.KFieldData)
        m_FindReplaceForm.Show(Me)
    End Sub
    Private Sub menuQuickReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuQuickReplace.Click, QuickReplaceButton.Click
        m_FindReplaceForm = New FormFindReplace(Me, FindReplaceModeEnum.ReplaceMode, FindDateGirdViewTypeEnum.KFieldData)
        m_FindReplaceForm.Show(Me)
    End Sub
    Private Sub menuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuExit.Click, ToolButtonExit.Click
        Me.Close()
    End Sub
#End Region

#Region "dgvContextMenu"
    Private Sub dgvContextMenu_CheckBoxCol_ValueForAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvContextMenuStatus_ValueForAll.Click, _
                      dgvContextMenuMandatory_ValueForAll.Click, dgvContextMenuPredefined_ValueForAll.Click
        Me.Cursor = Cursors.WaitCursor
        ' The source value comes from the cell the mouse last entered, as recorded by
        ' CellMouseEnter. This is normally the cell that was right-clicked to open the menu. It is
        ' copied into every editable cell of that column.
        Dim Value As Boolean = dgvKFieldList.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex).Value
        For i As Integer = 0 To dgvKFieldList.Rows.Count - 1
            If dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).ReadOnly = False And _
                dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).ReadOnly = False Then

                dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).Value = Value
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub dgvContextMenu_CheckBoxCol_ValueForAllMarked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                 dgvContextMenuStatus_ValueForAllMarked.Click, dgvContextMenuMandatory_ValueForAllMarked.Click, _
                 dgvContextMenuPredefined_ValueForAllMarked.Click

        Me.Cursor = Cursors.WaitCursor
        ' The value is copied only into cells of the same column that are both selected and
        ' editable. For example, if the right-clicked cell is checked and rows 2 and 5 are
        ' selected, only those two rows become checked.
        Dim Value As Boolean = dgvKFieldList.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex).Value
        For i As Integer = 0 To dgvKFieldList.Rows.Count - 1
            If dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).Selected = True And _
                dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).ReadOnly = False Then

                dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).Value = Value
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub dgvContext_TextCol_ValueForAllMarked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvContextMenuWhereFrom_ValueForAllMarked.Click
        Me.Cursor = Cursors.WaitCursor
        ' The text is copied into the selected, editable cells of the column under the mouse.
        Dim mystring As String = dgvKFieldList.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex).Value
        For i As Integer = 0 To dgvKFieldList.Rows.Count - 1
            If dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).Selected = True And _
                dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).ReadOnly = False Then
                dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).Value = mystring
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub dgvContext_TextCol_ValueForAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvContextMenuWhereFrom_ValueForAll.Click
        Me.Cursor = Cursors.WaitCursor
        ' The text is copied into every editable cell of the column, whether or not it is
        ' selected.
        Dim mystring As String = dgvKFieldList.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex).Value
        For i As Integer = 0 To dgvKFieldList.Rows.Count - 1
            If dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).ReadOnly = False Then
                dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).Value = mystring
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub dgvContext_TextCol_ValueForAllEmpty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvContextMenuWhereFrom_ValueForAllEmpty.Click
        Me.Cursor = Cursors.WaitCursor
        Dim mystring As String = dgvKFieldList.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex).Value
        For i As Integer = 0 To dgvKFieldList.Rows.Count - 1
            ' The text is copied only into editable cells whose displayed text is empty, so
            ' existing entries are kept.
            If dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).FormattedValue = "" And _
                dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).ReadOnly = False Then
                dgvKFieldList.Rows(i).Cells(myMouseLocation.ColumnIndex).Value = mystring
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "dgvKFieldList"
    Private Sub dgvKFieldList_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKFieldList.CellMouseEnter
        ' The event args are kept so that the context-menu handlers know which row and column to
        ' use as the source.
        myMouseLocation = e
    End Sub
    Private Sub dgvKFieldList_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvKFieldList.CellValidating
        ' A "where from" value is required only on rows whose status box is checked. Unchecked
        ' rows are not validated at all.
        Dim mystatus As Boolean = dgvKFieldList.Rows(e.RowIndex).Cells("colStatus").FormattedValue
        Dim mystring As String = e.FormattedValue
        Try
            ' Option Compare Text lets "colWherefrom" match the column named "colWhereFrom".
            ' Setting ErrorText only shows the error marker; the edit is not cancelled, so the
            ' user can still leave the cell.
            If dgvKFieldList.Columns(e.ColumnIndex).Name = "colWherefrom" And mystatus = True Then
                If mystring = "" Then
                    dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = gRM.GetString("sMandatoryField")
                Else
                    dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = ""
                End If

            End If
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in CellValidating in frmKFieldSetup, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub dgvKFieldList_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKFieldList.CellValueChanged
        ' Header cells raise this event with an index of -1, so they are skipped.
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then
            Exit Sub
        End If

        'value check of colPredefined
        If dgvKFieldList.Columns(e.ColumnIndex).Name = "colPredefinedValue" Then
            Dim mybool As Boolean = dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue 'the status value
            ' A predefined value and a catalog entry exclude each other. Checking this box locks
            ' the catalog cell and greys it out.
            If mybool Then
                dgvKFieldList.Rows(e.RowIndex).Cells("colCatalog").ReadOnly = True
                dgvKFieldList.Rows(e.RowIndex).Cells("colCatalog").Style.BackColor = Color.LightGray
            Else
                dgvKFieldList.Rows(e.RowIndex).Cells("colCatalog").ReadOnly = False
                dgvKFieldList.Rows(e.RowIndex).Cells("colCatalog").Style.BackColor = Color.AntiqueWhite
            End If
        End If

        'value check of colCatalog
        If dgvKFieldList.Columns(e.ColumnIndex).Name = "colCatalog" Then
            Dim mystring As String = dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue 'the colCatalog value
            ' Emptying the catalog unlocks the predefined box again, and any non-empty catalog
            ' text locks it.
            If mystring = "" Then
                dgvKFieldList.Rows(e.RowIndex).Cells("colPredefinedValue").ReadOnly = False
                dgvKFieldList.Rows(e.RowIndex).Cells("colPredefinedValue").Style.BackColor = Color.AntiqueWhite
            Else
                dgvKFieldList.Rows(e.RowIndex).Cells("colPredefinedValue").ReadOnly = True
                dgvKFieldList.Rows(e.RowIndex).Cells("colPredefinedValue").Style.BackColor = Color.LightGray
            End If
        End If

        'value check of colWhereFrom
        If dgvKFieldList.Columns(e.ColumnIndex).Name = "colWhereFrom" Then
            Dim mystring As String = dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue 'the WhereFrom value
            Select Case mystring
                ' Only these three sources allow persistence, and the match is case-insensitive,
                ' so "ui_2" also qualifies. For any other source the persistence box is cleared
                ' before it is locked, so no stale True value is left on a locked cell.
                Case "UI_1", "UI_2", "UI_3"
                    dgvKFieldList.Rows(e.RowIndex).Cells("colPersistence").ReadOnly = False
                    dgvKFieldList.Rows(e.RowIndex).Cells("colPersistence").Style.BackColor = Color.AntiqueWhite
                Case Else
                    ' Writing this value raises CellValueChanged again for colPersistence. That
                    ' event matches none of the checks above and only sets the dirty flag.
                    dgvKFieldList.Rows(e.RowIndex).Cells("colPersistence").Value = False
                    dgvKFieldList.Rows(e.RowIndex).Cells("colPersistence").ReadOnly = True
                    dgvKFieldList.Rows(e.RowIndex).Cells("colPersistence").Style.BackColor = Color.LightGray
            End Select
        End If
        ' Edits made during form initialisation are not counted as changes.
        If m_InitComplete Then
            myDirtyFlag = True
        End If
    End Sub
#End Region
#Region "save and saveas"
    Private Sub Save()
        ' An empty file name means the list has never been saved, as after
        ' CreateNewKFieldSettingFile. In that case the user is asked for a path.
        If myXMLFileName = "" Then
            SaveAs()
        Else
            SaveDataGrid()
        End If
    End Sub
    Private Sub SaveAs()
        Me.Cursor = Cursors.WaitCursor
        ' Saving is abandoned before the dialog is shown when IsWhereFromMissing returns True. The
        ' cursor is reset first, because the method leaves early.
        If IsWhereFromMissing() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim SaveFileDialog As SaveFileDialog = New SaveFileDialog()
        With SaveFileDialog
            .InitialDirectory = FileManager.GetSystemVisibleDataPath & "\Settings"
            .CheckPathExists = True
            .DefaultExt = "*.xml"
            .Filter = gRM.GetString("sWeldetroKeyConfigFile") & " (*.qdascfg.xml)|*.qdascfg.xml|" & gRM.GetString("sAllFiles") & " (*.*)|*.*"
            Dim res As DialogResult = .ShowDialog
            If res = DialogResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim mySaveFileName As String = .FileName
            ' The name is set before SaveDataGrid runs, so that call sees a document that already
            ' has a file.
            myXMLFileName = FileManager.GetFileName(mySaveFileName)  'mark that there is a file to save
            SaveDataGrid()
            ' The list is written to the full path the user picked. The list entry and the setting
            ' below record only the file name, combined with the Settings folder.
            gMyKeyList.XMLSerializeKeyFields(mySaveFileName) 'save xml file

            Me.Text = myDialogTitle & "  ---  " & mySaveFileName 'reset title

            Dim tmpKeyConfig As New PcdWeldetro_ObjectLibrary.classKeyConfigFile
            With tmpKeyConfig
                .KeyConfigFileFullName = FileManager.GetSystemVisibleDataPath & "\Settings\" & myXMLFileName
                .KeyConfigFilePath = FileManager.GetSystemVisibleDataPath & "\Settings"
                .KeyConfigFileName = myXMLFileName
            End With
            ' Storing this name makes the next form load reopen the file, provided it is found in
            ' the Settings folder.
            My.Settings.strLastWeldetroConfigFileName = myXMLFileName
            ' The new entry is added only when searching for the name returns an entry with a
            ' different name. Saving again under a name already listed therefore adds no
            ' duplicate.
            If gListOfKeyConfigFiles.Search(myXMLFileName).KeyConfigFileName <> myXMLFileName Then
                gListOfKeyConfigFiles.Add(tmpKeyConfig)
            End If
        End With
        Me.Cursor = Cursors.Default
        myDirtyFlag = False
    End Sub
    Private Function CloseWindow() As Boolean
        ' Committing the cell still being edited raises its CellValueChanged first, so an
        ' unfinished edit also counts as unsaved.
        dgvKFieldList.EndEdit()
        If myDirtyFlag = True Then 'there are unsaved changes
            ' This runs from FormClosing. Only Yes saves, No closes without saving, and Cancel
            ' keeps the window open.
            Dim answer As DialogResult = MessageBox.Show(gRM.GetString("sSaveCurrentChanges"), gRM.GetString("sSave"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, _
                            MessageBoxDefaultButton.Button1)
            If answer = System.Windows.Forms.DialogResult.Cancel Then Return False
            If answer = System.Windows.Forms.DialogResult.Yes Then
                ' This branch repeats the one inside Save. With no file name yet, the user is
                ' prompted for a path.
                If myXMLFileName = "" Then
                    SaveAs()
                Else
                    Save()
                End If
            End If
        End If
        Return True
    End Function
#End Region

#Region "Helper functions"
    Private Sub UpdateStatusMessage(ByVal message As String)
        StatusMessage.Text = message
        ' Refresh repaints the status strip at once, because loading runs on the UI thread and the
        ' message would not otherwise appear before the work ends.
        StatusStripSetupKField.Refresh()
    End Sub
    'Synchronize the imported KFieldlist and the supported kFieldList
    Private Function UpdateKFieldListMatchingSupportKFieldList(ByVal keyFieldCollection As CollectionKeyFields) As CollectionKeyFields
        'This function is only called while loading the KfieldsSetting file
        'Case1==Add New Kfield item( it appear in supportedKField list but not in xmllist): add them to the returned list
        'Case2==Remove the Kfield item( it appear in xmlfilelist but not in the SupportList): 'just remove them
        '>>is mean's the xml file is outdated, the settings will be lost
        'Case3==Keep unchanged, that case is happened when both file lists have same key name

        Dim syncList As New CollectionKeyFields

        ' The result follows the order of supportedKeyFieldList. Entries found in the file are
        ' reused as they are, and any key missing from the file gets a clone rather than the
        ' template object itself.
        For Each kfield As classKeyField In supportedKeyFieldList
            If keyFieldCollection.ContainKey(kfield.Key) Then
                syncList.Add(keyFieldCollection.Search(kfield.Key))
            Else
                syncList.Add(kfield.Clone)
            End If
        Next
        Return syncList
    End Function

    Private Function LoadKFieldSettingFile(ByVal FileName As String) As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The grid is cleared before reading, so a file that fails to load leaves an empty
            ' grid behind.
            dgvKFieldList.Rows.Clear()
            UpdateStatusMessage(gRM.GetString("sLoadingKFieldSettings") & "...")

            ' The deserialised list is immediately reshaped to the supported keys. Each key in the
            ' supported list therefore appears once, and keys found only in the file are dropped.
            gMyKeyList = CollectionKeyFields.XmlDeserializeKeyFields(FileName)
            gMyKeyList = UpdateKFieldListMatchingSupportKFieldList(gMyKeyList)
            ' The file name is recorded even when the list turns out to be empty. Save will then
            ' write to that name without asking.
            myXMLFileName = FileManager.GetFileName(FileName)

            ' Only a non-empty list fills the grid and resets the title and the dirty flag.
            If Not gMyKeyList Is Nothing And gMyKeyList.Count > 0 Then
                FillDataGrid(gMyKeyList)
                VerifyDataGrid()
                MarkCustomValuesForMaxLength()
                Me.Text = myDialogTitle & " -" & FileName
                myDirtyFlag = False
            End If

            UpdateStatusMessage("")
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            UpdateStatusMessage("")
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, gRM.GetString("sLoadXMLCfgFile"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Any read or parse error is shown to the user and reported as False, after the cursor
            ' and status text have been restored.
            Return False
        End Try
        Return True
    End Function
    Private Sub CreateNewKFieldSettingFile()
        Me.Cursor = Cursors.WaitCursor

        dgvKFieldList.Rows.Clear()
        ' A new document starts as a clone of the supported list, so edits in the grid do not go
        ' through the template collection object.
        gMyKeyList = CType(supportedKeyFieldList.Clone, CollectionKeyFields)
        UpdateStatusMessage(gRM.GetString("sCreatingNewKFieldSettings") & "...")
        If Not gMyKeyList Is Nothing And gMyKeyList.Count > 0 Then
            FillDataGrid(gMyKeyList)
            VerifyDataGrid()
            MarkCustomValuesForMaxLength()
            Me.Text = myDialogTitle
            ' A new document counts as unsaved from the start, so closing it prompts the user. The
            ' empty file name sends the first Save to SaveAs.
            myDirtyFlag = True
            myXMLFileName = ""
        End If

        UpdateStatusMessage("")
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "global variable"

#End Region

End Class
