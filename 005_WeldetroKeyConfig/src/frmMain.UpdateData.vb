' Applies batches of added, removed and modified characteristic records to the in-memory
' characteristic list and the characteristics grid. It also renumbers OrderInFile per file number,
' writes edited part header values into the part grid, and shows progress and error counts on the
' status bar. Each batch routine locks the main window, shows a wait cursor and a progress bar
' advanced once per item with a percentage in the status label. It then restores the UI and marks
' the file dirty only when the batch was non-empty. Because of Option Compare Text, every string
' equality test in this file ignores case.
Option Compare Text
Option Explicit On
Option Infer On

Imports System.IO
Imports System.Text

Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "class level variables"

#End Region
    ''' <summary>
    ''' Updates the OrderInFile for all FileNumbers All.
    ''' The order is updated only on the datagridview. The configuration file will not be touched.
    ''' </summary>
    Public Sub UpdateOrderInFileForFileNumberAllInDataGridView()
        ' The outer loop runs once per distinct file number and rescans every grid row each time,
        ' so the progress bar restarts from zero for each file number. For example, rows with
        ' FileNumber 1, 2, 1 get OrderInFile 1, 1, 2.
        LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor
        UpdateStatusMessage(gRM.GetString("sResortingOrderInFileOfCharData") & "...")

        Dim intOrderCounter As Integer
        Dim strFileNumber As String
        Dim intPercentageDone As Integer
        ' The distinct file numbers come from the cells' formatted text, while the row test below
        ' compares the text of the raw cell value.
        Dim allFileNumbers As List(Of String) = GetStringListOnColumn("FileNumber", dgvCharacteristicsData)

        For Each strFileNumber In allFileNumbers
            MyProgressBar.Maximum = dgvCharacteristicsData.Rows.Count
            MyProgressBar.Value = 0
            MyProgressBar.Visible = True

            intOrderCounter = 0
            For Each antRow As DataGridViewRow In dgvCharacteristicsData.Rows
                MyProgressBar.Value = MyProgressBar.Value + 1
                ' Percentage is progress value over maximum, so after the 3rd of 4 rows it shows
                ' 75%.
                intPercentageDone = CInt((MyProgressBar.Value / MyProgressBar.Maximum) * 100)
                UpdateStatusMessage(gRM.GetString("sResortingOrderInFileOfCharData") & " (" & intPercentageDone.ToString & "%)...")

                ' The counter restarts at zero for each file number, so numbering follows the
                ' rows' current grid order within each file number.
                If CStr(antRow.Cells("FileNumber").Value.ToString) = strFileNumber Then
                    intOrderCounter = intOrderCounter + 1
                    antRow.Cells("OrderInFile").Value = intOrderCounter
                End If
            Next

            UpdateStatusMessage("")
            MyProgressBar.Value = 0
            MyProgressBar.Visible = False
        Next
        Me.Cursor = Cursors.Default
        UnlockMainWindow()
    End Sub

    ''' <summary>
    ''' This is a linear search, and with Option Compare Text "abc" and "ABC" count as the same
    ''' string.
    ''' </summary>
    Private Function StringExistInStringList(ByVal str As String, ByVal stringList As List(Of String)) As Boolean
        For Each _str As String In stringList
            If _str = str Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns each distinct formatted value of the column in first-seen row order. Rows whose
    ''' formatted value is Nothing are skipped, and duplicates are dropped case-insensitively.
    ''' </summary>
    Private Function GetStringListOnColumn(ByVal ColumnName As String, ByVal dgv As DataGridView) As List(Of String)
        Dim stringList As New List(Of String)
        Dim cellValue As String

        For Each row As DataGridViewRow In dgv.Rows
            If row.Cells(ColumnName).FormattedValue Is Nothing Then
            Else
                cellValue = row.Cells(ColumnName).FormattedValue.ToString

                If Not StringExistInStringList(cellValue, stringList) Then
                    stringList.Add(cellValue)
                End If
            End If

        Next

        Return stringList
    End Function
#Region "functions for the addition, removal and modification of a characteristic data record"
    Public Sub AddNewItemsToCharacteristicDataList(ByVal addedItems As CollectionCharacteristicsData)
        LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor

        ' With an empty batch the maximum is 0 and the loop body never runs, so the percentage
        ' division never happens.
        MyProgressBar.Maximum = addedItems.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        UpdateStatusMessage(gRM.GetString("sAddingCharData") & "...")

        Dim itm As classCharacteristicData
        Dim i As Integer
        Dim intPercentageDone As Integer
        For i = 0 To addedItems.Count - 1
            MyProgressBar.Value = MyProgressBar.Value + 1
            intPercentageDone = CInt((MyProgressBar.Value / MyProgressBar.Maximum) * 100)
            UpdateStatusMessage(gRM.GetString("sAddingCharData") & " (" & intPercentageDone.ToString & "%)...")

            itm = addedItems(i)
            ' CmdCounter is set to the list's current count just before Insert, and each item is
            ' added to the list before its grid row is created.
            itm.CmdCounter = myCharacteristicDataList.Count
            myCharacteristicDataList.Insert(itm)
            AddNewCharacteristicDataToRows(itm)
        Next

        UpdateStatusMessage("")
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()

        ' The dirty flag is set only when at least one item was processed, so an empty batch
        ' leaves the file's saved state untouched.
        If addedItems.Count > 0 Then
            SetFileDirty(True)
        End If
    End Sub
    Public Sub RemoveItemsFromCharacteristicDataList(ByVal removedItems As CollectionCharacteristicsData)
        LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor

        MyProgressBar.Maximum = removedItems.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        UpdateStatusMessage(gRM.GetString("sRemovingCharData") & "...")
        Dim intPercentageDone As Integer
        Dim itm As classCharacteristicData
        Dim i As Integer
        For i = 0 To removedItems.Count - 1
            MyProgressBar.Value = MyProgressBar.Value + 1
            intPercentageDone = CInt((MyProgressBar.Value / MyProgressBar.Maximum) * 100)
            UpdateStatusMessage(gRM.GetString("sRemovingCharData") & " (" & intPercentageDone.ToString & "%)...")

            itm = removedItems(i)
            ' Remove follows the same pattern as the add loop: CmdCounter takes the current list
            ' count, then the record leaves the list before its grid row is removed.
            itm.CmdCounter = myCharacteristicDataList.Count
            myCharacteristicDataList.Remove(itm)
            RemoveCharacteristicDataFromRows(itm)
        Next

        UpdateStatusMessage("")
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()

        If removedItems.Count > 0 Then
            SetFileDirty(True)
        End If
    End Sub
    Public Sub ModifyItemsOnCharacteristicDataList(ByVal modifiedItems As CollectionCharacteristicsData)
        LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor
        MyProgressBar.Maximum = modifiedItems.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        UpdateStatusMessage(gRM.GetString("sModifyingCharData") & "...")
        Dim intPercentageDone As Integer
        Dim itm As classCharacteristicData
        Dim itmExisting As classCharacteristicData

        Dim i As Integer
        For i = 0 To modifiedItems.Count - 1

            MyProgressBar.Value = MyProgressBar.Value + 1
            intPercentageDone = CInt((MyProgressBar.Value / MyProgressBar.Maximum) * 100)
            UpdateStatusMessage(gRM.GetString("sModifyingCharData") & " (" & intPercentageDone.ToString & "%)...")

            itm = modifiedItems(i)
            ' Fields are copied only when a matching existing record is found; the incoming item
            ' itself is never stored in the list.
            itmExisting = CheckForExistingCharData(itm, myCharacteristicDataList)
            If itmExisting IsNot Nothing Then
                ' A changed PcdId is mirrored into K2001, and K2002 is rebuilt from the incoming
                ' item. Each Feat change below also rebuilds K2002 from the incoming item, so
                ' repeated rebuilds within one item give the same string.
                If itmExisting.PcdId <> itm.PcdId Then
                    itmExisting.PcdId = itm.PcdId
                    itmExisting.K2001 = itm.PcdId
                    itmExisting.K2002 = CreateK2002String(itm)
                End If
                If itmExisting.Feat1 <> itm.Feat1 Then
                    itmExisting.Feat1 = itm.Feat1
                    itmExisting.K2002 = CreateK2002String(itm)
                End If
                If itmExisting.Feat2 <> itm.Feat2 Then
                    itmExisting.Feat2 = itm.Feat2
                    itmExisting.K2002 = CreateK2002String(itm)
                End If
                If itmExisting.Feat3 <> itm.Feat3 Then
                    itmExisting.Feat3 = itm.Feat3
                    itmExisting.K2002 = CreateK2002String(itm)
                End If

                ' Nominal is mirrored into both K2101 and K2213, and the tolerances below are
                ' mirrored into K2112 and K2113.
                If itmExisting.Nominal <> itm.Nominal Then
                    itmExisting.Nominal = itm.Nominal
                    itmExisting.K2101 = itmExisting.Nominal
                    itmExisting.K2213 = itmExisting.Nominal
                End If
                If itmExisting.LTol <> itm.LTol Then
                    itmExisting.LTol = itm.LTol
                    itmExisting.K2112 = itmExisting.LTol
                End If
                If itmExisting.UTol <> itm.UTol Then
                    itmExisting.UTol = itm.UTol
                    itmExisting.K2113 = itmExisting.UTol
                End If
                ' The limits are recomputed on every modification, even when nothing changed:
                ' K2110 = K2101 + K2112 and K2111 = K2101 + K2113, formatted with K2022 as the
                ' second argument. For example, K2101 "10" and K2112 "-0.1" give 9.9.
                itmExisting.K2110 = fctFormatDoubleAsString(CDbl(itmExisting.K2101) + CDbl(itmExisting.K2112), CInt(itmExisting.K2022))
                itmExisting.K2111 = fctFormatDoubleAsString(CDbl(itmExisting.K2101) + CDbl(itmExisting.K2113), CInt(itmExisting.K2022))

                If itmExisting.K2101 IsNot Nothing Then
                    itmExisting.K2101 = itmExisting.Nominal
                End If
            End If
            ModifyCharacteristicDataOnRows(itmExisting)
        Next
        UpdateStatusMessage("")

        If modifiedItems.Count > 0 Then
            SetFileDirty(True)
        End If
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        UnlockMainWindow()
    End Sub
#End Region

#Region "functions for the addition, removal and modification of a part data record"
    Public Sub ModifyItemsOnPartData(ByVal modifiedHeaderItems As List(Of HeaderItem))
        ' A Nothing list is a no-op. Only selected items are applied; unselected items and names
        ' with no matching row are ignored.
        If modifiedHeaderItems Is Nothing Then Exit Sub

        For Each itm As HeaderItem In modifiedHeaderItems
            If Not itm.Selected Then Continue For

            For Each row As DataGridViewRow In dgvPartData.Rows
                ' The first row whose first-column text matches the item name case-insensitively
                ' receives the value in its second column, and later rows with the same name are
                ' left unchanged.
                If row.Cells.Item(0).FormattedValue = itm.Name Then
                    row.Cells.Item(1).Value = itm.Value
                    Exit For
                End If
            Next
        Next
    End Sub
#End Region

#Region "functions and variables for writing stuff on the statusbar"
    Public Sub UpdateStatusMessage(ByVal message As String)
        StatusLabelMessage.Text = message
        ' Refresh repaints the status strip at once, so messages show during the long UI-thread
        ' loops above, which do not yield to the message loop.
        StatusStripMain.Refresh()
    End Sub

    Public Sub UpdateErrorCounterOnStatusbar()
        ' The count and the error state come from m_ErrorCounter; the methods below only forward
        ' to it and do not refresh the status bar themselves.
        StatusErrorCounter.Text = m_ErrorCounter.Count.ToString
    End Sub
    Public Function HasError() As Boolean
        Return m_ErrorCounter.HasError
    End Function
    Public Sub ResetErrorCount()
        m_ErrorCounter.Reset()
    End Sub
    Public Sub IncreaseErrorCount()
        m_ErrorCounter.Increase()
    End Sub
    Public Sub DecreaseErrorCount()
        m_ErrorCounter.Decrease()
    End Sub
#End Region

    Private Sub SaveChangesOnDataGridView()

        ' Copies the grids' current contents back into the part and characteristic lists, part
        ' data first.
        ReadPartDataFromDataGridView(myPartDataList)
        ReadCharDataFromDataGridView(myCharacteristicDataList)
    End Sub

    ''' <summary>
    ''' Command IDs are compared in upper case, so the match ignores case. PCDLRN command indices
    ''' run from 1 to Count, and the loop keeps scanning after a match, returning True if any
    ''' command matched.
    ''' </summary>
    Private Function CommandAlreadyExistInCmds(ByVal cmds As PCDLRN.Commands, ByVal fearID As String) As Boolean
        Dim cmd As PCDLRN.Command
        Dim returnstatus As Boolean = False
        For i As Integer = 1 To cmds.Count
            cmd = cmds.Item(i)
            If cmd.ID.ToUpper = fearID.ToUpper Then
                returnstatus = True
            End If
        Next
        Return returnstatus
    End Function

End Class
