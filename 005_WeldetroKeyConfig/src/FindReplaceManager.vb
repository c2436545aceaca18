Option Compare Text
Imports System
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' This class handles find and replace in a DataGridView
''' </summary>
Public Class FindReplaceManager
   ''' <summary>
   ''' The search text and grid of the last FindNext. A change to either starts a fresh search.
   ''' </summary>
   Private m_SavedSearchText As String = String.Empty
   Private m_SavedDataGridView As DataGridView = Nothing
   ''' <summary>
   ''' True only while the highlighted cell came from the last successful FindNext. It makes the
   ''' next search start one cell past it.
   ''' </summary>
   Private m_FoundItem As Boolean = False 'indicate if a found item can be highlighted
   ''' <summary>
   ''' One reused item that holds the single highlighted cell across calls.
   ''' </summary>
   Private m_FoundCellItem As New FindReplaceCellItem
   ''' <summary>
   ''' Untyped, so it can hold Nothing. FindNext then skips highlighting.
   ''' </summary>
   Private m_FocusedItemColor = Color.LightGreen

#Region "Constructor"

   Public Sub New(ByVal FocusedItemColor)
      m_FocusedItemColor = FocusedItemColor
   End Sub

#End Region

#Region "Property"
   Public Property FocusedItemColor As Color
      Get
         Return m_FocusedItemColor
      End Get
      Set(value As Color)
         m_FocusedItemColor = value
      End Set
   End Property
#End Region

#Region "Private methods"

   ''' <summary>
   ''' Function to check if the given cell is edited by a combo box.
   ''' </summary>
   ''' <param name="cell">Reference to the checking cell.</param>
   ''' <returns></returns>
   Private Function IsCellComboBoxType(ByVal cell As DataGridViewCell)

      ' Decided by the editing control's type name. Callers cast the cell to
      ' DataGridViewComboBoxCell when this returns True.
      If cell.EditType IsNot Nothing Then
         Dim sEditType As String = cell.EditType.ToString
         If sEditType.Contains("DataGridViewComboBoxEditingControl") Then
            Return True
         End If
      End If

      Return False

   End Function

   ''' <summary>
   ''' Function to deal with displaying the found cell in a preferred position.
   ''' </summary>
   ''' <param name="dataGridView">Reference to the related DataGridView.</param>
   ''' <param name="newCell">Return the found cell.</param>
   Private Sub BetterCellDisplayPosition(ByRef dataGridView As DataGridView, ByRef newCell As DataGridViewCell)

      ' False counts only fully visible rows, so a partly shown last row counts as off-screen.
      Dim nDisplayableRowCount As Integer = dataGridView.DisplayedRowCount(False) 'the count of completely displayable rows
      Dim nFirstDisplayedRowIndex As Integer = dataGridView.FirstDisplayedScrollingRowIndex 'the index of the first displayed row (Mono leaves FirstDisplayedCell unset)

      'Check if the displaying of the found cell need to be adjusted.
      If newCell.RowIndex < nFirstDisplayedRowIndex Or newCell.RowIndex > nFirstDisplayedRowIndex + nDisplayableRowCount - 1 Then
         Dim firstDisplayedRowNewIndex As Integer = 0 'the row index level with the half of viewable area

         ' Put the match mid-view. Example: row 35 with 15 visible gives 27.5, which Integer
         ' rounds to 28. Rows near the top keep the first row at 0.
         If newCell.RowIndex - nDisplayableRowCount / 2 > 0 Then
            firstDisplayedRowNewIndex = newCell.RowIndex - nDisplayableRowCount / 2
         End If

         'Change the displaying of the cell
         dataGridView.FirstDisplayedScrollingRowIndex = firstDisplayedRowNewIndex

      End If

   End Sub
   ''' <summary>
   ''' Function to check if the given cell's value mataches the specified condiotn and options.
   ''' </summary>
   ''' <param name="cell">Reference to the checking cell.</param>
   ''' <param name="searchText">The text to search for.</param>
   ''' <param name="findOption">The instance of FinOptions.</param>
   ''' <returns></returns>
   Private Function CheckCellMatching(ByVal cell As DataGridViewCell, ByVal searchText As String, ByVal findOption As FindOptions, ByRef rowIndex As Integer, ByRef colIndex As Integer) As Boolean

      ' FormattedValue is the displayed text, so combo cells match on what the user sees.
      Dim cellValue = cell.FormattedValue.ToString
      Dim matched As Boolean = False

      If findOption.MatchWholeWord = True Then

         'Need to match the cell with search text
         If findOption.MatchCase = True Then
            If String.Equals(cellValue, searchText) Then
               ' On a match the ByRef indexes become the 1-based position of the match. On no
               ' match they are left untouched.
               rowIndex = cell.RowIndex + 1
               colIndex = cell.ColumnIndex + 1
               matched = True
            End If
         Else
            If cellValue.ToUpper = searchText.ToUpper Then
               rowIndex = cell.RowIndex + 1
               colIndex = cell.ColumnIndex + 1
               matched = True
            End If
         End If
      Else
         'Need to check if cell value contains the search text
         If findOption.MatchCase = True Then
            If cellValue.Contains(searchText) Then
               rowIndex = cell.RowIndex + 1
               colIndex = cell.ColumnIndex + 1
               matched = True
            End If
         Else
            If cellValue.ToUpper.Contains(searchText.ToUpper) Then
               rowIndex = cell.RowIndex + 1
               colIndex = cell.ColumnIndex + 1
               matched = True
            End If
         End If
      End If

      Return matched

   End Function

   ''' <summary>
   ''' Function to find the next match within a DataGridView
   ''' </summary>
   ''' <param name="dataGridView">The reference to the corresponding DataGridView</param>
   ''' <param name="searchText"></param>
   ''' <param name="findOption"></param>
   ''' <param name="lastRow"></param>
   ''' <param name="lastCol"></param>
   ''' <returns></returns>
   Private Function FindItem(ByVal dataGridView As DataGridView, ByVal searchText As String, ByVal findOption As FindOptions, ByRef lastRow As Integer, ByRef lastCol As Integer) As Boolean

      ' lastRow and lastCol are 1-based both in and out. When True is returned they point at the
      ' match.
      Dim matfound As Boolean = False

      'Searching of Down direction
      If findOption.SearchUp = False Then

         'Itrate through all rows
         For r As Integer = lastRow - 1 To dataGridView.Rows.Count - 1

            Dim row As DataGridViewRow = dataGridView.Rows(r)

            'Itrate all cells, starting with the compare column if it is in the last row
            For c As Integer = lastCol - 1 To row.Cells.Count - 1

               matfound = CheckCellMatching(row.Cells(c), searchText, findOption, lastRow, lastCol)

               If matfound Then
                  Exit For
               Else
                  If c = row.Cells.Count - 1 Then
                     ' Makes the next row's inner loop start at the first column.
                     lastCol = 1
                  End If

                  'Check if reach the end of the DataGridView
                  If r = dataGridView.Rows.Count - 1 And c = row.Cells.Count - 1 Then
                     Return False
                  End If
               End If
            Next

            If matfound Then
               Exit For
            End If

         Next

         'Searching of Up direction
      Else

         'Itrate through all rows
         For r As Integer = lastRow - 1 To 0 Step -1

            Dim row As DataGridViewRow = dataGridView.Rows(r)

            'Itrate all cells, starting with the compare column if it is in the first row
            For c As Integer = lastCol - 1 To 0 Step -1

               matfound = CheckCellMatching(row.Cells(c), searchText, findOption, lastRow, lastCol)

               If matfound Then
                  Exit For
               Else
                  If c = 0 Then
                     ' Makes the next row above start at its last column. Every row of a
                     ' DataGridView has the same cell count.
                     lastCol = row.Cells.Count
                  End If

                  'Check if reach the end of the DataGridView
                  If r = 0 And c = 0 Then
                     Return False
                  End If
               End If
            Next
            'Break the For loop
            If matfound Then
               Exit For

            End If
         Next

      End If

      Return matfound

   End Function

   ''' <summary>
   ''' Function to get the posiiton (rowindex and colindex) for the find process to start with when the operation is for continuing searching.
   ''' </summary>
   ''' <param name="dataGridView">Referernce to the searching DataGridView.</param>
   ''' <param name="findOption">The FindOption instance.</param>
   ''' <param name="lastRow">Return the starting index of Row for searching.</param>
   ''' <param name="lastCol">Return the starting index of column for searching.</param>
   Private Sub GetStartingSearchPosition(ByVal dataGridView As DataGridView, ByVal findOption As FindOptions, ByRef lastRow As Integer, ByRef lastCol As Integer)

      Dim nlastRow As Integer 'Stroe the actual index of Row, so it is one-based index
      Dim nlastCol As Integer 'Store the actual index of Column, so it is one-based index

      ' CurrentCell must not be Nothing. The indexes are turned into 1-based positions.
      nlastRow = dataGridView.CurrentCell.RowIndex + 1
      nlastCol = dataGridView.CurrentCell.ColumnIndex + 1

      lastRow = 1
      lastCol = 1

      'Setting the lastRow to convert the 0-Based index for next Find action
      If nlastRow > 0 Then
         lastRow = nlastRow
      End If

      'Setting the lastCol to convert the 0-Based index for next Find action
      If nlastCol > 0 Then
         lastCol = nlastCol
      End If

      'Adjust the starting position if currently selected a match item.
      If m_FoundItem Then
         'Move the searching one cell based on the searching direction, so it will not find the same cell again
         'Search Down
         If findOption.SearchUp = False Then
            ' From the last column go to the first column of the next row. Example: (3,5) with 5
            ' columns becomes (4,1). Past the last row, FindItem finds nothing.
            If nlastCol = dataGridView.Rows(nlastRow - 1).Cells.Count Then
               lastRow += 1
               lastCol = 1
            Else
               lastCol += 1
            End If

         Else
            If nlastCol = 1 Then
               ' From the first column go to the last column of the row above. Example: (4,1) with 5
               ' columns becomes (3,5). Above the first row, FindItem finds nothing.
               lastRow -= 1
               lastCol = dataGridView.Rows(nlastRow - 1).Cells.Count

            Else
               ' Search up: step to the previous column in the same row.
               lastCol -= 1
            End If

         End If

      End If

   End Sub
   ''' <summary>
   ''' Function to check if the find starts from new serach
   ''' Three search kind:
   ''' 1. The first time find click
   ''' 2. Users in between type some new text to perform next find
   ''' 3. The same find but moved the search result item from the origianl position
   ''' </summary>
   ''' <param name="searchText"></param>
   ''' <param name="dataGridView"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function SearchContentChanged(ByVal searchText As String, ByVal dataGridView As DataGridView) As Boolean

      ' Option Compare Text makes <> ignore case, so a change only in case keeps the current
      ' position. Grids are compared by reference.
      Return m_SavedSearchText <> searchText Or (Not ReferenceEquals(m_SavedDataGridView, dataGridView))

   End Function

   ''' <summary>
   ''' Function to reset the searching information
   ''' </summary>
   ''' <param name="searchText"></param>
   ''' <param name="dataGridView"></param>
   Private Sub ResetSearchStatus(ByVal searchText As String, ByRef dataGridView As DataGridView)
      'restore the color of found item if is being found
      If m_FoundCellItem.Cell IsNot Nothing Then
         ' Restore the old highlight before the item is forgotten.
         m_FoundCellItem.ResetColor()
      End If

      m_SavedSearchText = searchText
      m_SavedDataGridView = dataGridView

      ' Cleared so the new search starts at the current cell itself, not the one after it.
      m_FoundItem = False

   End Sub

#End Region

#Region "Public methods"

   ''' <summary>
   ''' Function to find the next match in the dataGridview.
   ''' </summary>
   ''' <param name="searchText">The text for searching.</param>
   ''' <param name="findOption">The instance of FindOption.</param>
   ''' <param name="dataGridView">Reference of the DataGridView to search</param>
   ''' <returns></returns>
   Public Function FindNext(ByVal searchText As String, ByVal findOption As FindOptions, ByRef dataGridView As DataGridView) As Boolean

      ' Blank or whitespace-only text never searches and leaves any highlight as it is.
      If searchText.Trim = String.Empty Then
         Return False
      End If


      If SearchContentChanged(searchText, dataGridView) Then
         ResetSearchStatus(searchText, dataGridView)
      End If


      Dim lastRow As Integer = 1
      Dim lastCol As Integer = 1

      'Get the index of the start row and colum when the next match shouldn't be the current currently highlighted item
      GetStartingSearchPosition(dataGridView, findOption, lastRow, lastCol)

      'Reset the indicator of finding result
      m_FoundItem = False


      If FindItem(dataGridView, searchText, findOption, lastRow, lastCol) Then

         'Reset the color of the last highlighted match item
         If (dataGridView.CurrentCell.RowIndex + 1 > 0 And dataGridView.CurrentCell.ColumnIndex + 1 > 0) And Not (m_FoundCellItem.Cell Is Nothing) Then
            m_FoundCellItem.ResetColor()
         End If

         'Set current cell
         Dim newCell As DataGridViewCell = dataGridView.Rows(lastRow - 1).Cells(lastCol - 1)

         'Store the cell for next subsequent finding
         m_FoundCellItem.OriginalBackColor = newCell.Style.BackColor
         m_FoundCellItem.OriginalSelectionBackColor = newCell.Style.SelectionBackColor

         m_FoundCellItem.Cell = newCell

         'highlight matched text
         If m_FocusedItemColor IsNot Nothing Then

            ' Both are set so the cell shows the colour whether or not it is selected.
            newCell.Style.SelectionBackColor = m_FocusedItemColor
            newCell.Style.BackColor = m_FocusedItemColor

         End If

         'Set the cell to be the new current cell so it will be highlighted in the DataGridView.
         BetterCellDisplayPosition(dataGridView, newCell)
         dataGridView.CurrentCell = newCell
         ' False enters edit mode without selecting all of the cell's text.
         dataGridView.BeginEdit(False)

         'only when a new item is found, the previous match can be cleared.
         m_FoundItem = True

      End If

      Return m_FoundItem

   End Function

   ''' <summary>
   ''' Function to get the string of case diffrent from the search string
   ''' </summary>
   ''' <param name="OriginalText">The original text of find match.</param>
   ''' <param name="FoundString">The result of searching with case insensitive.</param>
   ''' <returns></returns>
   Private Function FindStringWithNoMatchCase(ByVal OriginalText As String, ByVal FoundString As String) As String
      Dim result As String = String.Empty
      ' The position is found ignoring case, and the cell's own spelling is returned. Example:
      ' cell "Part_KEY" and search "key" give index 5 and "KEY". Empty means not found.
      Dim nIndex As Integer = OriginalText.ToUpper.IndexOf(FoundString.ToUpper)

      If nIndex >= 0 Then
         result = OriginalText.Substring(nIndex, FoundString.Length)
      End If

      Return result

   End Function

   ''' <summary>
   ''' Function to perform single replacment.
   ''' </summary>
   ''' <param name="searchText">The text for searching.</param>
   ''' <param name="replaceText">The text for replacing.</param>
   ''' <param name="findOption">The instance of FindOption.</param>
   ''' <param name="dataGridView">Reference to the corresponding DataGridView</param>
   Public Sub Replace(ByVal searchText As String, ByVal replaceText As String, ByVal findOption As FindOptions, ByRef dataGridView As DataGridView)

      If searchText = String.Empty Then
         Return
      End If

      Dim nRow As Integer = dataGridView.CurrentCell.RowIndex + 1
      Dim nCol As Integer = dataGridView.CurrentCell.ColumnIndex + 1

      ' Only the cell highlighted by the last successful FindNext is changed. Otherwise this just
      ' searches on.
      If m_FoundItem Then
         ' Ends the edit FindNext began first, so committing it later cannot put the old text back.
         dataGridView.EndEdit()
         'Get cell from cell collection
         Dim newCell As DataGridViewCell = m_FoundCellItem.Cell

         'Deal with ComboBoxCell
         If IsCellComboBoxType(newCell) Then

            Dim cboCell As DataGridViewComboBoxCell = CType(newCell, DataGridViewComboBoxCell)

            ' The replacement must equal one of the items, ignoring case, and the item's own
            ' spelling is stored. With no such item the value stays unchanged.
            For Each s As String In cboCell.Items

               If replaceText.ToUpper = s.ToUpper Then
                  cboCell.Value = s

               End If

            Next

         ElseIf Not (newCell.ReadOnly) Then
            'Deal with normal cell when matching case
            If findOption.MatchCase = True Then
               ' String.Replace is case-sensitive here and replaces every occurrence in the cell.
               newCell.Value = newCell.Value.ToString.Replace(searchText, replaceText)

            Else
               'Deal with normal cell when not matching case
               Dim sResult As String = FindStringWithNoMatchCase(newCell.Value.ToString, searchText)

               If sResult.Trim <> String.Empty Then
                  newCell.Value = newCell.Value.ToString.Replace(sResult, replaceText)
                  dataGridView.EndEdit()
               End If

            End If

         End If

      End If

      'Move the selection of the found item to the next match
      FindNext(searchText, findOption, dataGridView)

   End Sub

   ''' <summary>
   ''' Function to perform all replacments.
   ''' </summary>
   ''' <param name="searchText">The text for searching</param>
   ''' <param name="replaceText">The text for replacing</param>
   ''' <param name="findOption">The instance of FindOption.</param>
   ''' <param name="dataGridView">Reference to the corresponding DataGridView</param>
   ''' <returns></returns>
   Public Function ReplaceAll(ByVal searchText As String, ByVal replaceText As String, ByVal findOption As FindOptions, ByRef dataGridView As DataGridView) As Integer

      If searchText = String.Empty Then
         Return 0
      End If
      Dim replacedCount As Integer = 0 'The count of replacments

      ' Scans every cell regardless of direction or current cell. It does not move the highlight
      ' or change m_FoundItem.
      For r As Integer = 0 To dataGridView.Rows.Count - 1

         Dim row As DataGridViewRow = dataGridView.Rows(r)

         'Itrate all cells
         For c As Integer = 0 To row.Cells.Count - 1

            Dim cell As DataGridViewCell = row.Cells(c)
            Dim cellValue As String = cell.FormattedValue.ToString
            Dim cboCell As DataGridViewComboBoxCell = Nothing

            ' Cast once here and reused by every branch below.
            If IsCellComboBoxType(cell) Then

               cboCell = CType(cell, DataGridViewComboBoxCell)

            End If

            If findOption.MatchWholeWord = True Then
               'All replacing in the options for match whole word
               If findOption.MatchCase = True Then
                  'The replacing options for match case
                  If String.Equals(cellValue, searchText) And Not (cell.ReadOnly) Then

                     If IsCellComboBoxType(cell) Then 'For combo box
                        For Each s As String In cboCell.Items
                           If replaceText.ToUpper = s.ToUpper Then
                              cboCell.Value = s
                              replacedCount += 1
                              ' The first item that matches is used, and the cell counts once.
                              Exit For

                           End If
                        Next

                     Else 'for normal TextBox
                        cell.Value = cell.Value.Replace(searchText, replaceText)
                        ' A cell counts as one replacement however many occurrences Replace
                        ' changed. Read-only cells are skipped.
                        replacedCount += 1

                     End If

                  End If

               Else
                  'The replacing options for NO match case
                  If cellValue = searchText And Not (cell.ReadOnly) Then

                     If IsCellComboBoxType(cell) Then

                        For Each s As String In cboCell.Items
                           'For combo box
                           If replaceText.ToUpper = s.ToUpper Then
                              cboCell.Value = s
                              replacedCount += 1
                              Exit For

                           End If

                        Next

                     Else
                        'for normal TextBox
                        cell.Value = cell.Value.Replace(FindStringWithNoMatchCase(cell.Value, searchText), replaceText)
                        replacedCount += 1

                     End If

                  End If

               End If

            Else
               'All replacing in the options for NO match whole word
               If findOption.MatchCase = True Then
                  'The replacing options for match case
                  If cellValue.Contains(searchText) And Not (cell.ReadOnly) Then

                     If IsCellComboBoxType(cell) Then

                        For Each s As String In cboCell.Items
                           'For combo box
                           If replaceText.ToUpper = s.ToUpper Then
                              cboCell.Value = s
                              replacedCount += 1
                              Exit For

                           End If

                        Next

                     Else
                        'for normal TextBox
                        cell.Value = cell.Value.Replace(searchText, replaceText)
                        replacedCount += 1

                     End If

                  End If

               Else
                  'The replacing options for NO match case
                  If cellValue.ToUpper.Contains(searchText.ToUpper) And Not (cell.ReadOnly) Then

                     If IsCellComboBoxType(cell) Then

                        For Each s As String In cboCell.Items
                           'For combo box
                           If replaceText.ToUpper = s.ToUpper Then
                              cboCell.Value = s
                              replacedCount += 1
                              Exit For
                           End If

                        Next

                     Else
                        'for normal TextBox
                        cell.Value = cell.Value.Replace(FindStringWithNoMatchCase(cell.Value, searchText), replaceText)
                        replacedCount += 1

                     End If

                  End If

               End If
            End If

         Next
      Next

      ' Commits any pending edit after the bulk changes.
      dataGridView.EndEdit()

      Return replacedCount

   End Function

   ''' <summary>
   ''' Function to reset the status of searching info and GUI related
   ''' </summary>
   Public Sub ResetStatus()
      ' Cell is set only by FindNext, which stores the grid first, so m_SavedDataGridView is not
      ' Nothing here.
      If m_FoundItem Or Not (m_FoundCellItem.Cell Is Nothing) Then
         m_FoundCellItem.ResetColor()
         m_SavedDataGridView.EndEdit()

      End If


   End Sub


#End Region

End Class
