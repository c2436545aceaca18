' Fills and maintains the characteristics grid with one row per classCharacteristicData, and
' blanks the value column of the part grid. FillCharacteristicDataGridWith appends rows for a
' whole collection behind a progress bar. AddNewCharacteristicDataToRows inserts one row after the
' row whose UID equals the data's LastUID. Remove and Modify find rows by UID together with the
' strings GetAxisLetterStringFromPcdId returns for the PcdId, and UpdateCmdCounterForRows
' renumbers all rows in their current order. Every filled row keeps its data object in Tag, and
' K-key columns are filled by column name and then checked for mandatory values through gMyKeyList
' using the header text. Option Compare Text makes every string =, <> and column-name test below
' case-insensitive.
Option Compare Text

Imports PcdWeldetro_ObjectLibrary
Imports WeldetroKeyConfig.modGenericFunctions

Partial Public Class frmMain

#Region "DataGrid and DataTab"

    ''' <summary>
    ''' Removes the characteristics grid's columns along with its rows, but only the part grid's
    ''' rows. The named columns ("CmdCounter", "UID", "K2001", ...) must be rebuilt before either
    ''' fill method runs again, because both address cells by column name.
    ''' </summary>
    Public Sub RemoveAllItemsFromBothDataGrids()
        dgvCharacteristicsData.Rows.Clear()
        dgvCharacteristicsData.Columns.Clear()
        dgvPartData.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Empties the grids for new input while keeping their layout: part rows stay with blank
    ''' values, and characteristic rows are dropped but their columns stay.
    ''' </summary>
    Private Sub ClearDataGridView()
        ClearPartDataGridView()
        ClearCharacteristicDataGridView()
    End Sub

    Private Sub ClearPartDataGridView()
        ' Only the second column (index 1) is reset, in both value and error text, so any text in
        ' the other columns of each part row survives.
        For Each dgvRow As System.Windows.Forms.DataGridViewRow In dgvPartData.Rows
            dgvRow.Cells.Item(1).Value = ""
            dgvRow.Cells.Item(1).ErrorText = ""
        Next
    End Sub

    Private Sub ClearCharacteristicDataGridView()
        dgvCharacteristicsData.Rows.Clear()
        ' Refresh repaints the grid at once so the emptied grid shows before any later
        ' long-running work.
        dgvCharacteristicsData.Refresh()
    End Sub

    ''' <summary>
    ''' Appends rows after any that already exist, so callers that want a fresh grid clear it first.
    ''' If the list is Nothing, no row is added and the status message set above stays shown. Any
    ''' exception, such as a non-numeric Nominal reaching CDbl, ends the whole fill in the Catch
    ''' block, and rows added up to that point remain in the grid.
    ''' </summary>
    Private Sub FillCharacteristicDataGridWith(ByVal characteristicDataList As CollectionCharacteristicsData)
        Try
            gLogManager.Print("Filling dimension data into data grid...")
            Dim resortPercent As Integer
            Dim columnCounter As Integer
            ' intSortType is handed to ConvertCmdTypeToPicture, and its value afterwards becomes
            ' the picture cell's SortType, so icon sorting follows the command type.
            Dim intSortType As Integer

            'Set cursor and show explanation text.
            UpdateStatusMessage(gRM.GetString("sFillCharDataIntoDataGridView") & "...")

            'Create DefinedFieldContents-object for optional defined fields
            Dim oCollDFC As New CollectionDefinedFieldContents

            If Not characteristicDataList Is Nothing Then
                ' The window is locked for the whole loop; both the normal end and the Catch block
                ' unlock it again.
                LockDownMainWindow()
                ' The bar counts every item, including those skipped for CmdCounter 0, so it
                ' always reaches Maximum. With 4 items the status reads 25%, 50%, 75% and 100%.
                MyProgressBar.Maximum = characteristicDataList.Count
                MyProgressBar.Value = 0
                MyProgressBar.Visible = True
                For Each charData As classCharacteristicData In characteristicDataList
                    MyProgressBar.Value += 1
                    ' In VB, / is floating division, so 1 of 3 gives 33.33 and CInt makes it 33,
                    ' while 2 of 3 gives 66.67 and becomes 67.
                    resortPercent = CInt((MyProgressBar.Value / MyProgressBar.Maximum) * 100)
                    UpdateStatusMessage(gRM.GetString("sFillCharDataIntoDataGridView") & " (" & resortPercent.ToString & "%)...")
                    ' DoEvents lets the form process its message queue during the loop, so the
                    ' status text and progress bar can repaint while rows are added.
                    Application.DoEvents()

                    ' Items with CmdCounter 0 get no row at all, so they also get no mandatory
                    ' check and add nothing to the error count.
                    If charData.CmdCounter <> 0 Then
                        ' Rows.Add returns the index of the new row, and the row is then fetched
                        ' by that index to be filled.
                        Dim newRowIndex As Integer = dgvCharacteristicsData.Rows.Add()
                        Dim characteristicsRow As System.Windows.Forms.DataGridViewRow = dgvCharacteristicsData.Rows(newRowIndex)

                        'Explicit added for resorting the icons
                        If Not TypeOf characteristicsRow.Cells(2) Is ImageCell Then characteristicsRow.Cells(2) = New ImageCell

                        With characteristicsRow
                            .Cells("CmdCounter").Value = charData.CmdCounter
                            .Cells("UID").Value = charData.UID
                            .Cells("CmdTypePicture").Value = ConvertCmdTypeToPicture(charData.CmdType, intSortType)
                            ' The DirectCast works because the CmdTypePicture column's cells are
                            ' ImageCells (its template, else column index 2 is swapped just above).
                            DirectCast(.Cells("CmdTypePicture"), ImageCell).SortType = intSortType
                            .Cells("PcdId").Value = charData.PcdId
                            .Cells("Nominal").Value = charData.Nominal
                            .Cells("UTol").Value = charData.UTol
                            .Cells("LTol").Value = charData.LTol
                            ' Rows from a full fill are marked with FileNumber "ALL", and
                            ' OrderInFile takes the displayed text of the counter. For example,
                            ' CmdCounter 7 gives "7".
                            .Cells("FileNumber").Value = "ALL"
                            .Cells("OrderInFile").Value = CStr(.Cells("CmdCounter").FormattedValue)
                            ' The data object rides along in Tag, so later code can get back from
                            ' a grid row to its source object.
                            .Tag = charData

                            gLogManager.Print("CmdCounter = " & charData.CmdCounter.ToString() & ",PcdId = " & charData.PcdId & ",Nominal = " & charData.Nominal & ",UTol = " & charData.UTol & ",LTol = " & charData.LTol)

                            ' Reset for each row. Cells enumerate in column order, so the counter
                            ' stays equal to the current cell's column index and picks that
                            ' column's header for the mandatory lookup below.
                            columnCounter = 0
                            ' Put data into cells
                            For Each characteristicsCell As System.Windows.Forms.DataGridViewCell In characteristicsRow.Cells
                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2001") Then
                                    characteristicsCell.Value = charData.PcdId
                                    ' Only the K2001 cell goes through verifyCellValueForCharData,
                                    ' by row and column index, right after its value is set.
                                    verifyCellValueForCharData(characteristicsCell.RowIndex, characteristicsCell.ColumnIndex)
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2002") Then
                                    ' When the K2002 key is set to come from the part comment, the
                                    ' stored value is used unchanged. Otherwise the value is PcdId
                                    ' followed by the features joined with dots, e.g. PcdId "P1"
                                    ' and Feat1 "X" give "P1.X".
                                    If gMyKeyList.Search("K2002").WhereFrom = classKeyField.EnumWhereFromValues.PCD_COMMENT.ToString Then
                                        characteristicsCell.Value = charData.K2002
                                    ElseIf charData.Feat1 <> "" And charData.Feat2 <> "" And charData.Feat3 <> "" Then
                                        ' The features are compared with "" using And, so all
                                        ' tests run. A Nothing feature counts as empty, because VB
                                        ' treats Nothing and "" as equal strings.
                                        characteristicsCell.Value = charData.PcdId & "." & charData.Feat1 & "." & charData.Feat2 & "." & charData.Feat3
                                    ElseIf charData.Feat1 <> "" And charData.Feat2 <> "" And charData.Feat3 = "" Then
                                        characteristicsCell.Value = charData.PcdId & "." & charData.Feat1 & "." & charData.Feat2
                                    ElseIf charData.Feat1 <> "" And charData.Feat2 = "" And charData.Feat3 = "" Then
                                        characteristicsCell.Value = charData.PcdId & "." & charData.Feat1
                                    Else
                                        ' Reached also when Feat1 is empty but Feat2 is not. For
                                        ' example, PcdId "P1" with Feat1 "" and Feat2 "Y" gives
                                        ' just "P1".
                                        characteristicsCell.Value = charData.PcdId
                                    End If

                                End If

                                'K2004 Method of measurement
                                'Default value in xml is 0
                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2004") Then
                                    ' The file name is built from the predefined-value folder, the
                                    ' key and the current language. For example, folder D and
                                    ' language "en" give D\K2004.en.xml. The file is read again
                                    ' for every row that has this column.
                                    Dim strXMLFullPath As String = My.Settings.strPredefinedValuePath & "\" & "K2004" & "." & gsLanguage & ".xml"
                                    oCollDFC = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strXMLFullPath)
                                    ' Entry 0 of the file is taken as the value, and the cell
                                    ' shows it as "value | description".
                                    Dim myDefinedFieldContents As classDefinedFieldContent = CType(oCollDFC(0), classDefinedFieldContent)
                                    characteristicsCell.Value = myDefinedFieldContents.Value.ToString & " | " & myDefinedFieldContents.Description
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2005") Then
                                    characteristicsCell.Value = charData.K2005
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2009") Then
                                    characteristicsCell.Value = fctGetK2009Value(charData.CmdType)
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2022") Then
                                    characteristicsCell.Value = charData.K2022
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2404") Then
                                    characteristicsCell.Value = charData.K2404
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2101") Then
                                    characteristicsCell.Value = charData.Nominal
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2110") Then
                                    ' Both strings go through CDbl, which parses with the current
                                    ' culture. The lower limit is Nominal plus LTol, so Nominal
                                    ' "10" and LTol "-0.2" give 9.8, passed on with CInt(K2022) as
                                    ' the second argument.
                                    characteristicsCell.Value = fctFormatDoubleAsString(CDbl(charData.Nominal) + CDbl(charData.LTol), CInt(charData.K2022))
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2111") Then
                                    ' The upper limit is built the same way: Nominal "10" and UTol
                                    ' "0.3" give 10.3.
                                    characteristicsCell.Value = fctFormatDoubleAsString(CDbl(charData.Nominal) + CDbl(charData.UTol), CInt(charData.K2022))
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2112") Then
                                    characteristicsCell.Value = charData.LTol
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2113") Then
                                    characteristicsCell.Value = charData.UTol
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2120") Then
                                    characteristicsCell.Value = fctSelectTypeOfLimit(charData.CmdType)
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2121") Then
                                    Dim strXMLFullPath As String = My.Settings.strPredefinedValuePath & "\" & "K2121" & "." & gsLanguage & ".xml"
                                    oCollDFC = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strXMLFullPath)
                                    ' Unlike K2004, entry 1 (the second one) is used here. A file
                                    ' with fewer than two entries throws, and the Catch block then
                                    ' ends the fill.
                                    Dim myDefinedFieldContents As classDefinedFieldContent = CType(oCollDFC(1), classDefinedFieldContent)
                                    characteristicsCell.Value = myDefinedFieldContents.Value.ToString & " | " & myDefinedFieldContents.Description
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2142") Then
                                    characteristicsCell.Value = charData.K2142
                                End If

                                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2213") Then
                                    characteristicsCell.Value = charData.Nominal
                                End If

                                '!mandatory check need to use here PcdWeldetro via english fieldname !!!
                                If (gMyKeyList.Search(dgvCharacteristicsData.Columns(columnCounter).HeaderText).Mandatory = True) Then
                                    ' Whitespace-only text counts as empty. Each empty mandatory
                                    ' cell adds one to the error count, and the status bar is
                                    ' updated at once.
                                    If (characteristicsCell.FormattedValue.ToString.Trim = "") Then
                                        characteristicsCell.ErrorText = gRM.GetString("sMandatoryField")
                                        IncreaseErrorCount()
                                        UpdateErrorCounterOnStatusbar()
                                    End If
                                End If

                                columnCounter += 1
                            Next
                        End With

                    End If

                Next
                ' The bar is reset, the window unlocked and the final error count shown only after
                ' every item is processed.
                MyProgressBar.Value = 0
                MyProgressBar.Visible = False
                UnlockMainWindow()
                UpdateErrorCounterOnStatusbar()
                UpdateStatusMessage("")
            End If
        Catch ex As Exception
            ' On failure, the bar, the cursors of the form and both grids, and the window lock are
            ' restored before the error is logged and shown.
            MyProgressBar.Value = 0
            MyProgressBar.Visible = False
            Cursor = Cursors.Default
            dgvCharacteristicsData.Cursor = Cursors.Default
            dgvPartData.Cursor = Cursors.Default
            gLogManager.Print("Filling dimension data into data grid failed: " & ex.ToString())
            UpdateStatusMessage(ex.Message)
            UnlockMainWindow()
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one row right after the last row whose UID equals chardata.LastUID. If no row
    ''' matches, the index stays -1 and the row goes to position 0. For example, a match at rows 1
    ''' and 3 inserts at 4. Unlike the full fill, there is no Try block here, rows with CmdCounter 0
    ''' are not skipped, stored FileNumber and OrderInFile are used, and stored K2001 and K2002
    ''' values win.
    ''' </summary>
    Public Sub AddNewCharacteristicDataToRows(ByVal chardata As classCharacteristicData)
        Dim LastCharDataRowIndex As Integer = -1
        'Find last cmd with same fileNumber
        For Each chardatarow As DataGridViewRow In dgvCharacteristicsData.Rows
            ' The loop does not stop at the first match, so the last matching row decides the
            ' position.
            If chardatarow.Cells("UID").Value.ToString = chardata.LastUID Then
                LastCharDataRowIndex = chardatarow.Index
            End If
        Next

        ' Insert(index, 1) adds a single empty row at that index, which is then fetched and
        ' filled.
        dgvCharacteristicsData.Rows.Insert(LastCharDataRowIndex + 1, 1)
        Dim characteristicsRow As System.Windows.Forms.DataGridViewRow = dgvCharacteristicsData.Rows(LastCharDataRowIndex + 1)
        Dim intSortType As Integer

        'Explicit added for resorting the icons
        If Not TypeOf characteristicsRow.Cells(2) Is ImageCell Then characteristicsRow.Cells(2) = New ImageCell

        With characteristicsRow
            .Cells("CmdCounter").Value = chardata.CmdCounter
            .Cells("UID").Value = chardata.UID
            .Cells("CmdTypePicture").Value = ConvertCmdTypeToPicture(chardata.CmdType, intSortType)
            DirectCast(.Cells("CmdTypePicture"), ImageCell).SortType = intSortType
            .Cells("PcdId").Value = chardata.PcdId
            .Cells("Nominal").Value = chardata.Nominal
            .Cells("UTol").Value = chardata.UTol
            .Cells("LTol").Value = chardata.LTol
            .Cells("FileNumber").Value = chardata.FileNumber
            .Cells("OrderInFile").Value = chardata.OrderInFile
            .Tag = chardata

            ' Put data into cells
            Dim characteristicsColumnCounter As Integer = 0
            For Each characteristicsCell As System.Windows.Forms.DataGridViewCell In characteristicsRow.Cells
                'Mergeable columns 
                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2001") Then
                    ' A Nothing or empty stored K2001 falls back to PcdId. Comparing Nothing with
                    ' "" raises no error in VB, so using And here is harmless.
                    If chardata.K2001 IsNot Nothing And chardata.K2001 <> "" Then
                        characteristicsCell.Value = chardata.K2001
                    Else
                        characteristicsCell.Value = chardata.PcdId
                    End If
                End If

                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2002") Then
                    If chardata.K2002 IsNot Nothing And chardata.K2002 <> "" Then
                        characteristicsCell.Value = chardata.K2002
                    Else
                        ' If the stored K2002 is empty and Feat1 is empty too, no branch sets the
                        ' cell. It keeps the new row's empty value, which the mandatory check
                        ' below can then flag.
                        If chardata.Feat1 <> "" And chardata.Feat2 <> "" And chardata.Feat3 <> "" Then
                            characteristicsCell.Value = chardata.PcdId & "." & chardata.Feat1 & "." & chardata.Feat2 & "." & chardata.Feat3
                        ElseIf chardata.Feat1 <> "" And chardata.Feat2 <> "" And chardata.Feat3 = "" Then
                            characteristicsCell.Value = chardata.PcdId & "." & chardata.Feat1 & "." & chardata.Feat2
                        ElseIf chardata.Feat1 <> "" And chardata.Feat2 = "" And chardata.Feat3 = "" Then
                            characteristicsCell.Value = chardata.PcdId & "." & chardata.Feat1
                        End If
                    End If
                End If

                'K2004 Method of measurement

                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2004") Then
                    Dim oDFC As classDefinedFieldContent
                    Dim oCollDFC As CollectionDefinedFieldContents

                    'Create fullpath of Xml-File refering to language
                    Dim strXMLFullPath As String
                    strXMLFullPath = My.Settings.strPredefinedValuePath & "\" & "K2004" & "." & gsLanguage & ".xml"

                    'Deserialisation of xml
                    oCollDFC = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strXMLFullPath)
                    'Get the specific DefinedFieldContent
                    oDFC = CType(oCollDFC(0), classDefinedFieldContent)
                    'Write value into value- and desrciption cell
                    characteristicsCell.Value = oDFC.Value.ToString & " | " & oDFC.Description

                End If

                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2005") Then
                    characteristicsCell.Value = chardata.K2005
                End If

                'K2009 Examination type
                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2009") Then
                    characteristicsCell.Value = fctGetK2009Value(chardata.CmdType)
                End If

                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2022") Then
                    characteristicsCell.Value = chardata.K2022
                End If

                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2404") Then
                    characteristicsCell.Value = chardata.K2404
                End If

                'K2101 Actual value
                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2101") Then
                    characteristicsCell.Value = chardata.Nominal
                End If

                'K2110 Lower tolerance/limit { target + lower tolerance }
                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2110") Then
                    characteristicsCell.Value = fctFormatDoubleAsString(CDbl(chardata.Nominal) + CDbl(chardata.LTol), CInt(chardata.K2022))
                End If

                'K2111 Upper tolerance/limit { target + upper tolerance }
                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2111") Then
                    characteristicsCell.Value = fctFormatDoubleAsString(CDbl(chardata.Nominal) + CDbl(chardata.UTol), CInt(chardata.K2022))
                End If

                'K2112 Lower tolerance { target - lower tolerance }
                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2112") Then
                    characteristicsCell.Value = chardata.LTol
                End If

                'K2113 Upper tolerance { target + upper tolerance }
                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2113") Then
                    characteristicsCell.Value = chardata.UTol
                End If

                'K2120 Type of Limit
                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2120") Then
                    characteristicsCell.Value = fctSelectTypeOfLimit(chardata.CmdType)
                End If

                'K2121 Method of Calculation {Example: 1 (3-sigma method)}
                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2121") Then
                    Dim myDefinedFieldContents As classDefinedFieldContent
                    Dim myCollDFC As CollectionDefinedFieldContents

                    'Create fullpath of Xml-File refering to language
                    Dim strXMLFullPath As String
                    strXMLFullPath = My.Settings.strPredefinedValuePath & "\" & "K2121" & "." & gsLanguage & ".xml"

                    'Deserialisation of xml
                    myCollDFC = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strXMLFullPath)
                    'Get the specific DefinedFieldContent
                    myDefinedFieldContents = CType(myCollDFC(1), classDefinedFieldContent)                       'Index 1 = Default value {1 = 3sigma method )
                    'Write value into value- and desrciption cell
                    characteristicsCell.Value = myDefinedFieldContents.Value.ToString & " | " & myDefinedFieldContents.Description

                End If

                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2142") Then
                    characteristicsCell.Value = chardata.K2142
                End If

                If (dgvCharacteristicsData.Columns(characteristicsCell.ColumnIndex).Name = "K2213") Then
                    characteristicsCell.Value = chardata.Nominal
                End If

                '!mandatory check need to use here PcdWeldetro via english fieldname !!!
                If (gMyKeyList.Search(dgvCharacteristicsData.Columns(characteristicsColumnCounter).HeaderText).Mandatory = True) Then
                    If (characteristicsCell.FormattedValue().ToString().Trim() = "") Then
                        characteristicsCell.ErrorText = gRM.GetString("sMandatoryField")
                        IncreaseErrorCount()
                        UpdateErrorCounterOnStatusbar()
                    End If
                End If

                characteristicsColumnCounter += 1
            Next
        End With

    End Sub

    ''' <summary>
    ''' Removes every row whose UID matches and whose PcdId gives the same
    ''' GetAxisLetterStringFromPcdId result as the data's PcdId, so rows sharing a UID but differing
    ''' in that result stay.
    ''' </summary>
    Private Sub RemoveCharacteristicDataFromRows(ByVal charData As classCharacteristicData)
        For Each Datarow As DataGridViewRow In dgvCharacteristicsData.Rows.Cast(Of DataGridViewRow).ToList() ' a copy: Mono's row enumerator fails once a row is removed
            ' Both parts of the And are evaluated. The UID cell value is compared as an Object,
            ' late-bound, under Option Compare Text.
            If (Datarow.Cells("UID").Value = charData.UID And GetAxisLetterStringFromPcdId(Datarow.Cells("PcdID").Value.ToString()) = GetAxisLetterStringFromPcdId(charData.PcdId)) Then
                dgvCharacteristicsData.Rows.Remove(Datarow)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Overwrites each matching row found by the same UID and GetAxisLetterStringFromPcdId test as
    ''' the removal. The picture, CmdCounter, Tag and other K columns are left as they were, so Tag
    ''' still holds the object set when the row was created.
    ''' </summary>
    Private Sub ModifyCharacteristicDataOnRows(ByVal charData As classCharacteristicData)
        For Each Datarow As DataGridViewRow In dgvCharacteristicsData.Rows
            If (Datarow.Cells("UID").Value = charData.UID And GetAxisLetterStringFromPcdId(Datarow.Cells("PcdID").Value.ToString()) = GetAxisLetterStringFromPcdId(charData.PcdId)) Then
                Datarow.Cells("PcdID").Value = charData.PcdId
                Datarow.Cells("Nominal").Value = charData.Nominal
                Datarow.Cells("UTol").Value = charData.UTol
                Datarow.Cells("LTol").Value = charData.LTol
                Datarow.Cells("FileNumber").Value = charData.FileNumber
                Datarow.Cells("OrderInFile").Value = charData.OrderInFile

                ' K2001 and K2002 are written without a Contains check, so the grid must have both
                ' columns. The K21xx and K2213 columns below are optional.
                Datarow.Cells("K2001").Value = charData.K2001
                Datarow.Cells("K2002").Value = charData.K2002
                If dgvCharacteristicsData.Columns.Contains("K2101") Then Datarow.Cells("K2101").Value = charData.K2101
                If dgvCharacteristicsData.Columns.Contains("K2112") Then Datarow.Cells("K2112").Value = charData.K2112
                If dgvCharacteristicsData.Columns.Contains("K2113") Then Datarow.Cells("K2113").Value = charData.K2113
                If dgvCharacteristicsData.Columns.Contains("K2110") Then Datarow.Cells("K2110").Value = charData.K2110
                If dgvCharacteristicsData.Columns.Contains("K2111") Then Datarow.Cells("K2111").Value = charData.K2111
                ' A Nothing K2213 leaves the existing cell value in place, unlike the other
                ' optional keys, which are copied even when empty.
                If (dgvCharacteristicsData.Columns.Contains("K2213") = True And charData.K2213 IsNot Nothing) Then
                    Datarow.Cells("K2213").Value = charData.K2213
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Renumbers CmdCounter as 1, 2, 3, ... in the grid's current row order. For example, after a
    ''' sort the top row becomes 1. An empty grid leaves the bar at Maximum 0, and the loop does not
    ''' run.
    ''' </summary>
    Public Sub UpdateCmdCounterForRows()
        'Set cursor and show explanation text.
        LockDownMainWindow()
        Cursor = Cursors.WaitCursor
        Dim resortPercent As Integer

        MyProgressBar.Maximum = dgvCharacteristicsData.Rows.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        UpdateStatusMessage(gRM.GetString("sResortingCmdCounterOfCharData") & "...")

        Dim chardatacounter As Integer = 0
        For Each chardatarow As DataGridViewRow In dgvCharacteristicsData.Rows
            MyProgressBar.Value += 1
            resortPercent = CInt((MyProgressBar.Value / MyProgressBar.Maximum) * 100)
            UpdateStatusMessage(gRM.GetString("sResortingCmdCounterOfCharData") & " (" & resortPercent.ToString & "%)...")
            chardatacounter += 1
            ' Only CmdCounter changes here; OrderInFile, FileNumber and the Tag objects are left
            ' untouched.
            chardatarow.Cells("CmdCounter").Value = chardatacounter
        Next
        UpdateStatusMessage("")
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False


        ' The cursor and window lock are restored only after all rows are numbered.
        Cursor = Cursors.Default
        UnlockMainWindow()
    End Sub

#End Region

End Class
