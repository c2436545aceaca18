' Sets up, fills, checks and saves the grid that lists key fields and their settings. The grid's
' layout, combo items and context menus are built from localized resources and enum names, and
' that must happen before rows are loaded. FillDataGrid copies a CollectionKeyFields into grid
' rows. SaveDataGrid runs the WhereFrom check, then rebuilds the shared gMyKeyList from the rows,
' writes it as XML, remembers the file name and clears myDirtyFlag. With Option Compare Text,
' every "=" and "<>" between strings in this file ignores case, including the enum-name and
' empty-string tests.
Option Compare Text

Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmKFieldSetup
    Inherits Form

#Region "Initialize DataGridView"
    ''' <summary>
    ''' Applies the whole column layout in one place, so it must run before FillDataGrid.
    ''' FillDataGrid puts values into the combo cells, and those values are only shown correctly
    ''' once the items exist.
    ''' </summary>
    Private Sub InitializeDataGrid()
        'initialize the DataGridView with reading the information from the language resource file
        'set each attribute by hand depending on the information provided from resource files

        With dgvKFieldList
            'define the display order
            .Columns("colKey").DisplayIndex = 0
            ' DisplayIndex only changes the order on screen. Cells are still reached by column
            ' name everywhere in this file, so reordering here does not affect loading or saving.
            .Columns("colFieldType").DisplayIndex = 1
            .Columns("colMaxLength").DisplayIndex = 2
            .Columns("colFieldName").DisplayIndex = 3
            .Columns("colCustomFieldName").DisplayIndex = 4
            .Columns("colStatus").DisplayIndex = 5
            .Columns("colMandatory").DisplayIndex = 6
            .Columns("colPredefinedValue").DisplayIndex = 7
            .Columns("colCatalog").DisplayIndex = 8
            .Columns("colWhereFrom").DisplayIndex = 9
            .Columns("colPersistence").DisplayIndex = 10

            ' Header captions come from the resource manager gRM, so the text follows the active
            ' language resources rather than the designer.
            .Columns("colKey").HeaderText = gRM.GetString("sColKey")
            .Columns("colFieldType").HeaderText = gRM.GetString("sColFieldType")
            .Columns("colMaxLength").HeaderText = gRM.GetString("sColMaxLength")
            .Columns("colFieldName").HeaderText = gRM.GetString("sColFieldName")
            .Columns("colCustomFieldName").HeaderText = gRM.GetString("sColCustomFieldName")
            .Columns("colStatus").HeaderText = gRM.GetString("sColStatus")
            .Columns("colMandatory").HeaderText = gRM.GetString("sColMandatory")
            .Columns("colPredefinedValue").HeaderText = gRM.GetString("sColPredefinedValue")
            .Columns("colCatalog").HeaderText = gRM.GetString("sColCatalog")
            .Columns("colWhereFrom").HeaderText = gRM.GetString("sColWhereFrom")
            .Columns("colPersistence").HeaderText = gRM.GetString("sColPersistence")

            ' Gray marks the four columns made read-only below, and AntiqueWhite marks the columns
            ' the user may edit. Keep colors and ReadOnly in step when changing either.
            .Columns("colKey").DefaultCellStyle.BackColor = Color.LightGray
            .Columns("colFieldType").DefaultCellStyle.BackColor = Color.LightGray
            .Columns("colMaxLength").DefaultCellStyle.BackColor = Color.LightGray
            .Columns("colFieldName").DefaultCellStyle.BackColor = Color.LightGray
            .Columns("colCustomFieldName").DefaultCellStyle.BackColor = Color.AntiqueWhite
            .Columns("colStatus").DefaultCellStyle.BackColor = Color.AntiqueWhite
            .Columns("colMandatory").DefaultCellStyle.BackColor = Color.AntiqueWhite
            .Columns("colPredefinedValue").DefaultCellStyle.BackColor = Color.AntiqueWhite
            .Columns("colWhereFrom").DefaultCellStyle.BackColor = Color.AntiqueWhite
            .Columns("colCatalog").DefaultCellStyle.BackColor = Color.AntiqueWhite
            .Columns("colPersistence").DefaultCellStyle.BackColor = Color.AntiqueWhite

            .Columns("colKey").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colFieldType").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colMaxLength").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colFieldName").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colCustomFieldName").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colStatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colMandatory").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colPredefinedValue").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colWhereFrom").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colCatalog").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colPersistence").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("colKey").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colFieldType").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colMaxLength").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colFieldName").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colCustomFieldName").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colStatus").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colMandatory").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colPredefinedValue").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colWhereFrom").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colCatalog").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colPersistence").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Key, type, max length and field name are shown only. Users change just the custom
            ' name, the flags, the catalog and WhereFrom.
            .Columns("colKey").ReadOnly = True
            .Columns("colFieldType").ReadOnly = True
            .Columns("colMaxLength").ReadOnly = True
            .Columns("colFieldName").ReadOnly = True

            ' Freezing colKey keeps it in view when the grid scrolls sideways. Frozen applies from
            ' the left edge, and colKey has DisplayIndex 0.
            .Columns("colKey").Frozen = True
            ' The custom name column takes up any spare width but never shrinks below 100 pixels.
            .Columns("colCustomFieldName").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("colCustomFieldName").MinimumWidth = 100

            ' Whole-row, multi-row selection lets the user mark several rows at once, which is
            ' what the "for all marked" menu entries are named after.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = True

            Dim myCol As DataGridViewComboBoxColumn

            ' setup Values for colWhereFrom --------------------------------------------------------------------------
            myCol = CType(.Columns("colWhereFrom"), DataGridViewComboBoxColumn)
            With myCol
                .FlatStyle = FlatStyle.Popup
                ' With no drop-down button drawn, the cell looks like plain text until it is
                ' edited.
                .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                .Items.Clear()
                ' The empty first entry lets a row hold no WhereFrom at all. VerifyDataGrid flags
                ' that empty value for rows whose Status is set.
                .Items.Add("")
                ' Every enum name becomes an item, in the order GetNames returns them, so a stored
                ' WhereFrom must be exactly one of these names or empty.
                Dim myEnumList() As String = System.Enum.GetNames(GetType(classKeyField.EnumWhereFromValues))
                For Each myEnum In myEnumList
                    .Items.Add(myEnum)
                Next
            End With

            ' setup Values for colCatalog ----------------------------------------------------------------------------
            myCol = CType(.Columns("colCatalog"), DataGridViewComboBoxColumn)
            With myCol
                .FlatStyle = FlatStyle.Popup
                .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                .Items.Clear()
                ' Unlike WhereFrom, no extra empty item is added up front. The empty entry
                ' replaces the enum member No_Catalog_Selected and keeps that member's place in
                ' the list.
                Dim myEnumList() As String = System.Enum.GetNames(GetType(classWeldetroMainCatalog.EnumWeldetroCatalogNames))
                For Each myEnum As String In myEnumList
                    ' special handling for case "No_Catalog_Selected" to assure, that a empty item is in the list
                    If myEnum = "No_Catalog_Selected" Then
                        .Items.Add("")
                    Else
                        .Items.Add(myEnum)
                    End If
                Next
            End With

            ' -------------------------------------------------------------------------------------------------------
            ' Setup Context Menus
            ' -------------------------------------------------------------------------------------------------------

            ' Context menu for colStatus
            Dim myCM_Status As New ContextMenuStrip
            ' The same item Names ("ValueForAll", "ValueForAllMarked") are reused in each column's
            ' menu, so a Name identifies the kind of action but not the column.
            With dgvContextMenuStatus_ValueForAll
                .Text = gRM.GetString("sContextMenu_ForAll")
                .Name = "ValueForAll"
            End With
            With dgvContextMenuStatus_ValueForAllMarked
                .Text = gRM.GetString("sContextMenu_ForAllMarked")
                .Name = "ValueForAllMarked"
            End With
            With myCM_Status
                .Items.Add(dgvContextMenuStatus_ValueForAll)
                .Items.Add(dgvContextMenuStatus_ValueForAllMarked)
            End With
            ' A column-level ContextMenuStrip is the one shown for cells of that column. Each of
            ' the four columns gets its own menu object.
            .Columns("colStatus").ContextMenuStrip = myCM_Status

            ' Context menu for colMandatory
            Dim myCM_Mandatory As New ContextMenuStrip
            With dgvContextMenuMandatory_ValueForAll
                .Text = gRM.GetString("sContextMenu_ForAll")
                .Name = "ValueForAll"
            End With
            With dgvContextMenuMandatory_ValueForAllMarked
                .Text = gRM.GetString("sContextMenu_ForAllMarked")
                .Name = "ValueForAllMarked"
            End With
            With myCM_Mandatory
                .Items.Add(dgvContextMenuMandatory_ValueForAll)
                .Items.Add(dgvContextMenuMandatory_ValueForAllMarked)
            End With
            .Columns("colMandatory").ContextMenuStrip = myCM_Mandatory

            ' Context menu for colPredefinedValue
            Dim myCM_Predefined As New ContextMenuStrip
            With dgvContextMenuPredefined_ValueForAll
                .Text = gRM.GetString("sContextMenu_ForAll")
                .Name = "ValueForAll"
            End With
            With dgvContextMenuPredefined_ValueForAllMarked
                .Text = gRM.GetString("sContextMenu_ForAllMarked")
                .Name = "ValueForAllMarked"
            End With
            With myCM_Predefined
                .Items.Add(dgvContextMenuPredefined_ValueForAll)
                .Items.Add(dgvContextMenuPredefined_ValueForAllMarked)
            End With
            .Columns("colPredefinedValue").ContextMenuStrip = myCM_Predefined

            ' Context menu for colWhereFrom
            Dim myCM_WhereFrom As New ContextMenuStrip
            With dgvContextMenuWhereFrom_ValueForAll
                .Text = gRM.GetString("sContextMenu_ForAll")
                .Name = "ValueForAll"
            End With
            With dgvContextMenuWhereFrom_ValueForAllMarked
                .Text = gRM.GetString("sContextMenu_ForAllMarked")
                .Name = "ValueForAllMarked"
            End With
            ' Only the WhereFrom menu has a third entry, named "ValueForAllEmpty".
            With dgvContextMenuWhereFrom_ValueForAllEmpty
                .Text = gRM.GetString("sContextMenu_ForAllEmpty")
                .Name = "ValueForAllEmpty"
            End With
            With myCM_WhereFrom
                .Items.Add(dgvContextMenuWhereFrom_ValueForAll)
                .Items.Add(dgvContextMenuWhereFrom_ValueForAllMarked)
                .Items.Add(dgvContextMenuWhereFrom_ValueForAllEmpty)
            End With
            .Columns("colWhereFrom").ContextMenuStrip = myCM_WhereFrom

            ' add ToolTips for values of column colCatalog
            .Columns("colCatalog").CellTemplate.ToolTipText = _
                  "K4000: " + gRM.GetString("K4000") + _
            Chr(13) + Chr(10) + "K4010: " + gRM.GetString("K4010") + _
            Chr(13) + Chr(10) + "K4020: " + gRM.GetString("K4020") + _
            Chr(13) + Chr(10) + "K4030: " + gRM.GetString("K4030") + _
            Chr(13) + Chr(10) + "K4040: " + gRM.GetString("K4040") + _
            Chr(13) + Chr(10) + "K4050: " + gRM.GetString("K4050") + _
            Chr(13) + Chr(10) + "K4060: " + gRM.GetString("K4060") + _
            Chr(13) + Chr(10) + "K4070: " + gRM.GetString("K4070") + _
            Chr(13) + Chr(10) + "K4080: " + gRM.GetString("K4080") + _
            Chr(13) + Chr(10) + "K4090: " + gRM.GetString("K4090") + _
            Chr(13) + Chr(10) + "K4100: " + gRM.GetString("K4100") + _
            Chr(13) + Chr(10) + "K4120: " + gRM.GetString("K4120") + _
            Chr(13) + Chr(10) + "K4220: " + gRM.GetString("K4220") + _
            Chr(13) + Chr(10) + "K4250: " + gRM.GetString("K4250")

        End With

    End Sub

    ''' <summary>
    ''' The New menu entry borrows the toolbar button's image so that both show the same picture.
    ''' </summary>
    Private Sub InitializeIcons()
        Me.Icon = My.Resources.PCDMIS
        Me.menuNew.Image = Me.ToolButtonNew.Image
    End Sub
#End Region

    ''' <summary>
    ''' Verifies WhereFrom, rebuilds gMyKeyList from the grid, writes it as XML and remembers the
    ''' file name. It stops early with a message if WhereFrom errors exist.
    ''' </summary>
    ''' <summary>
    ''' Commits the cell being edited, marks the active rows without a WhereFrom and, if there is
    ''' one, says so. Returns True while an active row has no WhereFrom.
    ''' </summary>
    Private Function IsWhereFromMissing() As Boolean
        ' EndEdit commits the cell still being typed into, so the checks below read its new value
        ' rather than the old one.
        dgvKFieldList.EndEdit()
        ' The order matters: error texts are refreshed on every row before the WhereFrom error
        ' check runs.
        VerifyDataGrid()
        If (CheckForErrorInColWhereFrom()) Then
            MessageBox.Show(gRM.GetString("sOperatorMessage2"), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Every path out of this method must reset the cursor, which is why the early exit below
    ''' restores it before leaving.
    ''' </summary>
    Private Sub SaveDataGrid()
        Me.Cursor = Cursors.WaitCursor
        UpdateStatusMessage(gRM.GetString("sSavingKFieldSettings") + "...")

        ' Test fields if required fields are filled before saving ...
        If IsWhereFromMissing() Then
            ' The file is not written and myDirtyFlag stays as it was, so the grid still counts as
            ' unsaved.
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' construct XML document --------------------------------------------------
        If dgvKFieldList.Rows.Count > 2 Then
            Dim myKeyField As classKeyField
            ' gMyKeyList is rebuilt from scratch, one classKeyField per grid row in row order.
            ' Rows removed from the grid therefore disappear from the list.
            gMyKeyList.Clear()
            For Each myRow As DataGridViewRow In dgvKFieldList.Rows
                myKeyField = New classKeyField
                ' FormattedValue is read instead of Value, so each field is stored as the text the
                ' grid displays.
                myKeyField.Key = myRow.Cells("colKey").FormattedValue.ToString
                myKeyField.FieldType = myRow.Cells("colFieldType").FormattedValue.ToString
                myKeyField.MaxLength = myRow.Cells("colMaxLength").FormattedValue.ToString
                myKeyField.FieldName = myRow.Cells("colFieldName").FormattedValue.ToString
                myKeyField.CustomFieldName = myRow.Cells("colCustomFieldName").FormattedValue.ToString
                ' The four check box columns are turned into Boolean with CBool on their formatted
                ' value.
                myKeyField.Status = CBool(myRow.Cells("colStatus").FormattedValue)
                myKeyField.Mandatory = CBool(myRow.Cells("colMandatory").FormattedValue)
                myKeyField.PredefinedValue = CBool(myRow.Cells("colPredefinedValue").FormattedValue)
                myKeyField.Catalog = myRow.Cells("colCatalog").FormattedValue.ToString
                myKeyField.WhereFrom = myRow.Cells("colWhereFrom").FormattedValue.ToString
                myKeyField.Persistence = CBool(myRow.Cells("colPersistence").FormattedValue)

                gMyKeyList.Add(myKeyField)
            Next ' myRow
            ' The file goes into the Settings folder below the system-visible data path, for
            ' example "<data path>\Settings\" followed by myXMLFileName.
            gMyKeyList.XMLSerializeKeyFields(FileManager.GetSystemVisibleDataPath & "\Settings\" & myXMLFileName)
            ' Saving the settings keeps the last file name across program runs.
            My.Settings.strLastWeldetroConfigFileName = myXMLFileName
            My.Settings.Save()
        End If
        UpdateStatusMessage(gRM.GetString("sKFieldSettingsIsSaved"))
        Me.Cursor = Cursors.Default

        ' Cleared last, after the write, so the grid counts as saved only once all steps above are
        ' done.
        myDirtyFlag = False
    End Sub

    ''' <summary>
    ''' Load the CollectionKeyFields object into the DataGridView
    ''' </summary>
    ''' <param name="myKeyList">The CollectionKeyFields to load in</param>
    Private Sub FillDataGrid(ByVal myKeyList As CollectionKeyFields)
        ' Rows are appended without clearing the grid, so any caller that wants a fresh list must
        ' remove the old rows first.
        Try
            ' DoEvents lets pending window messages run before the loop, so the progress bar
            ' appears at once.
            Application.DoEvents()
            ProgressBar.Visible = True
            ' With an empty list the loop body never runs, so the percentage division by Maximum =
            ' 0 is never reached.
            ProgressBar.Maximum = myKeyList.Count
            ProgressBar.Value = 0
            Dim myIntPercentageProgress As Integer

            For Each myKeyField As classKeyField In myKeyList
                ProgressBar.Value = ProgressBar.Value + 1
                ' Worked example: after 1 of 3 fields, Value 1 / Maximum 3 * 100 = 33.3, and CInt
                ' gives 33. After 3 of 3 the result is 100.
                myIntPercentageProgress = CInt(ProgressBar.Value / ProgressBar.Maximum * 100)
                UpdateStatusMessage(gRM.GetString("sLoadingKFieldSettings") + " (" + myIntPercentageProgress.ToString + "%)...")
                ' Rows.Add returns the index of the new row, which is used at once to fetch that
                ' row for filling.
                Dim myRow As DataGridViewRow = dgvKFieldList.Rows(dgvKFieldList.Rows.Add)
                With myRow
                    .Cells("colKey").Value = myKeyField.Key
                    .Cells("colFieldType").Value = myKeyField.FieldType
                    .Cells("colMaxLength").Value = myKeyField.MaxLength
                    .Cells("colFieldName").Value = myKeyField.FieldName
                    .Cells("colCustomFieldName").Value = myKeyField.CustomFieldName
                    .Cells("colStatus").Value = myKeyField.Status
                    .Cells("colMandatory").Value = myKeyField.Mandatory
                    .Cells("colPredefinedValue").Value = myKeyField.PredefinedValue
                    ' Catalog and WhereFrom go into combo cells, so the values must match the
                    ' items InitializeDataGrid added, with "" used for no selection.
                    .Cells("colCatalog").Value = myKeyField.Catalog
                    .Cells("colWhereFrom").Value = myKeyField.WhereFrom
                    .Cells("colPersistence").Value = myKeyField.Persistence
                End With
            Next
            ' Progress is reset and hidden only on success. After an exception, rows added so far
            ' stay in the grid.
            ProgressBar.Value = 0
            ProgressBar.Visible = False
            UpdateStatusMessage("")
        Catch ex As Exception
            ' Failures are both logged and shown, and the method then carries on to the call
            ' below.
            gLogManager.Print("[Exception Error] Exception is thrown in FillDataGrid in frmKFieldSetup, Error Message:" + ex.Message)
            MessageBox.Show(ex.Message, "FillDataGrid", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Runs after the Try block, so it happens whether or not loading succeeded.
        SetSpecialSettings()

    End Sub

#Region "Check Entries"
    ''' <summary>
    ''' This Sub will be called before save the file. It checks all required fields within the DataGrid
    ''' </summary>
    Private Sub VerifyDataGrid()
        ' Holds the row's Status flag, which decides whether an empty WhereFrom counts as an
        ' error.
        Dim colStatus As Boolean

        ' Test if column "WhereFrom" contains empty fields and report if there is any
        For Each myRow As DataGridViewRow In dgvKFieldList.Rows
            ' The check reads the row's own Status and WhereFrom cells, so edits not yet copied
            ' into gMyKeyList count.
            colStatus = CBool(myRow.Cells("colStatus").FormattedValue)
            ' Each row has its own Try, so one failing row is reported and the loop goes on to the
            ' next.
            Try
                ' Both tests are evaluated because And does not short-circuit. Status True with
                ' WhereFrom "" sets the error, while Status False with WhereFrom "" clears it.
                If colStatus = True And CStr(myRow.Cells("colWhereFrom").FormattedValue) = "" Then
                    myRow.Cells("colWherefrom").ErrorText = gRM.GetString("sMandatoryField")
                Else
                    myRow.Cells("colWherefrom").ErrorText = ""
                End If
            Catch ex As Exception
                gLogManager.Print("[Exception Error] Exception is thrown in VerifyDataGrid in frmKFieldSetup, Error Message:" + ex.Message)
                MessageBox.Show(ex.Message, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try


        Next
    End Sub

    ''' <summary>
    ''' Mark Values in colMaxLength if not standard
    ''' </summary>
    Private Sub MarkCustomValuesForMaxLength()
        ' Compares each row's max length with the value in supportedKeyFieldList for the same key,
        ' and shows any difference in bold.
        Dim myCell As DataGridViewCell
        Dim myKeyField As classKeyField
        Dim mySearchResult As String

        Dim CellLinkFont As Font

        ' The empty Catch ends the whole loop at the first failure. If Search finds no key and
        ' returns Nothing, reading MaxLength throws, and later rows are not checked.
        Try

            For Each myRow As DataGridViewRow In dgvKFieldList.Rows
                myKeyField = supportedKeyFieldList.Search(myRow.Cells("colKey").FormattedValue.ToString)
                mySearchResult = myKeyField.MaxLength
                myCell = myRow.Cells("colMaxLength")
                ' The inherited font is the one the cell really displays, so the new font keeps
                ' its family and size and only becomes bold.
                CellLinkFont = myCell.InheritedStyle.Font
                ' Compared as text. For example, a cell showing "50" against a supported "40"
                ' turns bold, while matching cells are left untouched.
                If myCell.FormattedValue.ToString <> mySearchResult Then
                    ' special treatment to change font to bold in cell style
                    myCell.Style.Font = New Font(CellLinkFont, FontStyle.Bold)
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub
#End Region

End Class
