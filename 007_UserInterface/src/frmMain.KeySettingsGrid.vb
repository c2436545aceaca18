' Builds and checks the key-settings grid where the operator enters one value per active UI_1 key
' before a measurement can start. SetupDataGridArea fills one five-cell row per key from
' gMyKeySettings, pre-fills the K0006 value and flags empty mandatory fields.
' InitializedDataGridComplete stays False while rows are built, so CellEndEdit ignores edits until
' setup finishes. CellEndEdit rebuilds K0006 values, runs CheckForErrorsInDataGrid and enables
' Start. CellClick opens the catalog selection dialog for the two button catalogs. Option Compare
' Text makes every string comparison and Select Case in this file case-insensitive, including the
' key and catalog matches.
Option Compare Text

Imports System.Text
Imports PcdWeldetro_ObjectLibrary
Imports Microsoft.VisualBasic

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Datagrid and datagrid related elements"
    Private Sub SetupDataGridArea()
        Dim c1 As DataGridViewTextBoxCell
        Dim c2 As DataGridViewTextBoxCell
        Dim Ck As DataGridViewCheckBoxCell
        Dim Ct As DataGridViewTextBoxCell
        Dim CQV As DataGridViewTextBoxCell
        Dim Cc As DataGridViewComboBoxCell
        Dim Cb As DataGridViewButtonCell
        Dim RowKeySettings As DataGridViewRow
        Dim iCounter As Integer
        Dim newComboCell As DataGridViewComboBoxCell
        Dim MyCollectionDefinedContent As CollectionDefinedFieldContents
        Dim sKey As String
        Dim MyCatalogValues As CollectionWeldetroCatalogValues
        Dim sAnzeige As String

        ' Cleared first so that an early exit on missing settings leaves edit handling switched
        ' off.
        InitializedDataGridComplete = False
        If (gMyKeySettings Is Nothing) Then Exit Sub

        ' Clearing makes repeated calls rebuild the grid instead of appending duplicate rows.
        dgvKeySettings.Rows.Clear()

        For Each singleKeyInfo As classKeyField In gMyKeySettings
            If singleKeyInfo.WhereFrom = classKeyField.EnumWhereFromValues.UI_1.ToString And singleKeyInfo.Status = True Then

                RowKeySettings = New DataGridViewRow
                c1 = New DataGridViewTextBoxCell
                c1.Value = singleKeyInfo.Key
                RowKeySettings.Cells.Add(c1)

                c2 = New DataGridViewTextBoxCell
                ' In VB a Nothing string equals "", so a missing custom name also falls back to
                ' FieldName.
                If singleKeyInfo.CustomFieldName = "" Then
                    c2.Value = singleKeyInfo.FieldName
                Else
                    c2.Value = singleKeyInfo.CustomFieldName
                End If
                RowKeySettings.Cells.Add(c2)

                ' Exactly one value cell is added in each branch below, so every row keeps the
                ' layout key, name, value, mandatory, catalog at positions 0 to 4, which the
                ' handlers rely on.
                If singleKeyInfo.PredefinedValue = True Then
                    newComboCell = New DataGridViewComboBoxCell
                    newComboCell.Value = ""
                    ' Reads "<Key>.<gsLanguage>.xml" from the predefined value folder, the file the configurator writes.
                    MyCollectionDefinedContent = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(gsPredefinedValuePath & "\" & singleKeyInfo.Key & "." & gsLanguage & ".xml")
                    iCounter = 0

                    'For the width
                    For Each itemDefinedFieldContent As classDefinedFieldContent In MyCollectionDefinedContent
                        If itemDefinedFieldContent.Value.Length > iCounter Then
                            iCounter = itemDefinedFieldContent.Value.Length
                        End If
                    Next

                    For Each itemDefinedFieldContent As classDefinedFieldContent In MyCollectionDefinedContent
                        ' Each entry shows value and description together; value "A1" with
                        ' description "Steel" becomes "A1 | Steel".
                        newComboCell.Items.Add(itemDefinedFieldContent.Value & " | " & itemDefinedFieldContent.Description)
                    Next

                    RowKeySettings.Cells.Add(newComboCell)
                ElseIf singleKeyInfo.Catalog <> "" Then
                    sKey = singleKeyInfo.Catalog

                    Select Case sKey
                        ' These two catalogs get a blank, gray, read-only value cell; their value
                        ' is chosen through the button placed in column 4.
                        Case "K4220", "K4240"

                            Ct = New DataGridViewTextBoxCell
                            Ct.Value = ""
                            RowKeySettings.Cells.Add(Ct)

                            Ct.Style.BackColor = Color.LightGray
                            Ct.ReadOnly = True

                        Case Else

                            Cc = New DataGridViewComboBoxCell
                            Cc.Value = ""
                            MyCatalogValues = Nothing
                            ' A catalog file that fails to load leaves MyCatalogValues Nothing, so
                            ' the combo stays empty but the row is still added.
                            Try
                                MyCatalogValues = classWeldetroMainCatalog.XmlDeserializeclassWeldetroMainCatalog(gsCatalogPath & "\" & singleKeyInfo.Catalog & ".WeldetroCatalog.xml").CatalogValues
                            Catch ex As Exception
                            End Try

                            iCounter = 0
                            If MyCatalogValues IsNot Nothing Then
                                For Each singleCatalogValue As classWeldetroCatalogValue In MyCatalogValues
                                    ' Number 12 with Kxxx2 "A", Kxxx3 "B" and Kxxx4 "C" gives
                                    ' "(12) [A] [B] [C]".
                                    sAnzeige = "(" & CStr(singleCatalogValue.Number) & ") [" & singleCatalogValue.Kxxx2 & "] [" & singleCatalogValue.Kxxx3 & "] [" & singleCatalogValue.Kxxx4 & "]"
                                    Cc.Items.Add(sAnzeige)
                                Next
                            End If

                            RowKeySettings.Cells.Add(Cc)

                    End Select
                Else
                    ' Keys with neither predefined values nor a catalog get a free-text value.
                    CQV = New DataGridViewTextBoxCell
                    CQV.Value = ""
                    RowKeySettings.Cells.Add(CQV)

                End If

                Ck = New DataGridViewCheckBoxCell
                If singleKeyInfo.Mandatory = True Then
                    Ck.Value = True
                Else
                    Ck.Value = False
                End If
                RowKeySettings.Cells.Add(Ck)

                ' The button text is the catalog name, which CellClick reads back to choose the
                ' dialog; other rows show the catalog name, or nothing, as gray read-only text.
                If singleKeyInfo.Catalog = "K4240" Or singleKeyInfo.Catalog = "K4220" Then
                    Cb = New DataGridViewButtonCell()
                    Cb.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Cb.Value = singleKeyInfo.Catalog
                    RowKeySettings.Cells.Add(Cb)
                Else
                    c2 = New DataGridViewTextBoxCell()
                    If singleKeyInfo.Catalog <> "" Then c2.Value = singleKeyInfo.Catalog
                    RowKeySettings.Cells.Add(c2)
                    c2.ReadOnly = True
                    c2.Style.BackColor = Color.LightGray
                End If


                dgvKeySettings.Rows.Add(RowKeySettings)
            End If
        Next

        ' Pre-fills the K0006 value only while it is blank, from the first entry of
        ' CharacteristicsData, which must exist. An empty stored K0006 gives "1"; otherwise the
        ' value becomes part 2 of the split plus a counter, with "1" when part 1 is empty.
        For Each RowKeySettings In dgvKeySettings.Rows
            If RowKeySettings.Cells(0).FormattedValue.ToString = "K0006" Then
                If RowKeySettings.Cells(2).FormattedValue.ToString.Trim = "" Then
                    If gMyWeldetroData.CharacteristicsData(0).K0006 = "" Then
                        RowKeySettings.Cells(2).Value = "1"
                    Else
                        Dim a(2) As String
                        Dim counter As String
                        a = fctSplitString(gMyWeldetroData.CharacteristicsData(0).K0006)
                        If a(1) <> "" Then
                            counter = fctBuidCounterForK0006(a(1), False)
                        Else
                            counter = "1"
                        End If
                        RowKeySettings.Cells(2).Value = a(2) & counter
                    End If
                End If
            End If
        Next

        'Set operator message
        For Each singleKeyInfo In gMyKeySettings
            ' For each active mandatory key, the first row holding that key with a blank value
            ' turns the operator message red; the GoTo then skips the remaining rows for that key.
            If singleKeyInfo.WhereFrom = classKeyField.EnumWhereFromValues.UI_1.ToString And singleKeyInfo.Status = True And singleKeyInfo.Mandatory = True Then

                For Each RowKeySettings In dgvKeySettings.Rows
                    If RowKeySettings.Cells(0).FormattedValue.ToString = singleKeyInfo.Key AndAlso RowKeySettings.Cells(2).FormattedValue.ToString.Trim = "" Then
                        lblOperatorMessage.Text = gRM.GetString("sSetupAllMandatoryPartInfo")
                        lblOperatorMessage.BackColor = Color.Red
                        GoTo Dunn
                    End If
                Next
            End If
' The label sits before Next, so the jump moves on to the next key rather than leaving the outer
' loop.
Dunn:
        Next

        ' Only now may CellEndEdit act on edits.
        InitializedDataGridComplete = True
    End Sub

    ''' <summary>
    ''' Returns True when any mandatory row has an empty value. Every row's error marker is set or
    ''' cleared, so stale markers disappear.
    ''' </summary>
    Public Function CheckForErrorsInDataGrid() As Boolean
        Dim bErrorsFound As Boolean

        bErrorsFound = False
        For Each row As DataGridViewRow In dgvKeySettings.Rows

            ' CStr(Nothing) gives "" and CBool(Nothing) gives False, so an unset value counts as
            ' empty and an unset checkbox as not mandatory. No trim is applied, so a value of
            ' spaces counts as filled.
            If CStr(row.Cells("colValue").Value) = "" And CBool((row.Cells("colMandatory").Value)) = True Then

                row.Cells("colValue").ErrorText = gRM.GetString("sMandatoryValue")
                bErrorsFound = True
            Else
                row.Cells("colValue").ErrorText = ""
            End If
        Next

        If bErrorsFound = True Then
            lblOperatorMessage.Text = gRM.GetString("sSetupAllMandatoryPartInfo")
            lblOperatorMessage.BackColor = Color.Red
        Else
            ' On success only the color changes; the message text stays as it was.
            lblOperatorMessage.BackColor = Color.Green
        End If

        Return bErrorsFound
    End Function

    Private Sub dgvKeySettings_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKeySettings.CellClick
        Try
            ' Column 4 is the catalog column. A header click has RowIndex -1; the resulting
            ' exception is caught and the click ignored.
            If e.ColumnIndex = 4 Then
                gSelectedCatalog = CStr(dgvKeySettings.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

                Select Case gSelectedCatalog
                    Case "K4220", "K4240"
                        ' The dialog receives its target row and caller through these globals, so
                        ' they must be set before ShowDialog.
                        gCatalogRow = e.RowIndex
                        gCatalogFormWasOpendFromForm = "Main"
                        frmCatalogValueSelection.ShowDialog()
                        ' A closed modal dialog is kept; each selection starts from a new one.
                        frmCatalogValueSelection.Dispose()
                End Select

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub dgvKeySettings_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKeySettings.CellEndEdit

        Try
            Dim sText As String
            Dim a() As String
            Dim counter As String

            ' Ignores edits that arrive before SetupDataGridArea has completed.
            If InitializedDataGridComplete = False Then Exit Sub

            sText = ""

            Dim row As DataGridViewRow = Me.dgvKeySettings.Rows(e.RowIndex)

            ' The K0006 row is reworked whichever of its cells was edited.
            If row.Cells(0).FormattedValue.ToString = "K0006" Then
                If row.Cells(2).FormattedValue.ToString.Trim = "" Then
                    ' A blank K0006 becomes "1" and the handler returns without the error check or
                    ' enabling Start.
                    row.Cells(2).Value = "1"
                    Exit Sub
                Else
                    ReDim a(2)
                    a = fctSplitString(row.Cells(2).FormattedValue.ToString)
                    If a(1) <> "" Then
                        ' Same rebuild as in setup, but the counter is built from the edited text
                        ' with True as the second argument.
                        counter = fctBuidCounterForK0006(a(1), True)
                    Else
                        counter = "1"
                    End If
                    row.Cells(2).Value = a(2) & counter
                    CheckForErrorsInDataGrid()
                End If
            End If

            If e.ColumnIndex = 2 Then
                'Value
                If CStr(Me.dgvKeySettings.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue) <> "" Then
                    dgvKeySettings.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = ""
                ElseIf CBool(dgvKeySettings.Rows(e.RowIndex).Cells("colMandatory").Value) = True Then
                    dgvKeySettings.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = gRM.GetString("sMandatoryValue")
                End If
                ' Start stays as it is while any mandatory value is missing anywhere in the grid.
                If CheckForErrorsInDataGrid() = True Then Exit Sub

                ' Standard production and special check show a prompt to press Start instead of the
                ' operator, part and trial progress.
                If gEnumActiveStudyType <> classStudy.EnumStudyTypes.StandardProduction And gEnumActiveStudyType <> classStudy.EnumStudyTypes.SpecialCheck Then
                    ' String.Format needs the resource text to use only placeholders {0} to {2}
                    ' here and {0} to {5} below, or it throws.
                    sText = String.Format(gRM.GetString("sOperLoadPartTrial"), (gExecutedOperators), (gExecutedParts), (gExecutedTrials))
                    lblOperatorMessage.Text = sText
                    lblOperatorMessage.Refresh()

                    sText = String.Format(gRM.GetString("sCurrentMeasOperPartTrial"), (gExecutedOperators), (gTotalOperators), (gExecutedParts), (gTotalParts), (gExecutedTrials), (gTotalTrials))
                    lblStatusParts.Text = sText
                    lblStatusParts.Refresh()
                Else
                    lblOperatorMessage.Text = gRM.GetString("sLoadPPPressStart")
                End If

                ' Start is enabled only after an edit of the value column leaves no mandatory
                ' field empty.
                btnStart.Enabled = True


            End If
        Catch ex As Exception

            ' Any failure in the handler is shown to the operator in a message box titled with the
            ' handler name.
            MessageBox.Show(ex.Message, "DataGridView1_CellEndEdit", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Appends four cells to the row the caller supplies: counter, text, tolerance smiley and a 0/1
    ''' flag. The grid's columns must follow the same order.
    ''' </summary>
    Private Sub CreateNewRow(ByVal DimCounter As Integer, ByVal sTextForCol1 As String, ByRef NewRow As DataGridViewRow, ByVal bOutTol As Boolean)
        Dim Ct As DataGridViewTextBoxCell

        Ct = New DataGridViewTextBoxCell
        Ct.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Ct.Value = DimCounter

        NewRow.Cells.Add(Ct)

        Ct = New DataGridViewTextBoxCell
        Ct.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        Ct.Value = sTextForCol1

        NewRow.Cells.Add(Ct)

        Dim CIM As DataGridViewImageCell
        CIM = New DataGridViewImageCell
        CIM.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        'Start hidden columns
        Dim CTemp As DataGridViewTextBoxCell
        CTemp = New DataGridViewTextBoxCell
        CTemp.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Matching fore and back colors, also when selected, keep the flag's value from being
        ' seen.
        CTemp.Style.BackColor = Color.LightGray
        CTemp.Style.ForeColor = Color.LightGray

        CTemp.Style.SelectionBackColor = Color.Gray
        CTemp.Style.SelectionForeColor = Color.Gray

        ' CreateNewRow(3, "X", r, True) adds 3, "X", the red smiley and 0; with False it adds the
        ' green smiley and 1.
        If bOutTol = True Then
            CIM.Value = My.Resources.SmileyRed
            CTemp.Value = 0
        Else
            CIM.Value = My.Resources.SmileyGreen
            CTemp.Value = 1
        End If
        ' The image cell is added before the flag cell, though created after it.
        NewRow.Cells.Add(CIM)
        NewRow.Cells.Add(CTemp)

    End Sub

#End Region

End Class
