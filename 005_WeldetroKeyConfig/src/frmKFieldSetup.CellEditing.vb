' Handles editing of the key-field grid. A right-button press records the marked rows, the grid's
' context menu opens only over the MaxLength column, and its Edit item unlocks one cell and starts
' editing. CellBeginEdit and CellEndEdit then capture the old and new text, lock the cell again,
' validate the entry and show non-default lengths in bold. The reset item writes the default
' length back into the selected rows, and both default lookups search the supported key list by
' the row's key name. With Option Compare Text, every = comparison of strings here ignores case.
Option Compare Text
Option Explicit On
Option Strict On

Imports PcdWeldetro_ObjectLibrary
Imports System.Windows.Forms

Partial Public Class frmKFieldSetup
    Inherits System.Windows.Forms.Form

#Region "Member variables"
    ''' <summary>
    ''' Rows that were selected just before the latest right-button press, captured because the
    ''' press itself can change the selection; the context menu handler marks them again.
    ''' </summary>
    Private rowsMarkedBeforeRightClick As New List(Of DataGridViewRow)
#End Region

#Region "Privat Methods"
    Private Sub PosOnScreen()
        Me.WindowState = FormWindowState.Normal
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        Me.Top = Screen.PrimaryScreen.WorkingArea.Top
        Me.Left = Screen.PrimaryScreen.WorkingArea.Left
        ' make more space for error text
        dgvKFieldList.Width = Me.Width - 200
        dgvKFieldList.Height = Me.Height - 50
    End Sub
    ''' <summary>
    ''' Returns True at the first row whose WhereFrom cell has any error text. If none has any, or
    ''' the grid has no rows, the loop falls through and the function returns the default False.
    ''' </summary>
    Private Function CheckForErrorInColWhereFrom() As Boolean
        For Each myRow As DataGridViewRow In dgvKFieldList.Rows
            If Not myRow.Cells("colWhereFrom").ErrorText = "" Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Removes from one row's WhereFrom combo each source whose flag is True, except the value the
    ''' cell currently shows, so the displayed choice stays in the list; False flags leave their
    ''' item untouched.
    ''' </summary>
    Private Sub RemoveItemsFromComboBoxWhereFrom(ByRef row As DataGridViewRow, ByVal Header As Boolean, ByVal Trace As Boolean, ByVal Dimension As Boolean, ByVal System As Boolean, _
                                                 ByVal UserInterface As Boolean, ByVal Config As Boolean, ByVal Comment As Boolean, ByVal MMS As Boolean)
        Dim cellWhereFrom As DataGridViewComboBoxCell = CType(row.Cells("colWhereFrom"), DataGridViewComboBoxCell)
        Dim strValue As String = CStr(cellWhereFrom.FormattedValue)

        ' And does not short-circuit, so both sides are evaluated; the match against the shown
        ' value ignores case under Option Compare Text.
        If Header And Not strValue = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString Then
            cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.PCD_HEADER.ToString)
        End If

        If Trace And Not strValue = classKeyField.EnumWhereFromValues.TRACE.ToString Then
            cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.TRACE.ToString)
        End If

        If Dimension And Not strValue = classKeyField.EnumWhereFromValues.PCD_DIM.ToString Then
            cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.PCD_DIM.ToString)
        End If

        If System And Not strValue = classKeyField.EnumWhereFromValues.SYST.ToString Then
            cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.SYST.ToString)
        End If

        ' UI_1, UI_2 and UI_3 are removed together, and only when the
        ' current value is none of the three. If it is any of them, all three stay.
        If UserInterface And Not strValue = classKeyField.EnumWhereFromValues.UI_1.ToString Then
            If Not strValue = classKeyField.EnumWhereFromValues.UI_2.ToString Then
                If Not strValue = classKeyField.EnumWhereFromValues.UI_3.ToString Then
                    cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.UI_1.ToString)
                    cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.UI_2.ToString)
                    cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.UI_3.ToString)
                End If
            End If
        End If

        If Config And Not strValue = classKeyField.EnumWhereFromValues.WELDETRO_CFG.ToString Then
            cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.WELDETRO_CFG.ToString)
        End If

        If Comment And Not strValue = classKeyField.EnumWhereFromValues.PCD_COMMENT.ToString Then
            cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.PCD_COMMENT.ToString)
        End If

        If MMS And Not strValue = classKeyField.EnumWhereFromValues.MMS.ToString Then
            cellWhereFrom.Items.Remove(classKeyField.EnumWhereFromValues.MMS.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Builds a key field from the arguments, storing enum values as their names, and appends it to
    ''' the global key list with no duplicate check here.
    ''' </summary>
    Private Function AddKeyToList(ByVal Key As String, ByVal CustFieldName As String, ByVal Catalog As classWeldetroMainCatalog.EnumWeldetroCatalogNames, _
                                  ByVal FieldName As String, ByVal FieldType As classKeyField.EnumDataType, _
                                                  ByVal Mandatory As Boolean, ByVal MaxLength As String, _
                                                  ByVal WhereFrom As classKeyField.EnumWhereFromValues, _
                                                  ByVal PredefValue As Boolean, ByVal Status As Boolean) As Boolean

        Dim CurrentKey As New classKeyField

        CurrentKey.Key = Key
        CurrentKey.CustomFieldName = CustFieldName
        ' With No_Catalog_Selected, Catalog is left unset on the new key.
        If Not Catalog = classWeldetroMainCatalog.EnumWeldetroCatalogNames.No_Catalog_Selected Then
            CurrentKey.Catalog = Catalog.ToString
        End If

        CurrentKey.FieldName = FieldName
        CurrentKey.FieldType = FieldType.ToString
        CurrentKey.Mandatory = Mandatory
        CurrentKey.MaxLength = MaxLength
        CurrentKey.WhereFrom = WhereFrom.ToString
        CurrentKey.PredefinedValue = PredefValue
        CurrentKey.Status = Status

        gMyKeyList.Add(CurrentKey)
    End Function
    ''' <summary>
    ''' Keeps the cell's displayed text from before the edit, so CellEndEdit can detect an unchanged
    ''' value and restore the old text after a bad entry.
    ''' </summary>
    Private Sub dgvKFieldList_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvKFieldList.CellBeginEdit
        valueBeforeEdit = dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue.ToString
    End Sub
    ''' <summary>
    ''' Reports whether Integer.Parse accepts the text. Empty text, decimals and values outside the
    ''' Int32 range throw and give False, while surrounding spaces and a sign are accepted, so " -5
    ''' " counts.
    ''' </summary>
    Private Function IsValueInteger(ByVal value As String) As Boolean
        Try
            Integer.Parse(value)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Runs after any cell edit. It locks MaxLength again first, even when nothing changed. For a
    ''' changed MaxLength it then fills in the default for empty text, keeps "---" and reverts a
    ''' non-integer entry, and finally styles the cell by comparing it with the default.
    ''' </summary>
    Private Sub dgvKFieldList_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKFieldList.CellEndEdit
        valueAfterEdit = dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue.ToString

        ' always set readonly state
        If dgvKFieldList.Columns(e.ColumnIndex).Name = "colMaxLength" Then
            ' The gray, read-only state reverses the AntiqueWhite writable state set by the Edit
            ' menu item, for both the cell and its column.
            dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.LightGray
            dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
            dgvKFieldList.Columns(e.ColumnIndex).ReadOnly = True
        End If

        ' Unchanged text skips validation and restyling; the lock above has already been applied.
        If valueAfterEdit = valueBeforeEdit Then
            Exit Sub
        End If

        If dgvKFieldList.Columns(e.ColumnIndex).Name = "colMaxLength" Then
            Dim strKeyName As String = dgvKFieldList.Rows(e.RowIndex).Cells("colKey").FormattedValue.ToString
            ' The default length comes from the supported key that has the same key name as this
            ' row.
            Dim strDefaultMaxLength As String = supportedKeyFieldList.Search(strKeyName).MaxLength
            Dim InheritFont As Font = dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).InheritedStyle.Font


            If valueAfterEdit = "" Then
                ' set Maxlenght to default value and MaxLength does not consider a custom value
                dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = strDefaultMaxLength
                dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(InheritFont, FontStyle.Regular)
            Else
                ' MaxLength = "---" means the key is not limited to a fixed length and is set below
                If Not valueAfterEdit = "---" Then
                    ' Example: "12a" fails to parse and the cell gets its previous text back,
                    ' while "40" stays.
                    If Not IsValueInteger(valueAfterEdit) Then
                        ' set back to old value because value is no integer
                        dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = valueBeforeEdit
                    End If
                End If
            End If

            With dgvKFieldList.Rows(e.RowIndex).Cells(e.ColumnIndex)
                ' Compares the final text, after any restore above, so a reverted value is styled
                ' too. With a default of "20", an entry of "30" becomes bold and "20" stays
                ' regular.
                If .FormattedValue.ToString = strDefaultMaxLength Then
                    ' param has format specified in PDF document
                    .Style.Font = New Font(InheritFont, FontStyle.Regular)
                Else
                    ' param has NOT format specified in PDF document
                    .Style.Font = New Font(InheritFont, FontStyle.Bold)
                End If
            End With

        End If
    End Sub
    ''' <summary>
    ''' Allows the grid's menu only when the clicked column is MaxLength; the column index comes
    ''' from the stored mouse location.
    ''' </summary>
    Private Sub ContextMenuStripKFieldSetup_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripKFieldSetup.Opening
        ' only allow to edit fielld MaxLength
        If dgvKFieldList.Columns(myMouseLocation.ColumnIndex).Name <> "colMaxLength" Then
            e.Cancel = True
            ' A runtime that opens the grid's menu over a column with a menu of its own (Mono) shows the
            ' column's menu instead, with the rows marked again that its right-click unmarked.
            If dgvKFieldList.Columns(myMouseLocation.ColumnIndex).ContextMenuStrip IsNot Nothing Then
                dgvKFieldList.ClearSelection()
                For Each markedRow As DataGridViewRow In rowsMarkedBeforeRightClick
                    markedRow.Selected = True
                Next
                dgvKFieldList.Columns(myMouseLocation.ColumnIndex).ContextMenuStrip.Show(Cursor.Position)
            End If
        End If
    End Sub
    Private Sub dgvKFieldList_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvKFieldList.CellMouseDown
        ' Only right-button presses refresh the snapshot, which is taken before the click alters
        ' the selection.
        If e.Button = MouseButtons.Right Then rowsMarkedBeforeRightClick = dgvKFieldList.SelectedRows.Cast(Of DataGridViewRow)().ToList()
    End Sub
    ''' <summary>
    ''' The cell, and its column, which Mono also checks, stay writable only until CellEndEdit sets
    ''' them read-only again.
    ''' </summary>
    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        With dgvKFieldList.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex)
            .OwningColumn.ReadOnly = False
            .ReadOnly = False
            .Style.BackColor = Color.AntiqueWhite
            ' The cell must be the current cell because BeginEdit acts on the current cell;
            ' passing True selects all of its text.
            dgvKFieldList.CurrentCell = dgvKFieldList.Rows(myMouseLocation.RowIndex).Cells(myMouseLocation.ColumnIndex)
            dgvKFieldList.BeginEdit(True)
        End With
    End Sub
    ''' <summary>
    ''' Looks up the default length by key name, the same lookup CellEndEdit does inline.
    ''' </summary>
    Private Function GetDefaultMaxLength(ByVal keyName As String) As String
        Return supportedKeyFieldList.Search(keyName).MaxLength
    End Function
    ''' <summary>
    ''' Restores the default MaxLength and a regular font in each selected row whose length differs
    ''' from its default, leaving matching rows untouched. SelectedRows covers only rows that are
    ''' selected as whole rows.
    ''' </summary>
    Private Sub ResetForAllMarkedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetForAllMarkedToolStripMenuItem.Click
        For Each row As DataGridViewRow In dgvKFieldList.SelectedRows
            Dim strDefaultMaxLength As String = GetDefaultMaxLength(row.Cells("colKey").FormattedValue.ToString)
            If Not row.Cells("colMaxLength").FormattedValue.ToString = strDefaultMaxLength Then
                ' reset to default value if maxlength's value is different to default value
                With row.Cells("colMaxLength")
                    .Value = strDefaultMaxLength
                    Dim InheritFont As Font = .InheritedStyle.Font
                    .Style.Font = New Font(InheritFont, FontStyle.Regular)
                End With
            End If
        Next
    End Sub
#End Region

End Class
