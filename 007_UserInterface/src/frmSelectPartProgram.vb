' Lets the user pick a measurement routine or an open study, loads its WeldetroData XML and shows
' it in two grids: features with a nonzero command counter, and the keys to be entered here. Load,
' the browse button and the study combo each pass the deserialized data to
' FillCharDataInDataGridView, which builds rows and then calls FillDefaultStudyDataInList, which
' writes stored values and hands over to a SetupKeys method chosen by study type. The flag
' WeldetroDataLoadComplete keeps the range check in dgvWeldetroData_CellValueChanged off until
' that chain ends. Handlers recalculate btnOK through isAllInputValid, and Option Compare Text
' makes string comparisons here ignore case.
Option Compare Text
Imports System.ComponentModel
Imports System.Windows.Forms
Imports PcdWeldetro_ObjectLibrary
Imports PcdWeldetro_ObjectLibrary.classWeldetroData
Imports PcdWeldetro_ObjectLibrary.classStudyKeySettings
Imports System.Drawing

Public Class frmSelectPartProgram

#Region "Public Properties"
    ''' <summary>
    ''' Read only in frmSelectPartProgram_Load, through the auto-property's implicit backing field
    ''' _activeMeasurementRoutineFileName (Visual Basic names it with a leading underscore and
    ''' ignores case). It must therefore be set before the form loads if the routine and its grids
    ''' are to be prefilled. Blank text or the localized no-routine text means nothing is preloaded.
    ''' </summary>
    Public Property ActiveMeasurementRoutineFileName() As String = String.Empty
    ''' <summary>
    ''' Kept in the backing field _activeStudyType, which the code reads everywhere and which the
    ''' study combo overwrites with the selected study's type. Values 0 and 1 are treated as
    ''' production mode throughout: no new study, study keys hidden, FBM path checked. Values 6 to
    ''' 16 add the five study key rows when they are missing. Its ToString also forms the settings
    ''' file name &lt;type&gt;.StudySettings.XML and the default study name.
    ''' </summary>
    Public Property ActiveStudyType() As PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes = 0

#End Region

#Region "Private Members of Type Public Sub"
    ''' <summary>
    ''' Resets the dialog to the select-a-study state before anything is loaded: both grids empty,
    ''' the combo shown, the browse button on. The study list is read through
    ''' SynchronizeOpenStudyXmlFileWithStudiesData, which also deletes stale study folders and
    ''' rewrites OpenStudies.xml, so opening this form changes files on disk. A routine preset
    ''' through ActiveMeasurementRoutineFileName is loaded last, and btnOK is computed once at the
    ''' end from whatever state results.
    ''' </summary>
    Private Sub frmSelectPartProgram_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitializeHelpProvider()
        Call InitializeUIFont()

        dgvFeatureList.Rows.Clear()
        dgvWeldetroData.Rows.Clear()

        lblActiveStudyName.Text = gRM.GetString("sSelectStudyName")
        txtNewStudyName.Visible = False
        cboStudyName.Visible = True
        chkAddNewStudy.Checked = False
        btnBrowsePartProgram.Enabled = True

        ' Production types 0 and 1 cannot start a new study, so the check box stays disabled;
        ' isAllInputValid and FillDefaultStudyDataInList use the same pair to choose production
        ' rules.
        If _activeStudyType = 0 Or _activeStudyType = 1 Then
            chkAddNewStudy.Enabled = False
        Else
            chkAddNewStudy.Enabled = True
        End If

        ' On a read error the helper shows a warning and returns Nothing, which is why the loop
        ' below is guarded. The field is then reused by the combo, the new-study check box and the
        ' duplicate-name check.
        _activeStudiesList = SynchronizeOpenStudyXmlFileWithStudiesData()

        ' DropDownList keeps the combo from being typed into, so cboStudyName.Text is either empty
        ' or one of the study names listed here, which is the text the name lookups in
        ' cboStudyName_SelectedIndexChanged search for.
        cboStudyName.DropDownStyle = ComboBoxStyle.DropDownList
        cboStudyName.Refresh()
        cboStudyName.Enabled = True

        'Füllt die StudyName ComboBox
        cboStudyName.Items.Clear()
        If _activeStudiesList IsNot Nothing Then
            For Each myItem In _activeStudiesList
                cboStudyName.Items.Add(myItem.StudyName)
            Next
        End If

        cboStudyName.SelectedText = ""

        ' Setting the text fires txtPartProgram_TextChanged, which marks a missing routine file.
        ' It must also come before the grid fill below, because FillCharDataInDataGridView returns
        ' at once while the text box is blank or holds the no-routine text.
        txtMeasurementRoutine.Text = _activeMeasurementRoutineFileName

        ' The localized no-routine text counts as empty, the same test FillCharDataInDataGridView,
        ' txtPartProgram_TextChanged and isAllInputValid apply to the text box.
        If ((_activeMeasurementRoutineFileName.Trim <> "") And (_activeMeasurementRoutineFileName.Trim <> gRM.GetString("sNoPartProgramSelected"))) Then
            dgvFeatureList.Rows.Clear()
            dgvWeldetroData.Rows.Clear()

            ' The routine path minus its last four characters, plus ".WeldetroData.xml". For example,
            ' "...\A1.prg" becomes "...\A1.WeldetroData.xml". This assumes a dot and a three-letter
            ' extension; a text shorter than four characters makes Substring throw.
            Dim myWeldetroDataFile As String = _activeMeasurementRoutineFileName.Substring(0, _activeMeasurementRoutineFileName.Length - 4) + ".WeldetroData.xml"
            ' The file is deserialized here and the object passed in; FillCharDataInDataGridView
            ' takes its rows from that object alone and does not open the file again.
            FillCharDataInDataGridView(classWeldetroData.XmlDeserializeWeldetroData(myWeldetroDataFile))

        End If

        'Enable or Disable cmdOK if not all input is valid
        btnOK.Enabled = isAllInputValid()
    End Sub

    ''' <summary>
    ''' Lets the user pick a .prg routine and loads the WeldetroData file beside it. On success, the
    ''' routine and its folder go into My.Settings and are saved at once, so the next dialog opens
    ''' in that folder. btnOK is not set here; it follows from txtPartProgram_TextChanged, which
    ''' fires when the routine text changes.
    ''' </summary>
    Private Sub btnBrowsePartProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsePartProgram.Click
SelectPartProgram:
        Try
            'Lade das Measurement Routine 
            'Das Measurement Routine muss vorhanden sein
            dgvWeldetroData.Rows.Clear()
            ' Turns off the range check in dgvWeldetroData_CellValueChanged while rows are rebuilt.
            ' Only the end of SetupKeysForStudyMode or SetupKeysForStandardProductionMode sets it
            ' back to True.
            WeldetroDataLoadComplete = False
            ' The dialog object is created anew on each pass through the label, so a reopened
            ' dialog starts with an empty file name and the last saved folder, which a rejected
            ' choice does not change.
            Dim myLoadPartProgram As New OpenFileDialog

            With myLoadPartProgram
                .Title = gRM.GetString("sSelectPcdmisMeasurementRoutine")
                .Multiselect = False
                .FileName = ""
                ' An empty stored folder, as on first use, falls back to the system data folder
                ' from FileManager.
                If My.Settings.strLastPartPrgPath = "" Then
                    .InitialDirectory = FileManager.GetSystemVisibleDataPath
                Else
                    .InitialDirectory = My.Settings.strLastPartPrgPath
                End If
                .CheckPathExists = True

                .DefaultExt = "*.prg"
                ' Two filter entries, each a description and pattern pair separated by pipes; the
                ' routine pattern comes first, so it is the one preselected.
                .Filter = gRM.GetString("sPCDMISpartprogramfiles") + " (*.prg)|*.prg|" + gRM.GetString("sAllFiles") + " (*.*)|*.*"

            End With

            If myLoadPartProgram.ShowDialog() = DialogResult.OK Then
                ' Same derivation as in Load: "X.prg" gives "X.WeldetroData.xml" in the same folder.
                Dim strWeldetroDataFileName As String = myLoadPartProgram.FileName.Substring(0, myLoadPartProgram.FileName.Length - 4) + ".WeldetroData.xml"

                ' Nothing is saved for a routine without a companion file, so My.Settings keeps
                ' the previous routine and folder in that case.
                If System.IO.File.Exists(strWeldetroDataFileName) Then
                    Try
                        ' Settings and the text box are updated before the grid fill, which needs
                        ' the routine text. If deserialization then throws, the message box below
                        ' appears while the text box and the saved settings already point to the
                        ' new routine, dgvWeldetroData stays cleared and dgvFeatureList keeps its
                        ' earlier rows.
                        My.Settings.strLastPartPrg = myLoadPartProgram.FileName
                        My.Settings.strLastPartPrgPath = FileManager.GetPath(myLoadPartProgram.FileName)
                        My.Settings.Save()
                        txtMeasurementRoutine.Text = myLoadPartProgram.FileName

                        FillCharDataInDataGridView(classWeldetroData.XmlDeserializeWeldetroData(strWeldetroDataFileName))
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Else
                    MessageBox.Show(gRM.GetString("sNoWeldetroDataFile"), "btnBrowsePartProgram_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Jumps back to reopen the file dialog. The loop ends only when the user
                    ' cancels or picks a routine that has a WeldetroData file. On cancel, the already
                    ' cleared grid stays empty.
                    GoTo SelectPartProgram

                End If

            End If
        Catch ex As Exception
            ' Catches failures outside the inner block, such as those from setting up or showing
            ' the dialog, and prefixes the message with the assembly name.
            MessageBox.Show(My.Application.Info.AssemblyName + vbCrLf + vbCrLf + ex.Message, "btnBrowsePartProgram_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Sets txtFBMPath and the global gstrFBMName together, then recalculates btnOK through
    ''' isAllInputValid.
    ''' </summary>
    Private Sub btnFBMSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFBMSelect.Click
        Dim dlgPartProgram As New OpenFileDialog
        Dim dlgResult As DialogResult

        With dlgPartProgram
            .Title = gRM.GetString("sSelectFBMFile")
            .Multiselect = False
            .FileName = ""
            .CheckPathExists = True

            .DefaultExt = "*.xml"
            .Filter = gRM.GetString("sFeatureBaseMeasurementXmlFile") + " (*.xml)|*.xml|" + gRM.GetString("sAllFiles") + " (*.*)|*.*"

        End With

        ' On cancel the text box and gstrFBMName keep their old values; btnOK is recalculated
        ' either way.
        dlgResult = dlgPartProgram.ShowDialog()
        If dlgResult = Windows.Forms.DialogResult.OK Then
            txtFBMPath.Text = dlgPartProgram.FileName
            gstrFBMName = dlgPartProgram.FileName
        End If
        btnOK.Enabled = isAllInputValid()

    End Sub

    ''' <summary>
    ''' Builds a name of the form Study_&lt;type&gt;_yyyyMMdd_HHmmss from the local clock, each part
    ''' after the year padded to two digits, so month 3 and minute 7 appear as 03 and 07. Hours run
    ''' 0 to 23. Two names made in the same second are equal; txtNewStudyName_TextChanged marks a
    ''' name that already exists in the study list.
    ''' </summary>
    Private Function CreateDefaultStudyName(ByVal activeStudyType As String) As String
        Dim myYear As String = DateTime.Now.Year.ToString()
        Dim myMonth As String = DateTime.Now.Month.ToString().PadLeft(2, "0")
        Dim myDay As String = DateTime.Now.Day.ToString().PadLeft(2, "0")
        Dim myHour As String = DateTime.Now.Hour.ToString().PadLeft(2, "0")
        Dim myMinute As String = DateTime.Now.Minute.ToString().PadLeft(2, "0")
        Dim mySeconds As String = DateTime.Now.Second.ToString().PadLeft(2, "0")

        Dim myStudyName As String = ("Study_" + activeStudyType + "_" + myYear + myMonth + myDay + "_" + myHour + myMinute + mySeconds)
        Return myStudyName

    End Function

    ''' <summary>
    ''' Synchronized list of open studies, Nothing until Load has run or after a failed read. The
    ''' combo items, the study lookups on selection and the duplicate check for new names all use
    ''' it.
    ''' </summary>
    Private _activeStudiesList As PcdWeldetro_ObjectLibrary.CollectionStudies = Nothing

    ''' <summary>
    ''' While True, the next change of the combo selection only resets it to False and loads
    ''' nothing.
    ''' </summary>
    Private _isNewStudyName As Boolean

    ''' <summary>
    ''' Gate read by dgvWeldetroData_CellValueChanged. It is False whenever rows are being rebuilt,
    ''' so the values written by FillDefaultStudyDataInList and SetupKeysForStudyMode are neither
    ''' range-checked nor replaced by settings defaults.
    ''' </summary>
    Private WeldetroDataLoadComplete As Boolean

    ''' <summary>
    ''' Loads the selected open study in place of a browsed routine. The study is found by its name
    ''' three times, once each for type, PartProgram and OriginalPartProgram. Its type replaces
    ''' _activeStudyType before the grids are built, so the key rows, the defaults and later range
    ''' checks all follow the study rather than the value the caller passed in. The browse button is
    ''' disabled once a name is selected, tying the routine to the study.
    ''' </summary>
    Private Sub cboStudyName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStudyName.SelectedIndexChanged

        ' Cleared before the lookup so the range check stays off during the rebuild and on every
        ' exit that does not reach a SetupKeys method.
        WeldetroDataLoadComplete = False
        If _isNewStudyName Then
            _isNewStudyName = False
        Else
            'Lade das Measurement Routine 
            'Das Measurement Routine muss vorhanden sein
            Try
                If cboStudyName.Text <> "" Then
                    btnBrowsePartProgram.Enabled = False
                End If
            Catch

            End Try


            _activeStudyType = _activeStudiesList.Item(_activeStudiesList.SearchItemIndex(cboStudyName.Text)).StudyType
            Dim myStudyProgram As String = _activeStudiesList.Item(_activeStudiesList.SearchItemIndex(cboStudyName.Text)).PartProgram
            Dim originalPartProgram = _activeStudiesList.Item(_activeStudiesList.SearchItemIndex(cboStudyName.Text)).OriginalPartProgram
            ' The companion file is named after the study, not the routine. It is the folder
            ' FileManager.GetPath gives for the study's PartProgram, plus "\<study
            ' name>.WeldetroData.xml".
            Dim myWeldetroDataFile As String = FileManager.GetPath(myStudyProgram) + "\" + cboStudyName.Text + ".WeldetroData.xml"


            If System.IO.File.Exists(myWeldetroDataFile) Then

                Try
                    ' Only the routine is stored; strLastPartPrgPath is left alone, so the browse
                    ' dialog keeps its last folder. A failed save is reported, but the load still
                    ' goes on.
                    My.Settings.strLastPartPrg = myStudyProgram
                    My.Settings.Save()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            Else
                MessageBox.Show(gRM.GetString("sNoWeldetroDataExist"), "PPButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Returns with both grids cleared, btnOK disabled and
                ' WeldetroDataLoadComplete still False.
                dgvFeatureList.Rows.Clear()
                dgvWeldetroData.Rows.Clear()
                btnOK.Enabled = False
                Exit Sub

            End If

            ' As above, the text box must hold a path before the grid is filled. It shows
            ' OriginalPartProgram, while the WeldetroData file comes from the study folder.
            txtMeasurementRoutine.Text = originalPartProgram

            FillCharDataInDataGridView(classWeldetroData.XmlDeserializeWeldetroData(myWeldetroDataFile))
            'Enable or Disable cmdOK if not all input is valid
            btnOK.Enabled = isAllInputValid()


        End If
    End Sub

    ''' <summary>
    ''' In production types 0 and 1, checking the box makes isAllInputValid require an existing FBM
    ''' file, so btnOK is recalculated on every toggle.
    ''' </summary>
    Private Sub chkUseFeatureBasedMeasurement_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUseFeatureBasedMeasurement.CheckedChanged
        grpFBMSetting.Enabled = chkUseFeatureBasedMeasurement.Checked
        btnOK.Enabled = isAllInputValid()
    End Sub

    ''' <summary>
    ''' The Handles clause ties this to CellEndEdit, so it runs when the user finishes editing a
    ''' cell. Only column 2, the value cell, is checked: an empty value in a row whose mandatory box
    ''' is set gets the localized error text, anything else clears it. Values written by code do not
    ''' end an edit, so the fill methods clear ErrorText themselves and CheckForErrorsInDataGrid
    ''' re-marks all rows.
    ''' </summary>
    Private Sub dgvWeldetroData_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvWeldetroData.CellEndEdit
        If e.ColumnIndex = 2 Then
            If CStr(dgvWeldetroData.Rows(e.RowIndex).Cells("colValue").FormattedValue) = "" And CBool(dgvWeldetroData.Rows(e.RowIndex).Cells("colMandatory").FormattedValue) = True Then
                dgvWeldetroData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = gRM.GetString("sMandatoryValue")
            Else
                dgvWeldetroData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column 4 holds the catalog cell; only the button rows for K4220 and K4240 open
    ''' frmCatalogValueSelection. A click on the header row gives RowIndex -1, which makes Rows
    ''' throw; the empty Catch swallows that and any error from the dialog.
    ''' </summary>
    Private Sub dgvWeldetroData_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvWeldetroData.CellClick
        Try
            If e.ColumnIndex = 4 Then
                ' gSelectedCatalog takes the cell's Value, the catalog key put there by
                ' FillCharDataInDataGridView, and stays set even when the key is neither of the
                ' two handled cases.
                gSelectedCatalog = CStr(dgvWeldetroData.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                Select Case gSelectedCatalog
                    Case "K4220", "K4240"
                        ' The globals are set before ShowDialog and are the only link passed to the
                        ' catalog form. This modal dialog stays open, so the grid keeps its state.
                        gCatalogFormWasOpendFromForm = "SelectPP"
                        gCatalogRow = e.RowIndex
                        frmCatalogValueSelection.ShowDialog()
                        ' A closed modal dialog is kept; each selection starts from a new one.
                        frmCatalogValueSelection.Dispose()
                End Select
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Range check for the five study keys K2205, K2213, K2220, K2221 and K2222, run on any cell
    ''' change in a row once loading is complete; it always tests cell 2, whatever column changed.
    ''' The limits come from &lt;gsGlobalSettingsPath&gt;\&lt;study type&gt;.StudySettings.XML, read
    ''' again on every change; without that file nothing is checked. An out-of-range value is
    ''' replaced by the key's Def, which raises this event again for the new value.
    ''' </summary>
    Private Sub dgvWeldetroData_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvWeldetroData.CellValueChanged

        Dim myStudyKeySetting As New classStudyKeySettings
        Dim myActiveRow As New DataGridViewRow

        If WeldetroDataLoadComplete = False Then
            Return
        End If

        myActiveRow = dgvWeldetroData.Rows(e.RowIndex)

        If System.IO.File.Exists(gsGlobalSettingsPath + "\" + _activeStudyType.ToString + ".StudySettings.XML") Then

            myStudyKeySetting = classStudyKeySettings.XmlDeserializeStudyKeySettings(gsGlobalSettingsPath + "\" + _activeStudyType.ToString + ".StudySettings.XML")

            ' Non-numeric text, an empty cell included, is left as typed. IsNumeric also accepts
            ' decimals, and CInt rounds half to even: with Max 10, an entry of 10.5 becomes 10 for
            ' the test and is kept as typed, while 11 is replaced.
            If Not IsNumeric(myActiveRow.Cells(2).FormattedValue.ToString) Then
                Return
            End If

            Select Case myActiveRow.Cells(0).FormattedValue.ToString
                Case "K2205"
                    Dim strValue As String = myActiveRow.Cells(2).FormattedValue.ToString
                    ' Example with Min 1, Max 10 and Def 5: entering 15 writes 5, the event fires
                    ' again, 5 passes and the value stays. Min and Max are converted with CInt
                    ' here, so they must hold numeric text or CInt throws.
                    If CInt(strValue) < CInt(myStudyKeySetting.K2205.Min) Or CInt(strValue) > CInt(myStudyKeySetting.K2205.Max) Then
                        dgvWeldetroData.Rows(e.RowIndex).Cells(2).Value = myStudyKeySetting.K2205.Def
                    End If
                Case "K2213"
                    Dim strValue As String = myActiveRow.Cells(2).FormattedValue.ToString
                    If CInt(strValue) < CInt(myStudyKeySetting.K2213.Min) Or CInt(strValue) > CInt(myStudyKeySetting.K2213.Max) Then
                        dgvWeldetroData.Rows(e.RowIndex).Cells(2).Value = myStudyKeySetting.K2213.Def
                    End If
                Case "K2220"
                    Dim strValue As String = myActiveRow.Cells(2).FormattedValue.ToString
                    If CInt(strValue) < CInt(myStudyKeySetting.K2220.Min) Or CInt(strValue) > CInt(myStudyKeySetting.K2220.Max) Then
                        dgvWeldetroData.Rows(e.RowIndex).Cells(2).Value = myStudyKeySetting.K2220.Def
                    End If
                Case "K2221"
                    Dim strValue As String = myActiveRow.Cells(2).FormattedValue.ToString
                    If CInt(strValue) < CInt(myStudyKeySetting.K2221.Min) Or CInt(strValue) > CInt(myStudyKeySetting.K2221.Max) Then
                        dgvWeldetroData.Rows(e.RowIndex).Cells(2).Value = myStudyKeySetting.K2221.Def
                    End If
                Case "K2222"
                    Dim strValue As String = myActiveRow.Cells(2).FormattedValue.ToString
                    If CInt(strValue) < CInt(myStudyKeySetting.K2222.Min) Or CInt(strValue) > CInt(myStudyKeySetting.K2222.Max) Then
                        dgvWeldetroData.Rows(e.RowIndex).Cells(2).Value = myStudyKeySetting.K2222.Def
                    End If
            End Select

        End If
    End Sub
#End Region


#Region "Private Members of Type Private Sub"
    ''' <summary>
    ''' Builds a five-cell row like the plain text case in FillCharDataInDataGridView: key, display
    ''' name, an empty editable value, the mandatory box and a grey read-only cell showing the
    ''' catalog key. It never creates a combo or a catalog button, so a key added this way is always
    ''' typed in as text. FillCharDataInDataGridView uses it for study keys missing from the grid.
    ''' </summary>
    Private Sub AddRowToWeldetroDataGrid(myKey As PcdWeldetro_ObjectLibrary.classKeyField)
        Dim myRow As New DataGridViewRow
        Dim myDgvTextCellKey As New DataGridViewTextBoxCell
        Dim myDgvTextCellName As New DataGridViewTextBoxCell
        Dim myDgvCheckBoxCell As New DataGridViewCheckBoxCell
        Dim myDgvTextCellCatalog As New DataGridViewTextBoxCell

        myDgvTextCellKey.Value = myKey.Key
        myRow.Cells.Add(myDgvTextCellKey)

        ' A non-empty CustomFieldName takes precedence over FieldName as the shown name.
        If myKey.CustomFieldName <> "" Then
            myDgvTextCellName.Value = myKey.CustomFieldName
        Else
            myDgvTextCellName.Value = myKey.FieldName
        End If
        myRow.Cells.Add(myDgvTextCellName)

        Dim myDgvTextCellValue As New DataGridViewTextBoxCell
        myDgvTextCellValue.Value = ""
        myRow.Cells.Add(myDgvTextCellValue)

        If myKey.Mandatory = True Then
            ' The mandatory flag is stored as 1 or 0 and later read back through CBool on the
            ' FormattedValue by both error checks.
            myDgvCheckBoxCell.Value = 1
        Else
            myDgvCheckBoxCell.Value = 0
        End If

        myRow.Cells.Add(myDgvCheckBoxCell)

        myDgvTextCellKey.Value = myKey.Key
        myRow.Cells.Add(myDgvTextCellCatalog)

        myDgvTextCellCatalog.ReadOnly = True
        myDgvTextCellCatalog.Style.BackColor = Color.LightGray

        If myKey.Catalog <> "" Then
            myDgvTextCellCatalog.Value = myKey.Catalog
        End If

        dgvWeldetroData.Rows.Add(myRow)

    End Sub

    ''' <summary>
    ''' Writes stored values into the value cell of each key row it knows: K1xxx keys come from
    ''' PartData, all others from the first characteristic only, so with several characteristics
    ''' only item 0 supplies defaults. Rows with other keys keep their empty value. A non-empty
    ''' result clears the row's ErrorText. All writes happen while WeldetroDataLoadComplete is
    ''' False, so no range check runs; the final call to a SetupKeys method turns it back on.
    ''' </summary>
    Private Sub FillDefaultStudyDataInList(ByVal myWeldetroData As classWeldetroData)

        Dim myCharData As classCharacteristicData
        Dim myCharDataCollection As CollectionCharacteristicsData = myWeldetroData.CharacteristicsData
        Dim myPartData As PcdWeldetro_ObjectLibrary.classPartData = myWeldetroData.PartData
        Dim strKey As String
        myCharData = myCharDataCollection.Item(0)

        For Each DgvRow As DataGridViewRow In dgvWeldetroData.Rows
            ' The key text in cell 0 selects the source; Option Compare Text makes the match
            ' ignore case.
            strKey = DgvRow.Cells(0).FormattedValue
            Select Case strKey
                Case "K0004"
                    DgvRow.Cells(2).Value = myCharData.K0004
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0005"
                    DgvRow.Cells(2).Value = myCharData.K0005
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0006"
                    DgvRow.Cells(2).Value = myCharData.K0006
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0007"
                    DgvRow.Cells(2).Value = myCharData.K0007
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0008"
                    DgvRow.Cells(2).Value = myCharData.K0008
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0009"
                    DgvRow.Cells(2).Value = myCharData.K0009
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0010"
                    DgvRow.Cells(2).Value = myCharData.K0010
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0011"
                    DgvRow.Cells(2).Value = myCharData.K0011
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                ' Example: with sMachineNumber set to M7 the cell shows M7 even when the file has
                ' its own K0012; with an empty setting the file value is used.
                Case "K0012" ' Machine Number reads from program settings
                    If My.Settings.sMachineNumber = "" Then
                        DgvRow.Cells(2).Value = myCharData.K0012
                    Else
                        DgvRow.Cells(2).Value = My.Settings.sMachineNumber
                    End If
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0013"
                    DgvRow.Cells(2).Value = myCharData.K0013
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0014"
                    DgvRow.Cells(2).Value = myCharData.K0014
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0015"
                    DgvRow.Cells(2).Value = myCharData.K0015
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0016"
                    DgvRow.Cells(2).Value = myCharData.K0016
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0017"
                    DgvRow.Cells(2).Value = myCharData.K0017
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0020"
                    DgvRow.Cells(2).Value = myCharData.K0020
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0021"
                    DgvRow.Cells(2).Value = myCharData.K0021
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0053"
                    DgvRow.Cells(2).Value = myCharData.K0053
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0054"
                    DgvRow.Cells(2).Value = myCharData.K0054
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0055"
                    DgvRow.Cells(2).Value = myCharData.K0055
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0056"
                    DgvRow.Cells(2).Value = myCharData.K0056
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0057"
                    DgvRow.Cells(2).Value = myCharData.K0057
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0058"
                    DgvRow.Cells(2).Value = myCharData.K0058
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0059"
                    DgvRow.Cells(2).Value = myCharData.K0059
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0060"
                    DgvRow.Cells(2).Value = myCharData.K0060
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0061"
                    DgvRow.Cells(2).Value = myCharData.K0061
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0062"
                    DgvRow.Cells(2).Value = myCharData.K0062
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K0063"
                    DgvRow.Cells(2).Value = myCharData.K0063
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1001"
                    DgvRow.Cells(2).Value = myPartData.K1001
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1002"
                    DgvRow.Cells(2).Value = myPartData.K1002
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1003"
                    DgvRow.Cells(2).Value = myPartData.K1003
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1004"
                    DgvRow.Cells(2).Value = myPartData.K1004
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1005"
                    DgvRow.Cells(2).Value = myPartData.K1005
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1007"
                    DgvRow.Cells(2).Value = myPartData.K1007
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1022"
                    DgvRow.Cells(2).Value = myPartData.K1022
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1041"
                    DgvRow.Cells(2).Value = myPartData.K1041
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1042"
                    DgvRow.Cells(2).Value = myPartData.K1042
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1053"
                    DgvRow.Cells(2).Value = myPartData.K1053
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1081"
                    DgvRow.Cells(2).Value = myPartData.K1081
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1082"
                    DgvRow.Cells(2).Value = myPartData.K1082
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1085"
                    DgvRow.Cells(2).Value = myPartData.K1085
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1086"
                    DgvRow.Cells(2).Value = myPartData.K1086
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1087"
                    DgvRow.Cells(2).Value = myPartData.K1087
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1100"
                    DgvRow.Cells(2).Value = myPartData.K1100
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1101"
                    DgvRow.Cells(2).Value = myPartData.K1101
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1103"
                    DgvRow.Cells(2).Value = myPartData.K1103
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1201"
                    DgvRow.Cells(2).Value = myPartData.K1201
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1202"
                    DgvRow.Cells(2).Value = myPartData.K1202
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1203"
                    DgvRow.Cells(2).Value = myPartData.K1203
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1206"
                    DgvRow.Cells(2).Value = myPartData.K1206
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1209"
                    DgvRow.Cells(2).Value = myPartData.K1209
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1231"
                    DgvRow.Cells(2).Value = myPartData.K1231
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1232"
                    DgvRow.Cells(2).Value = myPartData.K1232
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1303"
                    DgvRow.Cells(2).Value = myPartData.K1303
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1343"
                    DgvRow.Cells(2).Value = myPartData.K1343
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1344"
                    DgvRow.Cells(2).Value = myPartData.K1344
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1802"
                    DgvRow.Cells(2).Value = myPartData.K1802
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K1900"
                    DgvRow.Cells(2).Value = myPartData.K1900
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2001"
                    DgvRow.Cells(2).Value = myCharData.K2001
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2002"
                    DgvRow.Cells(2).Value = myCharData.K2002
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2003"
                    DgvRow.Cells(2).Value = myCharData.K2003
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2004"
                    DgvRow.Cells(2).Value = myCharData.K2004
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2005"
                    DgvRow.Cells(2).Value = myCharData.K2005
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2006"
                    DgvRow.Cells(2).Value = myCharData.K2006
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2007"
                    DgvRow.Cells(2).Value = myCharData.K2007
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2008"
                    DgvRow.Cells(2).Value = myCharData.K2008
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2009"
                    DgvRow.Cells(2).Value = myCharData.K2009
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2015"
                    DgvRow.Cells(2).Value = myCharData.K2015
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2022"
                    DgvRow.Cells(2).Value = myCharData.K2022
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2030"
                    DgvRow.Cells(2).Value = myCharData.K2030
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2031"
                    DgvRow.Cells(2).Value = myCharData.K2031
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2043"
                    DgvRow.Cells(2).Value = myCharData.K2043
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2060"
                    DgvRow.Cells(2).Value = myCharData.K2060
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2061"
                    DgvRow.Cells(2).Value = myCharData.K2061
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2093"
                    DgvRow.Cells(2).Value = myCharData.K2093
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2100"
                    DgvRow.Cells(2).Value = myCharData.K2100
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2101"
                    DgvRow.Cells(2).Value = myCharData.K2101
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2110"
                    DgvRow.Cells(2).Value = myCharData.K2110
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2111"
                    DgvRow.Cells(2).Value = myCharData.K2111
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2112"
                    DgvRow.Cells(2).Value = myCharData.K2112
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2113"
                    DgvRow.Cells(2).Value = myCharData.K2113
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                ' K2114 clears the error mark even when the value is empty, unlike its
                ' neighbouring keys; K2900 further down does the same.
                Case "K2114"
                    DgvRow.Cells(2).Value = myCharData.K2114
                    DgvRow.Cells(2).ErrorText = ""
                Case "K2115"
                    DgvRow.Cells(2).Value = myCharData.K2115
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2120"
                    DgvRow.Cells(2).Value = myCharData.K2120
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2121"
                    DgvRow.Cells(2).Value = myCharData.K2121
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2130"
                    DgvRow.Cells(2).Value = myCharData.K2130
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2131"
                    DgvRow.Cells(2).Value = myCharData.K2131
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2142"
                    DgvRow.Cells(2).Value = myCharData.K2142
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2202"
                    DgvRow.Cells(2).Value = myCharData.K2202
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2205"
                    DgvRow.Cells(2).Value = myCharData.K2205
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2211"
                    DgvRow.Cells(2).Value = myCharData.K2211
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2212"
                    DgvRow.Cells(2).Value = myCharData.K2212
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2213"
                    DgvRow.Cells(2).Value = myCharData.K2213
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2220"
                    DgvRow.Cells(2).Value = myCharData.K2220
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2221"
                    DgvRow.Cells(2).Value = myCharData.K2221
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2222"
                    DgvRow.Cells(2).Value = myCharData.K2222
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2281"
                    DgvRow.Cells(2).Value = myCharData.K2281
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2301"
                    DgvRow.Cells(2).Value = myCharData.K2301
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2302"
                    DgvRow.Cells(2).Value = myCharData.K2302
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2303"
                    DgvRow.Cells(2).Value = myCharData.K2303
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2311"
                    DgvRow.Cells(2).Value = myCharData.K2311
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2312"
                    DgvRow.Cells(2).Value = myCharData.K2312
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2320"
                    DgvRow.Cells(2).Value = myCharData.K2320
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2401"
                    DgvRow.Cells(2).Value = myCharData.K2401
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2402"
                    DgvRow.Cells(2).Value = myCharData.K2402
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2404"
                    DgvRow.Cells(2).Value = myCharData.K2404
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2406"
                    DgvRow.Cells(2).Value = myCharData.K2406
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2407"
                    DgvRow.Cells(2).Value = myCharData.K2407
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2408"
                    DgvRow.Cells(2).Value = myCharData.K2408
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2409"
                    DgvRow.Cells(2).Value = myCharData.K2409
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2410"
                    DgvRow.Cells(2).Value = myCharData.K2410
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2411"
                    DgvRow.Cells(2).Value = myCharData.K2411
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2415"
                    DgvRow.Cells(2).Value = myCharData.K2415
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2630"
                    DgvRow.Cells(2).Value = myCharData.K2630
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K2900"
                    DgvRow.Cells(2).Value = myCharData.K2900
                    DgvRow.Cells(2).ErrorText = ""
                Case "K5001"
                    DgvRow.Cells(2).Value = myCharData.K5001
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K5002"
                    DgvRow.Cells(2).Value = myCharData.K5002
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K5101"
                    DgvRow.Cells(2).Value = myCharData.K5101
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K5102"
                    DgvRow.Cells(2).Value = myCharData.K5102
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K5103"
                    DgvRow.Cells(2).Value = myCharData.K5103
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K5111"
                    DgvRow.Cells(2).Value = myCharData.K5111
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K5112"
                    DgvRow.Cells(2).Value = myCharData.K5112
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K5113"
                    DgvRow.Cells(2).Value = myCharData.K5113
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8010"
                    DgvRow.Cells(2).Value = myCharData.K8010
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8011"
                    DgvRow.Cells(2).Value = myCharData.K8011
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8012"
                    DgvRow.Cells(2).Value = myCharData.K8012
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8013"
                    DgvRow.Cells(2).Value = myCharData.K8013
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8014"
                    DgvRow.Cells(2).Value = myCharData.K8014
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8015"
                    DgvRow.Cells(2).Value = myCharData.K8015
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8110"
                    DgvRow.Cells(2).Value = myCharData.K8110
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8111"
                    DgvRow.Cells(2).Value = myCharData.K8111
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8112"
                    DgvRow.Cells(2).Value = myCharData.K8112
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8113"
                    DgvRow.Cells(2).Value = myCharData.K8113
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8114"
                    DgvRow.Cells(2).Value = myCharData.K8114
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8115"
                    DgvRow.Cells(2).Value = myCharData.K8115
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8500"
                    DgvRow.Cells(2).Value = myCharData.K8500
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8501"
                    DgvRow.Cells(2).Value = myCharData.K8501
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8502"
                    DgvRow.Cells(2).Value = myCharData.K8502
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8503"
                    DgvRow.Cells(2).Value = myCharData.K8503
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8504"
                    DgvRow.Cells(2).Value = myCharData.K8504
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8505"
                    DgvRow.Cells(2).Value = myCharData.K8505
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8520"
                    DgvRow.Cells(2).Value = myCharData.K8520
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8521"
                    DgvRow.Cells(2).Value = myCharData.K8521
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8522"
                    DgvRow.Cells(2).Value = myCharData.K8522
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8523"
                    DgvRow.Cells(2).Value = myCharData.K8523
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8600"
                    DgvRow.Cells(2).Value = myCharData.K8600
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8610"
                    DgvRow.Cells(2).Value = myCharData.K8610
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8611"
                    DgvRow.Cells(2).Value = myCharData.K8611
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8612"
                    DgvRow.Cells(2).Value = myCharData.K8612
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If
                Case "K8613"
                    DgvRow.Cells(2).Value = myCharData.K8613
                    If CStr(DgvRow.Cells(2).FormattedValue) <> "" Then
                        DgvRow.Cells(2).ErrorText = ""
                    End If

            End Select
        Next

        ' Production types 0 and 1 hide the study keys; every other type, including values outside
        ' 6 to 16, goes through SetupKeysForStudyMode.
        If _activeStudyType = 0 Or _activeStudyType = 1 Then
            SetupKeysForStandardProductionMode()
        Else
            'Setzt das Feature Auswahl Formular so ein, wie es für den eingestellten Studien-TypeType benötigt wird.
            SetupKeysForStudyMode(myWeldetroData, _activeStudyType)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds both grids from an already deserialized WeldetroData object and is the shared step
    ''' of every load path. It does nothing while the routine text box is blank or holds the
    ''' no-routine text, so callers set that text first. The feature grid gets one row per
    ''' characteristic with a nonzero CmdCounter; the key grid gets one row per key meant for this
    ''' form. Study types 6 to 16 then get any missing study key rows, and
    ''' FillDefaultStudyDataInList finishes the chain.
    ''' </summary>
    Public Sub FillCharDataInDataGridView(ByVal myWeldeTroData As PcdWeldetro_ObjectLibrary.classWeldetroData)

        If txtMeasurementRoutine.Text.Trim = "" Or txtMeasurementRoutine.Text = gRM.GetString("sNoPartProgramSelected") Then
            Exit Sub
        End If

        Dim sPartProgramFileName As String = txtMeasurementRoutine.Text.Trim
        Dim strWeldetroDataFile As String = sPartProgramFileName.Substring(0, sPartProgramFileName.Length - 4) + ".WeldetroData.xml"

        ' Both grids are cleared only after the text check, so an early exit leaves earlier rows
        ' in place.
        dgvFeatureList.Rows.Clear()
        dgvWeldetroData.Rows.Clear()

        For Each item In myWeldeTroData.CharacteristicsData

            ' A zero CmdCounter gets no feature row; FillDefaultStudyDataInList still reads item 0
            ' whatever its counter.
            If item.CmdCounter <> 0 Then
                Dim myRow As New System.Windows.Forms.DataGridViewRow
                Dim myDgvTextCellCmdCounter As New System.Windows.Forms.DataGridViewTextBoxCell
                Dim myDgvTextCellFeatureID As New System.Windows.Forms.DataGridViewTextBoxCell
                Dim myDgvTextCellDimID As New System.Windows.Forms.DataGridViewTextBoxCell
                Dim myDgvTextCellFeat1 As New System.Windows.Forms.DataGridViewTextBoxCell
                Dim myDgvTextCellFeat2 As New System.Windows.Forms.DataGridViewTextBoxCell
                Dim myDgvTextCellFeat3 As New System.Windows.Forms.DataGridViewTextBoxCell
                Dim myCheckBoxCell As New System.Windows.Forms.DataGridViewCheckBoxCell

                ' Seven cells in column order: counter, K2001, PcdFeatureID, Feat1, Feat2, Feat3
                ' and a check box. Only the back colour is set on them, not ReadOnly.
                myDgvTextCellCmdCounter.Value = item.CmdCounter
                myDgvTextCellCmdCounter.Style.BackColor = Color.LightGray
                myRow.Cells.Add(myDgvTextCellCmdCounter)

                myDgvTextCellFeatureID.Value = item.K2001
                myDgvTextCellFeatureID.Style.BackColor = Color.LightGray
                myRow.Cells.Add(myDgvTextCellFeatureID)

                myDgvTextCellDimID.Value = item.PcdFeatureID
                myDgvTextCellDimID.Style.BackColor = Color.LightGray
                myRow.Cells.Add(myDgvTextCellDimID)

                myDgvTextCellFeat1.Value = item.Feat1
                myDgvTextCellFeat1.Style.BackColor = Color.LightGray
                myRow.Cells.Add(myDgvTextCellFeat1)

                myDgvTextCellFeat2.Value = item.Feat2
                myDgvTextCellFeat2.Style.BackColor = Color.LightGray
                myRow.Cells.Add(myDgvTextCellFeat2)

                myDgvTextCellFeat3.Value = item.Feat3
                myDgvTextCellFeat3.Style.BackColor = Color.LightGray
                myRow.Cells.Add(myDgvTextCellFeat3)

                ' Every feature row starts selected.
                myCheckBoxCell.Value = True
                myCheckBoxCell.Style.BackColor = Color.LightGray
                myRow.Cells.Add(myCheckBoxCell)

                dgvFeatureList.Rows.Add(myRow)

            End If
        Next

        ' Only keys whose WhereFrom text equals the UI_2 member name and whose Status is True
        ' get a row. The comparison ignores case under Option Compare Text.
        For Each myKey In myWeldeTroData.KeyFieldSettings

            ' Fill Key Values in dgvWeldetroData coming from the KeyFieldSettings list
            If myKey.WhereFrom = PcdWeldetro_ObjectLibrary.classKeyField.EnumWhereFromValues.UI_2.ToString _
            And myKey.Status = True Then

                ' Each key row has five cells in the order the other handlers index: key (0), name
                ' (1), value (2), mandatory box (3) and catalog cell (4). The value cell's type
                ' depends on the key: a combo for predefined values, a read-only text cell for the
                ' K4220 and K4240 catalogs, a combo for other catalogs, otherwise plain text.
                Dim myRow As New DataGridViewRow
                Dim myDgvTextCellKey As New DataGridViewTextBoxCell
                Dim myDgvTextCellName As New DataGridViewTextBoxCell
                Dim myDgvComboCellValue As DataGridViewComboBoxCell
                Dim myDgvTextCellEdit As DataGridViewTextBoxCell
                Dim myDgvCheckBoxCell As New DataGridViewCheckBoxCell
                Dim myDgvCatalogCell As DataGridViewButtonCell
                Dim myEmptyCell As DataGridViewTextBoxCell

                myDgvTextCellKey.Value = myKey.Key
                myRow.Cells.Add(myDgvTextCellKey)

                If myKey.CustomFieldName <> "" Then
                    myDgvTextCellName.Value = myKey.CustomFieldName
                Else
                    myDgvTextCellName.Value = myKey.FieldName
                End If
                myRow.Cells.Add(myDgvTextCellName)


                ' For the value cell, PredefinedValue takes precedence over Catalog; cell 4 is
                ' chosen from Catalog alone further down.
                If myKey.PredefinedValue Then
                    myDgvComboCellValue = New DataGridViewComboBoxCell
                    ' The combo starts on the empty item; FillDefaultStudyDataInList later writes
                    ' the stored value into it.
                    myDgvComboCellValue.Value = ""
                    ' The predefined values come from
                    ' <gsPredefinedValuePath>\<Key>.<gsLanguage>.xml, the file the configurator writes.
                    Dim myDefinedFieldContent As PcdWeldetro_ObjectLibrary.CollectionDefinedFieldContents = PcdWeldetro_ObjectLibrary.CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(gsPredefinedValuePath + "\" + myKey.Key() + "." + gsLanguage + ".xml")

                    'Längste Definierte Feldlänge ermitteln
                    Dim prevLength As Integer = 0
                    For Each myPredefinedValue In myDefinedFieldContent
                        If myPredefinedValue.Value.Length > prevLength Then
                            prevLength = myPredefinedValue.Value.Length
                        End If
                    Next

                    'Füllt die ComboBox mit Inhalt
                    For Each myPredefinedValue In myDefinedFieldContent
                        ' Each item reads value, pipe, description, so a value A1 with description
                        ' Front shows as A1 | Front. The empty item added last matches the cell's
                        ' initial empty Value and lets the user clear a choice.
                        Dim myItem As String = myPredefinedValue.Value + " | " + myPredefinedValue.Description()
                        myDgvComboCellValue.Items.Add(myItem)
                    Next
                    Dim AddEmptyItem As String = ""
                    myDgvComboCellValue.Items.Add(AddEmptyItem)
                    myRow.Cells.Add(myDgvComboCellValue)
                Else
                    If myKey.Catalog <> "" Then
                        Select Case myKey.Catalog
                            ' These catalogs get an empty, grey read-only value cell; the choice
                            ' is made through the button in cell 4 and frmCatalogValueSelection,
                            ' which receives this row's index through gCatalogRow.
                            Case "K4220", "K4240"
                                myEmptyCell = New DataGridViewTextBoxCell
                                myEmptyCell.Value = ""
                                myRow.Cells.Add(myEmptyCell)

                                myEmptyCell.Style.BackColor = Color.LightGray
                                myEmptyCell.ReadOnly = True

                            Case Else
                                'Die Catalog Einträge müssen aus den Definitionen des Catalogs gelesen werden
                                Dim myCatalogDefinitionList As New PcdWeldetro_ObjectLibrary.CollectionWeldetroCatalogValues
                                Dim myDgvComboCellCatalogValue As New DataGridViewComboBoxCell

                                myDgvComboCellCatalogValue.Value = ""
                                ' If <gsCatalogPath>\<Catalog>.WeldetroCatalog.xml cannot be read,
                                ' the error is ignored and the empty list created above remains,
                                ' so the combo holds just the empty item.
                                Try
                                    myCatalogDefinitionList = PcdWeldetro_ObjectLibrary.classWeldetroMainCatalog.XmlDeserializeclassWeldetroMainCatalog(gsCatalogPath + "\" + myKey.Catalog + ".WeldetroCatalog.xml").CatalogValues
                                Catch ex As Exception
                                End Try

                                Dim prevLength As Integer = 0
                                Dim myItem As String = ""

                                For Each item As PcdWeldetro_ObjectLibrary.classWeldetroCatalogValue In myCatalogDefinitionList
                                    ' Items show the number and up to three bracketed fields. With
                                    ' Number 3 and Kxxx2 P: both others empty give (3) [P]; Kxxx3
                                    ' Q gives (3) [P] [Q]; a non-empty Kxxx4 R always lists all
                                    ' three, so an empty Kxxx3 shows as (3) [P] [] [R].
                                    If item.Kxxx4 = "" And item.Kxxx3 = "" Then
                                        myItem = "(" + CStr(item.Number) + ") [" + item.Kxxx2 + "]"
                                    ElseIf item.Kxxx4 = "" And item.Kxxx3 <> "" Then
                                        myItem = "(" + CStr(item.Number) + ") [" + item.Kxxx2 + "] [" + item.Kxxx3 + "]"
                                    Else
                                        myItem = "(" + CStr(item.Number) + ") [" + item.Kxxx2 + "] [" + item.Kxxx3 + "] [" + item.Kxxx4 + "]"
                                    End If

                                    myDgvComboCellCatalogValue.Items.Add(myItem)
                                Next


                                Dim AddEmptyItem As String = ""
                                myDgvComboCellCatalogValue.Items.Add(AddEmptyItem)
                                myRow.Cells.Add(myDgvComboCellCatalogValue)

                        End Select


                    Else
                        myDgvTextCellEdit = New DataGridViewTextBoxCell
                        ' Keys with neither predefined values nor a catalog get a plain editable
                        ' text cell.
                        myDgvTextCellEdit.Value = ""
                        myRow.Cells.Add(myDgvTextCellEdit)
                    End If
                End If


                ' Stored as 1 or 0, as in AddRowToWeldetroDataGrid; CheckForErrorsInDataGrid and
                ' the CellEndEdit handler read it back as a Boolean.
                If myKey.Mandatory = True Then
                    myDgvCheckBoxCell.Value = 1
                Else
                    myDgvCheckBoxCell.Value = 0
                End If

                myRow.Cells.Add(myDgvCheckBoxCell)

                ' The same two catalogs get a button; every other key gets a grey read-only text
                ' cell showing its catalog key, or nothing when it has none.
                If myKey.Catalog = "K4240" Or myKey.Catalog = "K4220" Then
                    ' The button cell's Value is the catalog key, which dgvWeldetroData_CellClick
                    ' reads back into gSelectedCatalog. The caption comes from the column text
                    ' because UseColumnTextForButtonValue is set.
                    myDgvCatalogCell = New DataGridViewButtonCell
                    myDgvCatalogCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    myDgvCatalogCell.Value = CStr(myKey.Catalog)
                    myRow.Cells.Add(myDgvCatalogCell)
                Else
                    Dim myDGVTextCellCatalog As New DataGridViewTextBoxCell
                    myDgvTextCellKey.Value = myKey.Key
                    myRow.Cells.Add(myDGVTextCellCatalog)

                    myDGVTextCellCatalog.ReadOnly = True
                    myDGVTextCellCatalog.Style.BackColor = Color.LightGray

                    If myKey.Catalog <> "" Then
                        myDGVTextCellCatalog.Value = myKey.Catalog
                    End If
                End If

                dgvWeldetroData.Rows.Add(myRow)
            End If
        Next

        ' For study types 6 to 16, the five study keys K2205, K2213, K2220, K2221 and K2222 must
        ' each have a row so SetupKeysForStudyMode can show, hide or fill them. Keys outside the
        ' UI_2 selection, or with Status False, are added here from the full KeyFieldSettings
        ' list.
        If _activeStudyType = 6 Or _activeStudyType = 7 Or _activeStudyType = 8 Or _activeStudyType = 9 Or _activeStudyType = 10 Or _activeStudyType = 11 _
            Or _activeStudyType = 12 Or _activeStudyType = 13 Or _activeStudyType = 14 Or _activeStudyType = 15 _
            Or _activeStudyType = 16 Then

            Dim myKey2205 As Boolean = False
            Dim myKey2213 As Boolean = False
            Dim myKey2220 As Boolean = False
            Dim myKey2221 As Boolean = False
            Dim myKey2222 As Boolean = False
            Dim myKeyFieldSettings As CollectionKeyFields

            ' Scans the rows just built for the five keys by the text in cell 0.
            For Each item As DataGridViewRow In dgvWeldetroData.Rows
                Select Case item.Cells(0).FormattedValue.ToString
                    Case "K2205"
                        myKey2205 = True
                    Case "K2213"
                        myKey2213 = True
                    Case "K2220"
                        myKey2220 = True
                    Case "K2221"
                        myKey2221 = True
                    Case "K2222"
                        myKey2222 = True
                End Select
            Next

            If myKey2205 = False Then
                'Bestimmt die Feature Auswahl Keys und Catalog Keys wenn ein Studien Type aktiv ist
                Dim myKey2205KeyField As PcdWeldetro_ObjectLibrary.classKeyField
                myKeyFieldSettings = myWeldeTroData.KeyFieldSettings
                ' Search runs over all key settings, whatever their WhereFrom or Status, and the
                ' key it returns is added with a plain text value cell through
                ' AddRowToWeldetroDataGrid.
                myKey2205KeyField = myKeyFieldSettings.Search("K2205")
                AddRowToWeldetroDataGrid(myKey2205KeyField)
            End If

            If myKey2213 = False Then
                'Bestimmt die Feature Auswahl Keys und Catalog Keys wenn ein Studien Type aktiv ist
                Dim myKey2213KeyField As PcdWeldetro_ObjectLibrary.classKeyField
                myKeyFieldSettings = myWeldeTroData.KeyFieldSettings
                myKey2213KeyField = myKeyFieldSettings.Search("K2213")
                AddRowToWeldetroDataGrid(myKey2213KeyField)
            End If

            If myKey2220 = False Then
                'Bestimmt die Feature Auswahl Keys und Catalog Keys wenn ein Studien Type aktiv ist
                Dim myKey2220KeyField As PcdWeldetro_ObjectLibrary.classKeyField
                myKeyFieldSettings = myWeldeTroData.KeyFieldSettings
                myKey2220KeyField = myKeyFieldSettings.Search("K2220")
                AddRowToWeldetroDataGrid(myKey2220KeyField)
            End If

            If myKey2221 = False Then
                'Bestimmt die Feature Auswahl Keys und Catalog Keys wenn ein Studien Type aktiv ist
                Dim myKey2221KeyField As PcdWeldetro_ObjectLibrary.classKeyField
                myKeyFieldSettings = myWeldeTroData.KeyFieldSettings
                myKey2221KeyField = myKeyFieldSettings.Search("K2221")
                AddRowToWeldetroDataGrid(myKey2221KeyField)
            End If

            If myKey2222 = False Then
                'Bestimmt die Feature Auswahl Keys und Catalog Keys wenn ein Studien Type aktiv ist
                Dim myKey2222KeyField As PcdWeldetro_ObjectLibrary.classKeyField
                myKeyFieldSettings = myWeldeTroData.KeyFieldSettings
                myKey2222KeyField = myKeyFieldSettings.Search("K2222")
                AddRowToWeldetroDataGrid(myKey2222KeyField)
            End If


        End If

        ' Runs last so that every row, added study keys included, exists before stored values are
        ' written and the study setup runs.
        FillDefaultStudyDataInList(myWeldeTroData)

    End Sub

    ''' <summary>
    ''' Sets value, mandatory box, colour and visibility of the study keys from six markers that
    ''' subSetCharacteristicDataForStudies provides for the study type. For each key, '-' hides the
    ''' row with an empty read-only value, 'X' shows an editable row filled from the data or the
    ''' settings default, other non-empty text becomes a fixed read-only value, and empty text
    ''' leaves an editable blank. Ending normally turns the range check on; an exception shows a
    ''' message and leaves it off.
    ''' </summary>
    Private Sub SetupKeysForStudyMode(ByVal myWeldetroData As PcdWeldetro_ObjectLibrary.classWeldetroData, ByVal activeStudyType As PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes)
        Try
            Dim myDimSpecialInstChar As String = ""
            Dim myFeatureGroupAllChar As String = ""
            Dim myDimK2213Char As String = ""
            Dim myDimFea1 As String = ""
            Dim myDimFea2 As String = ""
            Dim myDimFea3 As String = ""

            ' The six strings start empty and are read only after this call; they feed K2202,
            ' K2205, K2213, K2220, K2221 and K2222 in that order.
            PcdWeldetro_ObjectLibrary.classStudy.subSetCharacteristicDataForStudies(activeStudyType, myDimSpecialInstChar, myFeatureGroupAllChar, myDimK2213Char, myDimFea1, myDimFea2, myDimFea3)

            For Each item As DataGridViewRow In dgvWeldetroData.Rows
                Select Case CStr(item.Cells(0).FormattedValue)
                    'Use Characteristic Grouping K2202
                    Case "K2202"
                        ' K2202 always receives its marker as a read-only value and is marked
                        ' mandatory, whatever the marker holds, an empty marker included.
                        item.Cells(2).Value = myDimSpecialInstChar
                        item.Cells(2).ReadOnly = True
                        item.Cells(2).Style.BackColor = Color.LightGray
                        item.Cells(3).Value = True

                        'Setup Dim for Special Instruction
                    Case "K2205"

                        ' This '-' branch leaves the mandatory box as FillCharDataInDataGridView
                        ' set it, while K2213 clears it in its own '-' branch.
                        If myFeatureGroupAllChar = "-" Then
                            item.Cells(2).Value = ""
                            item.Cells(2).ReadOnly = True
                            item.Cells(2).Style.BackColor = Color.LightGray

                            dgvWeldetroData.Rows(item.Index).Visible = False
                        ElseIf myFeatureGroupAllChar = "X" Then
                            item.Cells(3).Value = True

                            item.Cells(2).ReadOnly = False
                            item.Cells(2).Style.BackColor = Color.AntiqueWhite

                            dgvWeldetroData.Rows(item.Index).Visible = True

                            ' Item(1) is read only when Item(0) has no value and a second
                            ' characteristic exists.
                            If myWeldetroData.CharacteristicsData.Item(0).K2205 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(0).K2205
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf myWeldetroData.CharacteristicsData.Count > 1 AndAlso myWeldetroData.CharacteristicsData.Item(1).K2205 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(1).K2205
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf System.IO.File.Exists(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML") Then
                                Dim myStudySettings = New PcdWeldetro_ObjectLibrary.classStudyKeySettings
                                myStudySettings = PcdWeldetro_ObjectLibrary.classStudyKeySettings.XmlDeserializeStudyKeySettings(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML")
                                item.Cells(2).Value = myStudySettings.K2205.Def
                            End If
                        Else
                            item.Cells(3).Value = True
                            If myFeatureGroupAllChar <> "" Then
                                item.Cells(2).Value = myFeatureGroupAllChar
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            Else
                                item.Cells(2).Value = ""
                                item.Cells(2).ReadOnly = False
                                item.Cells(2).Style.BackColor = Color.AntiqueWhite
                            End If
                        End If

                    Case "K2213"

                        ' Same marker rules as K2205, driven by the K2213 marker; here '-' also
                        ' clears the mandatory box, so the hidden empty row does not count as an
                        ' error in CheckForErrorsInDataGrid.
                        If myDimK2213Char = "-" Then
                            item.Cells(2).Value = ""
                            item.Cells(2).ReadOnly = True
                            item.Cells(2).Style.BackColor = Color.LightGray

                            dgvWeldetroData.Rows(item.Index).Visible = False
                            item.Cells(3).Value = False
                        ElseIf myDimK2213Char = "X" Then
                            item.Cells(3).Value = True
                            item.Cells(2).ReadOnly = False
                            item.Cells(2).Style.BackColor = Color.AntiqueWhite

                            dgvWeldetroData.Rows(item.Index).Visible = True

                            If myWeldetroData.CharacteristicsData.Item(0).K2213 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(0).K2213
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf myWeldetroData.CharacteristicsData.Count > 1 AndAlso myWeldetroData.CharacteristicsData.Item(1).K2213 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(1).K2213
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf System.IO.File.Exists(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML") Then
                                Dim myStudySettings = New PcdWeldetro_ObjectLibrary.classStudyKeySettings
                                myStudySettings = PcdWeldetro_ObjectLibrary.classStudyKeySettings.XmlDeserializeStudyKeySettings(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML")
                                item.Cells(2).Value = myStudySettings.K2213.Def
                            End If
                        Else
                            item.Cells(3).Value = True
                            If myDimK2213Char <> "" Then
                                item.Cells(2).Value = myDimK2213Char
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            Else
                                item.Cells(2).Value = ""
                                item.Cells(2).ReadOnly = False
                                item.Cells(2).Style.BackColor = Color.AntiqueWhite
                            End If
                        End If

                    Case "K2220"
                        ' K2220 sets its mandatory box before branching, so it holds in every
                        ' branch, the hidden '-' row included.
                        item.Cells(3).Value = True
                        If myDimFea1 = "-" Then
                            item.Cells(2).Value = ""
                            item.Cells(2).ReadOnly = True
                            item.Cells(2).Style.BackColor = Color.LightGray

                            dgvWeldetroData.Rows(item.Index).Visible = False
                        ElseIf myDimFea1 = "X" Then
                            item.Cells(3).Value = True
                            item.Cells(2).ReadOnly = False
                            item.Cells(2).Style.BackColor = Color.AntiqueWhite

                            dgvWeldetroData.Rows(item.Index).Visible = True

                            If myWeldetroData.CharacteristicsData.Item(0).K2220 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(0).K2220
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf myWeldetroData.CharacteristicsData.Count > 1 AndAlso myWeldetroData.CharacteristicsData.Item(1).K2220 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(1).K2220
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf System.IO.File.Exists(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML") Then
                                Dim myStudySettings = New PcdWeldetro_ObjectLibrary.classStudyKeySettings
                                myStudySettings = PcdWeldetro_ObjectLibrary.classStudyKeySettings.XmlDeserializeStudyKeySettings(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML")
                                item.Cells(2).Value = myStudySettings.K2220.Def
                            End If
                        Else
                            item.Cells(3).Value = True
                            If myDimFea1 <> "" Then
                                item.Cells(2).Value = myDimFea1
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            Else
                                item.Cells(2).Value = ""
                                item.Cells(2).ReadOnly = False
                                item.Cells(2).Style.BackColor = Color.AntiqueWhite
                            End If
                            dgvWeldetroData.Rows(item.Index).Visible = True
                        End If

                    ' K2221 and K2222 follow the branches of K2220 with the Fea2 and Fea3 markers,
                    ' but set the mandatory box only in the 'X' and fixed-value branches.
                    Case "K2221"
                        If myDimFea2 = "-" Then
                            item.Cells(2).Value = ""
                            item.Cells(2).ReadOnly = True
                            item.Cells(2).Style.BackColor = Color.LightGray

                            dgvWeldetroData.Rows(item.Index).Visible = False
                        ElseIf myDimFea2 = "X" Then
                            item.Cells(3).Value = True
                            item.Cells(2).ReadOnly = False
                            item.Cells(2).Style.BackColor = Color.AntiqueWhite

                            dgvWeldetroData.Rows(item.Index).Visible = True

                            If myWeldetroData.CharacteristicsData.Item(0).K2221 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(0).K2221
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf myWeldetroData.CharacteristicsData.Count > 1 AndAlso myWeldetroData.CharacteristicsData.Item(1).K2221 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(1).K2221
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf System.IO.File.Exists(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML") Then
                                Dim myStudySettings = New PcdWeldetro_ObjectLibrary.classStudyKeySettings
                                myStudySettings = PcdWeldetro_ObjectLibrary.classStudyKeySettings.XmlDeserializeStudyKeySettings(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML")
                                item.Cells(2).Value = myStudySettings.K2221.Def
                            End If
                        Else
                            item.Cells(3).Value = True
                            If myDimFea2 <> "" Then
                                item.Cells(2).Value = myDimFea2
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            Else
                                item.Cells(2).Value = ""
                                item.Cells(2).ReadOnly = False
                                item.Cells(2).Style.BackColor = Color.AntiqueWhite
                            End If
                            dgvWeldetroData.Rows(item.Index).Visible = True
                        End If
                    Case "K2222"
                        If myDimFea3 = "-" Then
                            item.Cells(2).Value = ""
                            item.Cells(2).ReadOnly = True
                            item.Cells(2).Style.BackColor = Color.LightGray

                            dgvWeldetroData.Rows(item.Index).Visible = False
                        ElseIf myDimFea3 = "X" Then
                            item.Cells(3).Value = True
                            item.Cells(2).ReadOnly = False
                            item.Cells(2).Style.BackColor = Color.AntiqueWhite

                            dgvWeldetroData.Rows(item.Index).Visible = True

                            If myWeldetroData.CharacteristicsData.Item(0).K2222 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(0).K2222
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf myWeldetroData.CharacteristicsData.Count > 1 AndAlso myWeldetroData.CharacteristicsData.Item(1).K2222 <> "" Then
                                item.Cells(2).Value = myWeldetroData.CharacteristicsData.Item(1).K2222
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            ElseIf System.IO.File.Exists(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML") Then
                                Dim myStudySettings = New PcdWeldetro_ObjectLibrary.classStudyKeySettings
                                myStudySettings = PcdWeldetro_ObjectLibrary.classStudyKeySettings.XmlDeserializeStudyKeySettings(gsGlobalSettingsPath + "\" + activeStudyType.ToString + ".StudySettings.XML")
                                item.Cells(2).Value = myStudySettings.K2222.Def
                            End If
                        Else
                            item.Cells(3).Value = True
                            If myDimFea3 <> "" Then
                                item.Cells(2).Value = myDimFea3
                                item.Cells(2).ReadOnly = True
                                item.Cells(2).Style.BackColor = Color.LightGray
                            Else
                                item.Cells(2).Value = ""
                                item.Cells(2).ReadOnly = False
                                item.Cells(2).Style.BackColor = Color.AntiqueWhite
                            End If
                            dgvWeldetroData.Rows(item.Index).Visible = True
                        End If
                End Select
            Next

            ' Reached only after every row has been set up; from here on, user edits to the five
            ' study keys are range-checked.
            WeldetroDataLoadComplete = True
        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "subSetupKeysForStudyMode", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Production modes hide all six study keys and clear their mandatory boxes. Values written by
    ''' FillDefaultStudyDataInList stay in the hidden cells; clearing the boxes keeps empty hidden
    ''' rows from failing CheckForErrorsInDataGrid, which also walks hidden rows.
    ''' </summary>
    Private Sub SetupKeysForStandardProductionMode()
        Try
            For Each item As DataGridViewRow In dgvWeldetroData.Rows
                Select Case item.Cells(0).FormattedValue.ToString
                    Case "K2202", "K2205", "K2213", "K2220", "K2221", "K2222"
                        'also default values from program settings Study Type must be set to -
                        item.Cells(3).Value = False
                        item.Visible = False

                End Select
            Next

            WeldetroDataLoadComplete = True
        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "subSetupKeysForStandardProductionMode", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "Private Members of Type Private Sub"
    ''' <summary>
    ''' Points F1 help for this form at one topic in the application help file whose path frmMain
    ''' supplies.
    ''' </summary>
    Private Sub InitializeHelpProvider()
        HelpProviderSelectPP.HelpNamespace = frmMain.GetHelpFullFileName
        HelpProviderSelectPP.SetHelpNavigator(Me, HelpNavigator.Topic)
        HelpProviderSelectPP.SetHelpKeyword(Me, "Select_Measurement_Routine_Dialog_Box.htm")
    End Sub

    Private Sub InitializeUIFont()
        ' Only for Simplified Chinese does each listed control get its own 9-point font object;
        ' for every other language the fonts stay unchanged.
        If gsLanguage = "zh-CHS" Then
            grpPartProgram.Font = New Font("Microsoft YaHei", 9)
            lblPartProgramPath.Font = New Font("Microsoft YaHei", 9)
            txtMeasurementRoutine.Font = New Font("Microsoft YaHei", 9)
            chkUseFeatureBasedMeasurement.Font = New Font("Microsoft YaHei", 9)
            grpFBMSetting.Font = New Font("Microsoft YaHei", 9)
            lblFBMDefPath.Font = New Font("Microsoft YaHei", 9)
            txtFBMPath.Font = New Font("Microsoft YaHei", 9)
            grpFeatureList.Font = New Font("Microsoft YaHei", 9)
            dgvFeatureList.Font = New Font("Microsoft YaHei", 9)
            grpStudyName.Font = New Font("Microsoft YaHei", 9)
            lblActiveStudyName.Font = New Font("Microsoft YaHei", 9)
            cboStudyName.Font = New Font("Microsoft YaHei", 9)
            chkAddNewStudy.Font = New Font("Microsoft YaHei", 9)
            grpWeldetroData.Font = New Font("Microsoft YaHei", 9)
            dgvWeldetroData.Font = New Font("Microsoft YaHei", 9)
            btnOK.Font = New Font("Microsoft YaHei", 9)
            btnCancel.Font = New Font("Microsoft YaHei", 9)

        End If

    End Sub

    ''' <summary>
    ''' Returns True when at least one row, hidden rows included, has its mandatory box set and an
    ''' empty value, and marks each such value cell with the localized error text while clearing the
    ''' mark on all other rows. If an exception occurs, the message is shown and the function ends
    ''' without a Return, so the caller gets False.
    ''' </summary>
    Public Function CheckForErrorsInDataGrid() As Boolean

        Try
            Dim fctCheckForErrorsInDataGrid As Boolean = False

            Dim myErrorFound As Boolean = False

            For Each item As DataGridViewRow In dgvWeldetroData.Rows
                If CBool(item.Cells("colMandatory").FormattedValue) = True And CStr(item.Cells("colValue").FormattedValue) = "" Then
                    item.Cells("colValue").ErrorText = gRM.GetString("sMandatoryValue")
                    myErrorFound = True
                Else
                    item.Cells("colValue").ErrorText = ""

                End If
            Next

            fctCheckForErrorsInDataGrid = myErrorFound

            Return fctCheckForErrorsInDataGrid

        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "fctCheckForErrorsInDataGrid", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function


    ''' <summary>
    ''' For blank text or the no-routine text the handler returns before touching the error mark or
    ''' btnOK, so both keep their previous state. Otherwise a missing file is marked next to the
    ''' text box and btnOK is recalculated.
    ''' </summary>
    Private Sub txtPartProgram_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtMeasurementRoutine.TextChanged

        If (txtMeasurementRoutine.Text.Trim = String.Empty) Or (txtMeasurementRoutine.Text.Trim = gRM.GetString("sNoPartProgramSelected")) Then
            Exit Sub
        End If


        'Kontrollieren ob File im Verzeichnis vorhanden
        If (Not System.IO.File.Exists(txtMeasurementRoutine.Text.Trim)) Then
            ErrorProvider.SetError(txtMeasurementRoutine, gRM.GetString("sMeasurementRoutineNotExist"))

        Else
            ErrorProvider.SetError(txtMeasurementRoutine, String.Empty)
        End If

        'Enable or Disable cmdOK if not all input is valid
        btnOK.Enabled = isAllInputValid()


    End Sub

    ''' <summary>
    ''' The function's own name serves as its result variable. Production types 0 and 1 need a
    ''' routine and, with FBM checked, a non-empty FBM path naming an existing file. Other types
    ''' need a routine plus a new study name or a selected study, depending on chkAddNewStudy.
    ''' Example: type 0, routine set, FBM checked and txtFBMPath blank gives False. Only emptiness
    ''' and the FBM file's existence are tested; the error marks set by the TextChanged handlers do
    ''' not enter the result.
    ''' </summary>
    Private Function isAllInputValid() As Boolean
        isAllInputValid = False

        isAllInputValid = (txtMeasurementRoutine.Text.Trim <> "") And (txtMeasurementRoutine.Text.Trim <> gRM.GetString("sNoPartProgramSelected"))

        If _activeStudyType = 0 Or _activeStudyType = 1 Then
            'Measurment Routine and FBM Path must be entered correctly
            isAllInputValid = (txtMeasurementRoutine.Text.Trim <> "") And (txtMeasurementRoutine.Text.Trim <> gRM.GetString("sNoPartProgramSelected"))
            'Feature Based Measurment
            If chkUseFeatureBasedMeasurement.Checked Then
                ' An empty FBM path already yields False; the file check runs only when a path is
                ' given.
                isAllInputValid = isAllInputValid And (txtFBMPath.Text.Trim <> String.Empty)
                If txtFBMPath.Text.Trim <> String.Empty Then
                    'Check if the FBM Path exists
                    isAllInputValid = isAllInputValid And (System.IO.File.Exists(txtFBMPath.Text.Trim))
                End If
            End If
        Else
            isAllInputValid = isAllInputValid And (txtMeasurementRoutine.Text.Trim <> "") And (txtMeasurementRoutine.Text.Trim <> gRM.GetString("sNoPartProgramSelected"))
            If chkAddNewStudy.Checked Then
                isAllInputValid = isAllInputValid And (txtNewStudyName.Text.Trim <> String.Empty)
            Else
                isAllInputValid = isAllInputValid And (cboStudyName.Text.Trim <> String.Empty)
            End If
        End If

    End Function

    ''' <summary>
    ''' Switches between naming a new study and choosing an open one. Checking shows the text box
    ''' with a generated name, whose assignment fires txtNewStudyName_TextChanged for the duplicate
    ''' check and btnOK. Unchecking refills the combo from _activeStudiesList. Either way both grids
    ''' are emptied and the routine reset to the no-routine text with browsing enabled, so a routine
    ''' must be chosen again.
    ''' </summary>
    Private Sub chkAddNewStudy_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAddNewStudy.CheckedChanged
        Dim checkstate As Boolean = CType(sender, CheckBox).Checked

        If checkstate Then
            lblActiveStudyName.Text = gRM.GetString("sInputNewStudyName") & ":"

            txtNewStudyName.Visible = True
            cboStudyName.Visible = False

            txtNewStudyName.Text = CreateDefaultStudyName(_activeStudyType.ToString)

            txtNewStudyName.Focus()
            txtNewStudyName.SelectAll()
        Else
            lblActiveStudyName.Text = gRM.GetString("sSelectStudyName") & ":"


            txtNewStudyName.Visible = False
            cboStudyName.Visible = True
            cboStudyName.Items.Clear()

            'Füllt die ComboBox mit Studien Namen aus der Liste
            For Each Item In _activeStudiesList
                cboStudyName.Items.Add(Item.StudyName)
            Next

            cboStudyName.SelectedText = ""

        End If

        dgvFeatureList.Rows.Clear()
        dgvWeldetroData.Rows.Clear()

        ' This text counts as no routine, so txtPartProgram_TextChanged returns early and updates
        ' neither the error mark nor btnOK.
        txtMeasurementRoutine.Text = gRM.GetString("sNoPartProgramSelected")
        btnBrowsePartProgram.Enabled = True

    End Sub

    Private Sub txtNewStudyName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNewStudyName.TextChanged

        Dim myNewStudyName As String = txtNewStudyName.Text.Trim
        ' Contains looks up the trimmed name in the synchronized study list; a match only sets the
        ' error mark next to the text box.
        If _activeStudiesList.Contains(myNewStudyName) Then
            ErrorProvider.SetError(txtNewStudyName, gRM.GetString("sStudyAlreadyExists"))
        Else
            ErrorProvider.SetError(txtNewStudyName, String.Empty)
        End If

        btnOK.Enabled = isAllInputValid()


    End Sub

    ''' <summary>
    ''' Reconciles OpenStudies.xml in the system data folder with the study folders under
    ''' TemporaryFiles\Studies in both directions, then writes the list back and returns it. Any
    ''' folder whose name is not in the list is deleted with all its contents, and any list entry
    ''' without a folder is dropped. Load runs this each time the form opens.
    ''' </summary>
    Private Function SynchronizeOpenStudyXmlFileWithStudiesData() As PcdWeldetro_ObjectLibrary.CollectionStudies
        Dim myStudiesDefinitions As PcdWeldetro_ObjectLibrary.CollectionStudies
        Try

            myStudiesDefinitions = PcdWeldetro_ObjectLibrary.CollectionStudies.XmlDeserializeStudies(FileManager.GetSystemVisibleDataPath + "\OpenStudies.xml")

            'Die Liste vom OpenStudies.xml wird überprüft, ob die Temporären Verzeichnisse auch noch vorhanden sind. 
            'wenn nicht dann wird der Eintrag aus der XML Liste gelöscht
            Dim SubDirEntries As String()
            Dim StudyPathDir As String
            Dim StudyName As String
            Dim StudyPath As String

            Try
                ' If enumeration fails, for example because the Studies folder does not exist, the
                ' empty Catch skips both cleanup passes, but the unchanged list is still written
                ' back.
                SubDirEntries = System.IO.Directory.GetDirectories(FileManager.GetSystemVisibleDataPath + "\TemporaryFiles\Studies")
                For Each StudyPathDir In SubDirEntries
                    Dim myStudyDirInfo As New System.IO.DirectoryInfo(StudyPathDir)
                    StudyName = myStudyDirInfo.Name

                    ' A folder is kept only when its name matches a StudyName in the list.
                    If myStudiesDefinitions.Contains(StudyName) = False Then
                        System.IO.Directory.Delete(StudyPathDir, True)
                    End If
                Next

                ' The For bound is fixed when the loop starts, while Remove shrinks the list.
                ' After a removal i is stepped back so the next pass revisits the same index,
                ' which now holds the following study; the guard above ends the loop once i passes
                ' the shortened list. Example: three studies with the first folder missing: item 0
                ' is removed, i returns to 0, and the loop stops when i reaches 2 over a two-item
                ' list.
                For i As Integer = 0 To myStudiesDefinitions.Count - 1
                    If i > myStudiesDefinitions.Count - 1 Then
                        Exit For
                    End If

                    Dim myStudy As PcdWeldetro_ObjectLibrary.classStudy
                    myStudy = myStudiesDefinitions.Item(i)
                    StudyPath = FileManager.GetSystemVisibleDataPath + "\TemporaryFiles\Studies\" + myStudy.StudyName

                    If Not System.IO.Directory.Exists(StudyPath) Then
                        myStudiesDefinitions.Remove(myStudy)
                        i -= 1
                    End If
                Next

            Catch ex As Exception

            End Try

            ' Written back even when nothing changed, so OpenStudies.xml is rewritten each time
            ' the form loads.
            myStudiesDefinitions.XMLSerializeStudies(FileManager.GetSystemVisibleDataPath + "\OpenStudies.xml")
            Return myStudiesDefinitions

        Catch ex As Exception
            ' A failed read or write ends here: a warning is shown and Nothing is returned, which
            ' the loop in Load tolerates.
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "SynchronizeOpenStudyXmlFileWithStudiesData", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing

        End Try

    End Function

#End Region
End Class
