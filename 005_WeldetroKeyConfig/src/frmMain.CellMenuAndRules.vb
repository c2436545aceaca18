' Handles the characteristics grid's cell context menu. It chooses which items the menu shows for
' the clicked column, copies one cell's value into all rows, empty rows or marked rows, and fills
' K2001 or K2002 for selected rows from either the default rule or the GM rule. Each bulk action
' runs the same way: it locks the window, sizes the progress bar and updates a percent status
' message on every step. It re-verifies each changed cell through
' verifySingleCellValueChangeForCharData, then restores the UI and sets the dirty flag. The
' handlers share myMouseLocation (the cell the menu was opened on), gValidateManualInput,
' collFileNumber and IsFileDirty. Option Compare Text makes every string comparison here
' case-insensitive, including the column-name tests.
Option Compare Text

Imports PcdWeldetro_ObjectLibrary
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Class Level Variables"

#End Region

#Region "Win Api Declaration"
#End Region

#Region "Context Menu Actions"

    ''' <summary>
    ''' Runs just before the menu opens and relies on myMouseLocation already holding the cell under
    ''' the mouse. Every later handler reads that same location, so a cancelled menu also means none
    ''' of them runs for that cell.
    ''' </summary>
    Private Sub ContextMenuCellValue_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuCellValue.Opening
        ' Header cells (the menu is also the grid's, see SetupContextMenus) and read-only columns get no menu at all.
        If myMouseLocation Is Nothing OrElse myMouseLocation.RowIndex < 0 OrElse myMouseLocation.ColumnIndex < 0 OrElse dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).ReadOnly = True Then
            e.Cancel = True
        Else
            'v1.2
            If dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name = "K2001" Or _
               dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name = "K2002" Then
                ' This branch and the final Else set the same state, so OrderInFile is the only
                ' column whose copy commands differ.
                menuForAll.Enabled = True
                menuForAllEmpty.Enabled = True
                menuForAllMarked.Enabled = True
            ElseIf dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name = "OrderInFile" Then
                ' OrderInFile is not copied directly; the FileNumber copy commands number it
                ' instead.
                menuForAll.Enabled = False
                menuForAllEmpty.Enabled = False
                menuForAllMarked.Enabled = False
            Else
                menuForAll.Enabled = True
                menuForAllEmpty.Enabled = True
                menuForAllMarked.Enabled = True
            End If
            'v1.4
            If dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name = "K2001" Then
                ' The duplicate check is offered only on K2001; VerifyDuplicationsForK2001 is also
                ' called automatically after bulk edits of that column.
                menuCheckDuplicationedItems.Visible = True
            Else
                menuCheckDuplicationedItems.Visible = False
            End If
            'v2.1
            If dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name = "K2001" Or _
               dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name = "K2002" Then
                ' The separator and the rule item appear only together, and only on the two key
                ' columns that the rule handlers below know how to fill.
                menuSepCreateValue.Visible = True
                menuApplyK2001Rule.Visible = True
            Else
                menuSepCreateValue.Visible = False
                menuApplyK2001Rule.Visible = False
            End If
        End If
    End Sub

    'v1.2
    Private Sub dgvContext_TextCol_ValueForAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuForAll.Click
        ' Copies the clicked cell's formatted text into the same column of every other row,
        ' re-verifying each row against its previous text. For the FileNumber column every row
        ' ends up in one file, so OrderInFile becomes the row position. For example, with four
        ' rows and row 2 clicked, OrderInFile becomes 1, 2, 3, 4.
        Dim rowIdx As Integer
        Dim origValue As String
        Dim colIndex As Integer
        Dim oldValue As String

        Dim percent As Integer
        LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor
        'v1.6: Percentage progress
        MyProgressBar.Maximum = dgvCharacteristicsData.Rows.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        ' The source text is captured once before the loop, so rows written later cannot change
        ' what is copied.
        origValue = dgvCharacteristicsData.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex).FormattedValue
        colIndex = myMouseLocation.ColumnIndex
        Try
            For rowIdx = 0 To dgvCharacteristicsData.Rows.Count - 1
                'v1.6: Percentage progress
                MyProgressBar.value += 1
                percent = CInt(MyProgressBar.Value / MyProgressBar.Maximum * 100)
                UpdateStatusMessage(gRM.GetString("sSettingValueForAll") & " (" & percent.ToString & "%)...")
                ' The clicked row already holds the value, so it is neither rewritten nor
                ' re-verified.
                If rowIdx <> myMouseLocation.RowIndex Then
                    oldValue = dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).FormattedValue.ToString
                    'v2.0
                    If dgvCharacteristicsData.Columns(colIndex).Name = "FileNumber" Then
                        dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).Value = origValue
                        'v2.2
                        dgvCharacteristicsData.Rows(rowIdx).Cells("OrderInFile").Value = rowIdx + 1
                    Else
                        dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).Value = origValue
                    End If
                    ' The old formatted text is handed over so the verification can compare it
                    ' with the newly written value.
                    verifySingleCellValueChangeForCharData(rowIdx, colIndex, oldValue)
                ElseIf dgvCharacteristicsData.Columns(colIndex).Name = "FileNumber" Then
                    ' The clicked row keeps its file number but still needs its position, so the
                    ' numbering has no gap.
                    dgvCharacteristicsData.Rows(rowIdx).Cells("OrderInFile").Value = rowIdx + 1
                End If
            Next
        Catch ex As Exception
            ' On an exception the UI is restored here and again after End Try. The method then
            ' still runs the duplicate check and marks the file dirty, even though some rows were
            ' already changed.
            gLogManager.Print("[Exception Error] Exception is thrown in ValueForAll.Click in frmMain, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            UpdateStatusMessage("")
            'v1.6: Percentage progress
            MyProgressBar.Value = 0
            MyProgressBar.Visible = False
            Me.Cursor = Cursors.Default
            UnlockMainWindow()
        End Try
        ' Lets pending window messages, such as repainting of the grid, run before the status text
        ' is cleared.
        Application.DoEvents()
        UpdateStatusMessage("")
        'v1.6: Percentage progress
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()
        'v1.4
        If gValidateManualInput = True Then
            ' The K2001 duplicate check runs once after all rows are written, and only when
            ' manual-input validation is on.
            If dgvCharacteristicsData.Columns(colIndex).Name = "K2001" Then
                VerifyDuplicationsForK2001()
            End If
        End If
        SetFileDirty(True)
        UpdateErrorCounterOnStatusbar()
    End Sub


    'v1.2
    Private Sub dgvContext_TextCol_ValueForAllMarked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuForAllMarked.Click
        ' Copies the clicked cell's raw Value, not its formatted text, into other rows whose cell
        ' in this column is selected. Every other row is still re-verified, even when nothing was
        ' written to it. For FileNumber, copied rows first get provisional positions 1, 2, 3 in
        ' grid order, and after the loop every file is renumbered.
        Dim rowIdx As Integer
        Dim origValue As String
        Dim colIndex As Integer
        Dim oldValue As String
        Dim posCounter As Integer

        Dim percent As Integer
        Dim filename As String
        Dim i, j As Integer


        LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor
        'v1.6: Percentage progress
        MyProgressBar.Maximum = dgvCharacteristicsData.Rows.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        origValue = dgvCharacteristicsData.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex).Value
        colIndex = myMouseLocation.ColumnIndex
        'v2.2
        posCounter = 0
        'v1.4
        For rowIdx = 0 To dgvCharacteristicsData.Rows.Count - 1
            'v1.6: Percentage progress
            MyProgressBar.value += 1
            percent = CInt(MyProgressBar.Value / MyProgressBar.Maximum * 100)
            UpdateStatusMessage(gRM.GetString("sSettingValueForAllMarked") & " (" & percent.ToString & "%)...")
            If rowIdx <> myMouseLocation.RowIndex Then
                oldValue = dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).FormattedValue.ToString
                ' This tests selection of the single cell, not of the whole row, so a marked block
                ' of cells in one column is enough.
                If dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).Selected = True Then
                    'v2.3    @02 so that you can use copy and paste to set the value for all marked cells
                    'v2.0
                    'v2.2
                    If dgvCharacteristicsData.Columns(colIndex).Name = "FileNumber" Then
                        filename = dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).Value.ToString
                        dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).Value = origValue
                        ' This position is only provisional; the renumbering after the loop
                        ' overwrites it for every row whose file number is in the list.
                        dgvCharacteristicsData.Rows(rowIdx).Cells("OrderInFile").Value = posCounter + 1
                        posCounter = posCounter + 1
                    Else
                        dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).Value = origValue
                    End If
                End If

                verifySingleCellValueChangeForCharData(rowIdx, colIndex, oldValue)

            End If
        Next
        Application.DoEvents()
        UpdateStatusMessage("")
        'v1.6: Percentage progress
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()

        'v1.4
        If dgvCharacteristicsData.Columns(colIndex).Name = "K2001" And gValidateManualInput = True Then
            ' The duplicate check belongs to the K2001 branch, so the FileNumber renumbering and
            ' the duplicate check never both run.
            VerifyDuplicationsForK2001()
        ElseIf dgvCharacteristicsData.Columns(colIndex).Name = "FileNumber" Then
            'v2.2: reset the OrderInFile
            ' Until a file number is typed in (CellValidating), the column's own items are the list.
            If collFileNumber Is Nothing Then collFileNumber = CType(dgvCharacteristicsData.Columns("FileNumber"), DataGridViewComboBoxColumn).Items.Cast(Of String).ToArray()
            ' Every known file number is handled in turn, and the rows carrying it are numbered
            ' from 1 in grid order. For example, with files A and B and rows A, B, A, OrderInFile
            ' becomes 1, 1, 2. A row whose file number is not in the list keeps the value it had.
            ' The match follows Option Compare Text, so it ignores case.
            For j = 0 To collFileNumber.Length - 1
                ' Each file's numbering restarts at 1.
                posCounter = 0
                For i = 0 To dgvCharacteristicsData.Rows.Count - 1
                    If dgvCharacteristicsData.Rows(i).Cells("FileNumber").Value = collFileNumber(j) Then
                        dgvCharacteristicsData.Rows(i).Cells("OrderInFile").Value = posCounter + 1
                        posCounter = posCounter + 1
                    End If
                Next
            Next
        End If
        SetFileDirty(True)
        UpdateErrorCounterOnStatusbar()
    End Sub

    'v1.2
    Private Sub dgvContext_TextCol_ValueForAllEmpty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuForAllEmpty.Click
        ' Writes the clicked cell's raw Value into every row of the column whose formatted text is
        ' empty, and re-verifies only those rows. The clicked row is not skipped, but it changes
        ' only if it was empty itself.
        Dim rowIdx As Integer
        Dim origValue As String
        Dim colIndex As Integer
        Dim oldValue As String
        Dim percent As Integer

        LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor
        'v1.6: Percentage progress
        MyProgressBar.Maximum = dgvCharacteristicsData.Rows.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        origValue = dgvCharacteristicsData.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex).Value
        colIndex = myMouseLocation.ColumnIndex
        For rowIdx = 0 To dgvCharacteristicsData.Rows.Count - 1
            'v1.6: Percentage progress
            MyProgressBar.value += 1
            percent = CInt(MyProgressBar.Value / MyProgressBar.Maximum * 100)
            UpdateStatusMessage(gRM.GetString("sSettingValueForAllEmpty") & " (" & percent.ToString & "%)...")
            oldValue = dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).FormattedValue.ToString
            ' Blank detection uses the formatted text, so a cell whose display is empty counts as
            ' empty whatever its underlying value.
            If dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).FormattedValue = "" Then
                dgvCharacteristicsData.Rows(rowIdx).Cells(colIndex).Value = origValue
                verifySingleCellValueChangeForCharData(rowIdx, colIndex, oldValue)
            End If
        Next
        Application.DoEvents()
        UpdateStatusMessage("")
        'v1.6: Percentage progress
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()
        'v1.4
        If gValidateManualInput = True Then
            If dgvCharacteristicsData.Columns(colIndex).Name = "K2001" Then
                VerifyDuplicationsForK2001()
            End If
        End If
        SetFileDirty(True)
        UpdateErrorCounterOnStatusbar()
    End Sub

    'v1.4
    Private Function ItemDuplicatedInList(ByVal item As String, ByVal ItemsList As ArrayList) As Boolean
        ' Returns True when the item occurs at least twice, because an item that is already in the
        ' list counts itself once. Matching ignores case under Option Compare Text, so "a" in
        ' {"A", "b", "a"} counts 2 and gives True.
        Dim counter As Integer = 0
        Dim i As Integer
        For i = 0 To ItemsList.Count - 1
            If item = ItemsList(i) Then
                counter = counter + 1
            End If
        Next
        Return (counter > 1)
    End Function

    ''' <summary>
    ''' For each fully selected row, writes the row's PcdId formatted text into K2001 and
    ''' re-verifies it. The progress maximum is SelectedRows.Count, which matches the rows the loop
    ''' visits because both use whole-row selection.
    ''' </summary>
    Private Sub ApplyDefaultRuleForK2001()
        Dim rowIdx As Integer
        Dim activeCell As DataGridViewCell
        Dim oldValue As String
        Dim percent As Integer
        Dim colPcdId As String

        Me.LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor
        'v1.6: Percentage progress
        MyProgressBar.Maximum = dgvCharacteristicsData.SelectedRows.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        For rowIdx = 0 To dgvCharacteristicsData.Rows.Count - 1
            If dgvCharacteristicsData.Rows(rowIdx).Selected = True Then
                'v1.6: Percentage progress
                MyProgressBar.value += 1
                percent = CInt(MyProgressBar.Value / MyProgressBar.Maximum * 100)
                UpdateStatusMessage(gRM.GetString("sApplyingDefaultRuleForK2001") & " (" & percent.ToString & "%)...")
                'v1.4
                colPcdId = dgvCharacteristicsData.Rows(rowIdx).Cells("PcdId").FormattedValue.ToString
                activeCell = dgvCharacteristicsData.Rows(rowIdx).Cells("K2001")
                oldValue = activeCell.FormattedValue.ToString
                activeCell.Value = colPcdId
                verifySingleCellValueChangeForCharData(activeCell.RowIndex, activeCell.ColumnIndex, oldValue)
            End If
        Next
        Application.DoEvents()
        UpdateStatusMessage("")
        'v1.6: Percentage progress
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()
        'v1.4
        If gValidateManualInput = True Then
            ' Copied PcdIds may repeat across rows, so the duplicate check runs over the column
            ' once all selected rows are written.
            VerifyDuplicationsForK2001()
        End If
        SetFileDirty(True)
    End Sub

    ''' <summary>
    ''' Joins PcdId with the leading non-empty Feat parts using dots. PcdId "P1" with Feat1 "A",
    ''' Feat2 "B" and Feat3 "" gives "P1.A.B". Any gap gives an empty string: Feat1 empty, Feat2
    ''' empty while Feat3 is set, or Feat1 empty while a later part is set. Callers treat that empty
    ''' string as no change.
    ''' </summary>
    Private Function CreateK2002String(ByVal charData As classCharacteristicData) As String
        Dim K2002Value As String = String.Empty
        'v2.7
        'correction if Feat1 = "" or Feat2 = "" or Feat3 = "" results in unclear value
        If charData.Feat1 <> "" And charData.Feat2 <> "" And charData.Feat3 <> "" Then
            K2002Value = charData.PcdId & "." & charData.Feat1 & "." & charData.Feat2 & "." & charData.Feat3
        ElseIf charData.Feat1 <> "" And charData.Feat2 <> "" And charData.Feat3 = "" Then
            K2002Value = charData.PcdId & "." & charData.Feat1 & "." & charData.Feat2
        ElseIf charData.Feat1 <> "" And charData.Feat2 = "" And charData.Feat3 = "" Then
            K2002Value = charData.PcdId & "." & charData.Feat1
        End If
        Return (K2002Value)
    End Function

    ''' <summary>
    ''' Fills K2002 for each fully selected row from the characteristic data held in the row's Tag.
    ''' A row whose parts give no value keeps its old K2002. Unlike the K2001 rules, cells are
    ''' written here without per-cell verification or a duplicate check.
    ''' </summary>
    Private Sub ApplyDefaultRuleForK2002()
        Dim rowIdx As Integer
        Dim dataCutomerItemData As classCharacteristicData
        Dim K2002Value As String
        Dim percent As Integer

        LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor
        'v1.6: Percentage progress
        MyProgressBar.Maximum = dgvCharacteristicsData.SelectedRows.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True

        For rowIdx = 0 To dgvCharacteristicsData.Rows.Count - 1
            If dgvCharacteristicsData.Rows(rowIdx).Selected = True Then
                'v1.6: Percentage progress
                MyProgressBar.value += 1
                percent = CInt(MyProgressBar.Value / MyProgressBar.Maximum * 100)
                UpdateStatusMessage(gRM.GetString("sApplyingDefaultRuleForK2002") & " (" & percent.ToString & "%)...")
                ' The row's Tag is expected to hold a classCharacteristicData; CType throws for
                ' any other type.
                dataCutomerItemData = CType(dgvCharacteristicsData.Rows(rowIdx).Tag, classCharacteristicData)
                K2002Value = CreateK2002String(dataCutomerItemData)
                If Not K2002Value = String.Empty Then
                    dgvCharacteristicsData.Rows(rowIdx).Cells("K2002").Value = K2002Value
                End If
            End If
        Next
        Application.DoEvents()
        UpdateStatusMessage("")
        'v1.6: Percentage progress
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()
        SetFileDirty(True)
    End Sub

    ''' <summary>
    ''' Dispatches on the name of the column the menu was opened on; any other column does nothing.
    ''' </summary>
    Private Sub dgvContext_TextCol_ApplyDefaultRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuDefaultRule.Click
        'v1.2, applyDefaultRule commands are for K2001 and K2002
        If dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name() = "K2001" Then
            ApplyDefaultRuleForK2001()
        ElseIf dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name() = "K2002" Then
            ApplyDefaultRuleForK2002()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Only records the flag in IsFileDirty; every bulk edit in this file calls it with True when
    ''' it finishes.
    ''' </summary>
    Sub SetFileDirty(ByVal isDirty As Boolean)
        IsFileDirty = isDirty
    End Sub

    ''' <summary>
    ''' Derives a dimension ID from PcdId, which both GM rules slice by character position.
    ''' </summary>
    Private Function GetDimensionID(ByVal row As DataGridViewRow) As String

        Dim FullIDName As String
        Dim data As classCharacteristicData

        FullIDName = row.Cells("PcdId").FormattedValue.ToString
        ' Everything up to the last dot of PcdId is the dimension ID, so "DIM1.X" gives "DIM1". A
        ' PcdId with no dot is used whole.
        If FullIDName.LastIndexOf(".") >= 0 Then
            GetDimensionID = FullIDName.Substring(0, FullIDName.LastIndexOf("."))
        Else
            GetDimensionID = FullIDName
        End If


        ' Rows created from an FCF command take Feat1 as the dimension ID, replacing the value
        ' derived from PcdId.
        data = CType(row.Tag, classCharacteristicData)
        If data.FromFCFCommand = True Then
            GetDimensionID = data.Feat1
        End If

    End Function


    ''' <summary>
    ''' Reads the characteristic type from the classCharacteristicData held in the row's Tag.
    ''' </summary>
    Private Function GetCharacteristicType(ByVal row As DataGridViewRow) As CharacteristicTypeEnum
        'v2.2
        Dim data As classCharacteristicData
        data = CType(row.Tag, classCharacteristicData)
        GetCharacteristicType = data.CharacteristicType
    End Function

    ''' <summary>
    ''' GM rule for K2001: for each fully selected row it takes the first 10 characters of the
    ''' dimension ID and passes them with the row's characteristic type to UpdateCharacteristicType.
    ''' It then writes K2001Value to the cell and re-verifies it. A dimension ID shorter than 10
    ''' characters leaves K2001Value empty, so the cell is cleared.
    ''' </summary>
    Private Sub ApplyGMRuleForK2001()
        Dim rowIdx As Integer
        Dim activeCell As DataGridViewCell
        Dim oldValue As String
        Dim dimension As String
        Dim charType As CharacteristicTypeEnum
        Dim K2001Value As String
        Dim percent As Integer
        Dim CharCoderGen As PcdWeldetro_ObjectLibrary.CharacteristicCodeGenerator

        Me.LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor
        'v1.6: Percentage progress
        MyProgressBar.Maximum = dgvCharacteristicsData.SelectedRows.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        For rowIdx = 0 To dgvCharacteristicsData.Rows.Count - 1
            If dgvCharacteristicsData.Rows(rowIdx).Selected = True Then
                'v1.6: Percentage progress
                MyProgressBar.value += 1
                percent = CInt(MyProgressBar.Value / MyProgressBar.Maximum * 100)
                UpdateStatusMessage(gRM.GetString("sApplyingGMRuleForK2001") & " (" & percent.ToString & "%)...")
                ' Get dimension ID and Characteristic type
                dimension = GetDimensionID(dgvCharacteristicsData.Rows(rowIdx))
                charType = GetCharacteristicType(dgvCharacteristicsData.Rows(rowIdx))
                K2001Value = String.Empty
                ' "ABCDEFGHIJ_K" gives "ABCDEFGHIJ"; an ID of exactly 10 characters is used whole.
                If dimension.Length >= 10 Then ' only first 10 characters.
                    K2001Value = dimension.Substring(0, 10)
                    CharCoderGen = New PcdWeldetro_ObjectLibrary.CharacteristicCodeGenerator
                    CharCoderGen.UpdateCharacteristicType(K2001Value, charType)
                End If

                activeCell = dgvCharacteristicsData.Rows(rowIdx).Cells("K2001")
                oldValue = activeCell.FormattedValue.ToString

                ' This write happens for every selected row, including those left empty above, so
                ' an old K2001 is overwritten with an empty string.
                activeCell.Value = K2001Value

                verifySingleCellValueChangeForCharData(activeCell.RowIndex, activeCell.ColumnIndex, oldValue)
            End If
        Next
        Application.DoEvents()
        UpdateStatusMessage("")
        'v1.6: Percentage progress
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()
        'v1.4
        If gValidateManualInput = True Then
            VerifyDuplicationsForK2001()
        End If
        SetFileDirty(True)
    End Sub
    'v2.1
    Private Sub ApplyGMRuleForK2002()
        ' GM rule for K2002: accepts only dimension IDs of at least 12 characters with "_" at
        ' index 10. It joins three parts with spaces: the feature description of the first five
        ' characters, characters 1 to 5, and everything from index 11, with underscores in the
        ' last two parts turned into spaces and then trimmed. For "ABC_DEFGHI_XY_Z" the result is
        ' the description of "ABC_D", then "BC DE", then "XY Z". Any other row gets an empty
        ' K2002.
        Dim rowIdx As Integer
        Dim activeCell As DataGridViewCell
        Dim dimension As String
        Dim charType As CharacteristicTypeEnum
        Dim K2002Value As String
        Dim textCode As String
        Dim partNumber As String
        Dim percent As Integer
        Dim CharCoderGen As PcdWeldetro_ObjectLibrary.CharacteristicCodeGenerator
        Dim textTest As Char

        Me.LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor
        'v1.6: Percentage progress
        MyProgressBar.Maximum = dgvCharacteristicsData.SelectedRows.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        For rowIdx = 0 To dgvCharacteristicsData.Rows.Count - 1
            If dgvCharacteristicsData.Rows(rowIdx).Selected = True Then
                'v1.6: Percentage progress
                MyProgressBar.value += 1
                percent = CInt(MyProgressBar.Value / MyProgressBar.Maximum * 100)
                UpdateStatusMessage(gRM.GetString("sApplyingGMRuleForK2002") & " (" & percent.ToString & "%)...")

                dimension = GetDimensionID(dgvCharacteristicsData.Rows(rowIdx))
                charType = GetCharacteristicType(dgvCharacteristicsData.Rows(rowIdx))
                K2002Value = String.Empty

                If dimension.Length >= 12 Then
                    'selection only for GM format DimensionID (datamodell)
                    textTest = dimension.Chars(10)
                    ' Index 10 is the 11th character, so the text after the separator starts at
                    ' index 11.
                    If CStr(textTest) = "_" Then
                        CharCoderGen = New PcdWeldetro_ObjectLibrary.CharacteristicCodeGenerator

                        textCode = CharCoderGen.GetFeatureDescription(dimension.Substring(0, 5))
                        partNumber = dimension.Substring(1, 5).Replace("_", " ").Trim
                        K2002Value = textCode & " " & partNumber & " " & dimension.Substring(11).Replace("_", " ").Trim

                    End If
                End If
                activeCell = dgvCharacteristicsData.Rows(rowIdx).Cells("K2002")
                ' Written without verifySingleCellValueChangeForCharData, and no duplicate check
                ' follows, unlike the K2001 rules.
                activeCell.Value = K2002Value
            End If
        Next
        Application.DoEvents()
        UpdateStatusMessage("")
        'v1.6: Percentage progress
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()

        SetFileDirty(True)
    End Sub
    'v2.1
    Private Sub dgvContext_TextCol_ApplyGMRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuGMRule.Click
        'v1.2, applyGMRule commands are for K2001 and K2002
        If dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name() = "K2001" Then
            ' The GM commands also dispatch on the clicked column's name, so the menu's column
            ' decides which key is rebuilt.
            ApplyGMRuleForK2001()
        ElseIf dgvCharacteristicsData.Columns(myMouseLocation.ColumnIndex).Name() = "K2002" Then
            ApplyGMRuleForK2002()
        End If
    End Sub

    ''' <summary>
    ''' Detects a running PCDLRN application by asking FindWindow for a top-level window of the
    ''' given window class. A Nothing window name matches any title, and a non-zero handle means
    ''' such a window exists.
    ''' </summary>
    Private Function IsPCDMISLaunched() As Boolean
        Dim processHandle As IntPtr
        Dim ClassName, WindowName As String

        ClassName = "WilcoxAssociatesIncPC-DMISWndClass"
        WindowName = Nothing
        processHandle = FindWindow(ClassName, WindowName)

        Return (Not processHandle.Equals(IntPtr.Zero))

    End Function

    ''' <summary>
    ''' Attaches through COM only after the window check succeeds. GetObject with an empty path
    ''' returns the running instance. The method returns True only when at least one part program is
    ''' open, and any COM failure returns False.
    ''' </summary>
    Private Function IsPartProgramReadyToRead() As Boolean
        Dim app As PCDLRN.Application
        Dim ppgCount As Integer

        If IsPCDMISLaunched() = True Then
            Try
                app = CType(GetObject("", "PCDLRN.Application"), PCDLRN.Application)
                ppgCount = app.PartPrograms.Count
                IsPartProgramReadyToRead = (ppgCount > 0)
            Catch ex As Exception
                IsPartProgramReadyToRead = False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Asks IsPartProgramReadyToRead first, then attaches again. This second GetObject is outside
    ''' any Try, so a COM failure here reaches the caller.
    ''' </summary>
    Private Function GetActivePartProgramFileName() As String
        Dim app As PCDLRN.Application
        Dim ppg As PCDLRN.PartProgram

        Dim ppgName As String = String.Empty

        If IsPartProgramReadyToRead Then
            app = CType(GetObject("", "PCDLRN.Application"), PCDLRN.Application)
            ppg = app.ActivePartProgram
            ' With no active part program the name stays empty, which CreateWeldetroDataFileName turns
            ' into an empty file name.
            If (Not (ppg Is Nothing)) Then
                ppgName = ppg.FullName
            End If
        End If

        Return ppgName
    End Function

    ''' <summary>
    ''' A blank or whitespace-only name returns an empty string before any slicing.
    ''' </summary>
    Private Function CreateWeldetroDataFileName(ByVal PartProgramName As String)
        Dim WeldetroDataFileName As String = String.Empty

        If PartProgramName.Trim = String.Empty Then
            Return WeldetroDataFileName
        End If

        ' The last three characters of the part program name are replaced, so a name ending in a
        ' three-letter extension keeps its dot: "Bracket.prg" becomes "Bracket.WeldetroData.xml". A
        ' non-blank name shorter than three characters makes Substring throw.
        WeldetroDataFileName = PartProgramName.Substring(0, PartProgramName.Length - 3) & "WeldetroData.xml"

        Return WeldetroDataFileName

    End Function

    ''' <summary>
    ''' Each row of the part data grid is a name-value pair: column 0's formatted text names the
    ''' property and column 1's formatted text is its value, both handed to SetPropertyValue. Any
    ''' exception is rethrown to the caller.
    ''' </summary>
    Private Sub ReadPartDataFromDataGridView(ByRef partData As classPartData)

        Dim row As DataGridViewRow

        Try

            For Each row In dgvPartData.Rows
                partData.SetPropertyValue(row.Cells(0).FormattedValue, row.Cells(1).FormattedValue())
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
