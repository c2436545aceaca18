' A dialog for choosing values from one catalog XML file, either K4220 events or K4240 process
' parameters, and writing the choice back into a cell of the calling form's grid. The globals
' gSelectedCatalog, gCatalogFormWasOpendFromForm and gCatalogRow, set by the caller, decide which
' file is read, which grid cell is parsed on load and which cell receives the result. Load fills
' the catalog grid and the sub-catalog combo, and the combo then hides rows outside the chosen
' sub-catalog. For K4240, SelectionChanged and FillDataGridProcessParameterValue move the selected
' values of one parameter between its colSelectedValues text and the checkboxes of the second
' grid. btnOK saves the last of these selections and formats the checked rows into the caller's
' value string.
Option Compare Text
Imports System.ComponentModel
Imports PcdWeldetro_ObjectLibrary
<DesignerCategory("Code")> _
Partial Public Class frmCatalogValueSelection
    'Data members
    Private MyCurrentCatalogs As New classWeldetroMainCatalog
    ''' <summary>
    ''' Index of the catalog row whose values are currently shown in dgvProcessParameterValue;
    ''' checked values are saved back into this row before it changes.
    ''' </summary>
    Private iSelectedRow As Integer = 0

    ''' <summary>
    ''' Sizes the dialog to its caller, sets up the columns for the catalog, reads the catalog file
    ''' and fills the grid, checking each row that appears in the caller's current value.
    ''' </summary>
    Private Sub frmCatalogValueSelection_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim sFileName As String

        Me.Cursor = Cursors.WaitCursor

        ' Any other caller value leaves the size and position set by the designer.
        If gCatalogFormWasOpendFromForm = "Main" Then
            Me.Size = frmMain.Size
            Me.Left = frmMain.Left
            Me.Top = frmMain.Top
        ElseIf gCatalogFormWasOpendFromForm = "SelectPP" Then
            Me.Size = frmSelectPartProgram.Size
            Me.Left = frmSelectPartProgram.Left
            Me.Top = frmSelectPartProgram.Top
        End If

        ' K4220 rows are checked by hand, so the checkbox is editable. K4240 rows are checked only
        ' through their values in the second grid, so the checkbox is read-only and the extra
        ' column and value group are shown.
        If gSelectedCatalog = "K4220" Then
            dgvCatalogValues1.Columns("colChecked").ReadOnly = False
            dgvCatalogValues1.Columns("colChecked").DefaultCellStyle.BackColor = Color.AntiqueWhite
            dgvCatalogValues1.Columns("colKxxx2").HeaderText = "K4222"
            dgvCatalogValues1.Columns("colKxxx2").ToolTipText = gRM.GetString("sEventNumber")
            dgvCatalogValues1.Columns("colKxxx3").HeaderText = "K4223"
            dgvCatalogValues1.Columns("colKxxx3").ToolTipText = gRM.GetString("sEventText")
            dgvCatalogValues1.Columns("colKxxx4").Visible = False
            gbPPValues.Visible = False
        ElseIf gSelectedCatalog = "K4240" Then
            dgvCatalogValues1.Columns("colChecked").ReadOnly = True
            dgvCatalogValues1.Columns("colChecked").DefaultCellStyle.BackColor = Color.LightGray
            dgvCatalogValues1.Columns("colKxxx2").HeaderText = "K4242"
            dgvCatalogValues1.Columns("colKxxx2").ToolTipText = gRM.GetString("sProcessParamNumber")
            dgvCatalogValues1.Columns("colKxxx3").HeaderText = "K4243"
            dgvCatalogValues1.Columns("colKxxx3").ToolTipText = gRM.GetString("sProcessParamName")
            dgvCatalogValues1.Columns("colKxxx4").Visible = True
            dgvCatalogValues1.Columns("colKxxx4").HeaderText = "K4244"
            dgvCatalogValues1.Columns("colKxxx4").ToolTipText = gRM.GetString("sProcessParamShortText")
            gbPPValues.Visible = True
        End If

        ' For example, <catalog path>\K4220.WeldetroCatalog.xml.
        sFileName = gsCatalogPath & "\" & gSelectedCatalog & ".WeldetroCatalog.xml"

        ' A missing file shows a message and stops loading, but unlike a read failure it leaves OK
        ' enabled. In both cases MyCurrentCatalogs keeps the instance created with the field.
        If IO.File.Exists(sFileName) Then
            Try
                ' If the file cannot be read, a message is shown, OK is disabled and loading stops.
                MyCurrentCatalogs = classWeldetroMainCatalog.XmlDeserializeclassWeldetroMainCatalog(sFileName)
            Catch ex As Exception
                MessageBox.Show(sFileName & " " & ex.Message, "frmCatalogValueSelection_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
                btnOK.Enabled = False
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try
        Else
            MessageBox.Show(sFileName & " " & gRM.GetString("sFileNotExist"), "frmCatalogValueSelection_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'Fill the combobox with the Catalogs
        comboCatalogs.Items.Clear()
        ' Combo index 0 is the whole main catalog and index n is sub-catalog n-1 in list order.
        ' ComboBox1_SelectedIndexChanged relies on this order and on the number written in
        ' parentheses.
        comboCatalogs.Items.Add("(0) [" & MyCurrentCatalogs.MainCatalogName & "]")
        For Each CurrentSubCatalog As classWeldetroSubCatalog In MyCurrentCatalogs.SubCatalog
            comboCatalogs.Items.Add("   (" & CurrentSubCatalog.SubCatalogNumber & ") [" & CurrentSubCatalog.CatalogName & "]")
        Next CurrentSubCatalog

        'Fill the data grid view with values
        'Prepare the dataGridView1. 
        dgvCatalogValues1.Rows.Clear()
        dgvProcessParameterValue.Rows.Clear()

        ' Holds the comma-separated entries of the caller's current value, which this loop matches
        ' against each catalog row.
        Dim arySets() As String
        If gCatalogFormWasOpendFromForm = "SelectPP" Then
            sFileName = frmSelectPartProgram.dgvWeldetroData.Rows(gCatalogRow).Cells("colValue").FormattedValue
            If gSelectedCatalog = "K4240" Then
                'The first and last character need to be deleted e.g. ( Nr1,Nr23 ) -> becomes Nr1,Nr23
                If sFileName <> "" Then
                    ' This strips the brackets that btnOK puts around a K4240 value, e.g. "[3 12,7
                    ' 2]" becomes "3 12,7 2"; the K4220 format has no brackets.
                    sFileName = sFileName.Substring(1, sFileName.Length - 2)
                End If
            End If
            'In the combobox might be more than one value. e.g. Nr1,Nr23
            arySets = sFileName.Split(CType(",", Char()))
        ElseIf gCatalogFormWasOpendFromForm = "Main" Then
            sFileName = frmMain.dgvKeySettings.Rows(gCatalogRow).Cells("colValue").FormattedValue
            'The first and last character need to be deleted if a bracket = "[" is found in the string e.g. ( Nr1,Nr23 ) -> becomes Nr1,Nr23
            If gSelectedCatalog = "K4240" Then
                If sFileName <> "" Then
                    sFileName = sFileName.Substring(1, sFileName.Length - 2)
                End If
            End If
            'In the combobox might be more than one value. e.g. Nr1,Nr23
            arySets = sFileName.Split(CType(",", Char()))
        Else
            'If this form called from any other than the fom Main, then no data exist yet.
            arySets = New String(0) {}
        End If

        'Loop through the catalog values. getting value and the number
        For Each CurrentCatalogValue As classWeldetroCatalogValue In MyCurrentCatalogs.CatalogValues
            'Create the row
            Dim MyData As New DataGridViewRow
            ' The cells must be added in the grid's column order: checkbox, number, Kxxx2, Kxxx3,
            ' and for K4240 also Kxxx4 and the selected values.
            Dim Mychkc As New DataGridViewCheckBoxCell
            Mychkc.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dim MyNumb As New DataGridViewTextBoxCell
            MyNumb.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Dim MyK4222 As New DataGridViewTextBoxCell
            MyK4222.Style.Alignment = DataGridViewContentAlignment.MiddleLeft ' alternatively you can use MiddleCenter
            Dim MyK4223 As New DataGridViewTextBoxCell
            MyK4223.Style.Alignment = DataGridViewContentAlignment.MiddleLeft ' alternatively you can use MiddleCenter
            Dim MyK4244 As New DataGridViewTextBoxCell
            MyK4244.Style.Alignment = DataGridViewContentAlignment.MiddleLeft ' alternatively you can use MiddleCenter
            Dim MyValues As New DataGridViewTextBoxCell
            MyValues.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Add the cell values
            MyNumb.Value = CurrentCatalogValue.Number
            MyK4222.Value = CurrentCatalogValue.Kxxx2
            MyK4223.Value = CurrentCatalogValue.Kxxx3
            If gSelectedCatalog = "K4240" Then
                MyK4244.Value = CurrentCatalogValue.Kxxx4
            End If
            'loop through the array of the value found in the MainCatalog
            For Each sValue As String In arySets
                ' K4220 entries are bare numbers. K4240 entries are "parameter value" pairs, and
                ' one parameter may appear in several entries.
                If gSelectedCatalog = "K4220" Then
                    If CStr(CurrentCatalogValue.Number) = sValue Then
                        Mychkc.Value = True
                    End If
                Else
                    ' With entries "3 12" and "3 15", row 3 first gets "12" and is checked, and
                    ' then gets "12,15" in its colSelectedValues cell.
                    Dim arySet2() As String = sValue.Split(CType(" ", Char()))
                    If arySet2(0) = CStr(CurrentCatalogValue.Number) Then
                        If CStr(MyValues.Value) = "" Then
                            MyValues.Value = arySet2(1)
                            Mychkc.Value = True
                        Else
                            MyValues.Value = MyValues.Value.ToString & "," & arySet2(1)
                        End If
                    End If
                End If
            Next

            ' Add the cells to the row
            MyData.Cells.Add(Mychkc)
            MyData.Cells.Add(MyNumb)
            MyData.Cells.Add(MyK4222)
            MyData.Cells.Add(MyK4223)
            ' K4220 rows have only four cells, matching the columns used for that catalog.
            If gSelectedCatalog = "K4240" Then
                MyData.Cells.Add(MyK4244)
                MyData.Cells.Add(MyValues)
            End If
            'now add the row
            dgvCatalogValues1.Rows.Add(MyData)
        Next 'CurrentCatalogValue
        ' After Items.Clear the index is -1, so setting it to 0 raises SelectedIndexChanged, which
        ' shows all rows.
        comboCatalogs.SelectedIndex = 0
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Filters the catalog grid to the rows of the chosen sub-catalog, or shows every row for the
    ''' main catalog.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboCatalogs.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Dim i As Integer
        ' Receives the number in the parentheses: for "   (3) [Name]", InStr finds "(" at 4 and
        ' ")" at 6 (1-based), so Substring(4, 6 - 5) gives "3". Only whether it is 0 matters; the
        ' sub-catalog itself is taken from SelectedIndex.
        Dim iSelectedCatalog As Integer

        'Identify which catalog is selected
        iSelectedCatalog = comboCatalogs.Text.Substring(InStr(comboCatalogs.Text, "(", CompareMethod.Text), InStr(comboCatalogs.Text, ")", CompareMethod.Text) - (InStr(comboCatalogs.Text, "(", CompareMethod.Text) + 1))

        i = 0
        ' All rows are made visible first, so that hiding rows for a new choice does not add to
        ' what an earlier choice hid.
        For Each DataRow As DataGridViewRow In dgvCatalogValues1.Rows
            'just run through the values, and make every line visible.
            Try
                dgvCatalogValues1.Rows(i).Visible = True
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ComboBox1_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            'To increment the row number
            i = i + 1
        Next
        ' A row stays visible only if its number is listed in the sub-catalog's SubCatalogItems.
        If iSelectedCatalog <> 0 Then
            'now make the correct lines invisible (The ones not belonging to the selected catalog)
            i = 0
            Dim iNumber As Integer
            For Each DataRow As DataGridViewRow In dgvCatalogValues1.Rows
                iNumber = CInt(DataRow.Cells("colNumber").Value)

                Try
                    ' SelectedIndex - 1 gives the position in SubCatalog because index 0 is the
                    ' main catalog entry.
                    If MyCurrentCatalogs.SubCatalog.Item(comboCatalogs.SelectedIndex - 1).SubCatalogItems.IndexOf(iNumber) = -1 Then
                        Try
                            dgvCatalogValues1.Rows(i).Visible = False
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, "ComboBox1_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "ComboBox1_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                'To increment the row number
                i = i + 1
            Next
        End If
        ' Focus goes back to the grid after each filter change.
        dgvCatalogValues1.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the result string from the checked rows, writes it into the caller's cell and closes
    ''' the dialog.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Cursor = Cursors.WaitCursor
        Dim sValues As String = ""

        ' The last shown selection exists only as checkboxes in the second grid. It is rebuilt
        ' into row iSelectedRow here, and the row stays unchecked if no value is checked.
        If gSelectedCatalog = "K4240" Then
            'Bring the selected values into the line with the selected PP
            dgvCatalogValues1.Rows(iSelectedRow).Cells("colSelectedValues").Value = ""
            dgvCatalogValues1.Rows(iSelectedRow).Cells("colChecked").Value = False
            For Each dataRow As DataGridViewRow In dgvProcessParameterValue.Rows
                If CBool(dataRow.Cells("colSelect").FormattedValue) Then
                    If CStr(dgvCatalogValues1.Rows(iSelectedRow).Cells("colSelectedValues").Value) <> "" Then
                        dgvCatalogValues1.Rows(iSelectedRow).Cells("colSelectedValues").Value = CStr(dgvCatalogValues1.Rows(iSelectedRow).Cells("colSelectedValues").Value) & "," & CStr(dataRow.Cells("colNr").FormattedValue)
                    Else
                        dgvCatalogValues1.Rows(iSelectedRow).Cells("colSelectedValues").Value = CStr(dataRow.Cells("colNr").FormattedValue)
                    End If
                    ' Set the checkbox beside the catalog value in the first grid (dgvCatalogValues1)
                    dgvCatalogValues1.Rows(iSelectedRow).Cells("colChecked").Value = True
                End If
            Next
        End If

        ' K4220 gives a comma list of numbers, e.g. "3,7". K4240 gives one "parameter value" pair
        ' for each selected value, inside brackets, which is the format Load parses.
        sValues = ""
        For Each dataRow As DataGridViewRow In dgvCatalogValues1.Rows
            If CBool(dataRow.Cells("colChecked").FormattedValue) Then
                If sValues.Length = 0 Then
                    If gSelectedCatalog = "K4220" Then
                        sValues = CStr(dataRow.Cells("colNumber").FormattedValue)
                    ElseIf gSelectedCatalog = "K4240" Then
                        ' A first checked row 3 with colSelectedValues "12,15" gives "[3 12,3 15",
                        ' and a later row 7 with "2" adds ",7 2".
                        Dim arySets() As String = CStr(dataRow.Cells("colSelectedValues").FormattedValue).Split(CType(",", Char()))
                        sValues = "["
                        For Each sSet As String In arySets
                            If sValues = "[" Then
                                sValues = sValues & CStr(dataRow.Cells("colNumber").FormattedValue) & " " & sSet
                            Else
                                sValues = sValues & "," & CStr(dataRow.Cells("colNumber").FormattedValue) & " " & sSet
                            End If
                        Next
                    End If
                Else
                    If gSelectedCatalog = "K4220" Then
                        sValues = sValues & "," & CStr(dataRow.Cells("colNumber").FormattedValue)
                    ElseIf gSelectedCatalog = "K4240" Then
                        Dim arySets() As String = CStr(dataRow.Cells("colSelectedValues").FormattedValue).Split(CType(",", Char()))
                        For Each sSet As String In arySets
                            sValues = sValues & "," & CStr(dataRow.Cells("colNumber").FormattedValue) & " " & sSet
                        Next
                    End If
                End If
            End If
        Next
        ' The closing bracket is added only if some row was checked, so an empty selection writes
        ' an empty string.
        If gSelectedCatalog = "K4240" Then
            If sValues <> "" Then
                sValues = sValues & "]"
            End If
        End If
        ' Writes into the same cell that Load read the current value from.
        If gCatalogFormWasOpendFromForm = "SelectPP" Then
            frmSelectPartProgram.dgvWeldetroData.Rows(gCatalogRow).Cells("colValue").Value = sValues
            frmSelectPartProgram.Show()
        ElseIf gCatalogFormWasOpendFromForm = "Main" Then
            frmMain.dgvKeySettings.Rows(gCatalogRow).Cells("colValue").Value = sValues
        End If

        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything back to the caller.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lists the values allowed for one process parameter in the second grid, checking those
    ''' already saved in the selected row's colSelectedValues text.
    ''' </summary>
    Private Sub FillDataGridProcessParameterValue(ByVal ProcessParameterNumber As Integer)
        Dim ListValues As List(Of Integer)
        Dim MyCatalogValue As classWeldetroCatalogProcessParameterValue

        Me.Cursor = Cursors.WaitCursor
        dgvProcessParameterValue.Rows.Clear()

        ListValues = New List(Of Integer)
        ' Looks up the parameter in CatalogValues and takes the value numbers listed for it.
        ListValues = MyCurrentCatalogs.CatalogValues.Search(ProcessParameterNumber).ValueList

        ' The saved selection is read before the loop, because the loop empties the cell.
        Dim theString As String = CStr(dgvCatalogValues1.SelectedRows(0).Cells("colSelectedValues").FormattedValue)
        Dim theStringArray() As String = theString.Split(CType(",", Char()))


        ' Once a value row has been added, the selected row's colSelectedValues is emptied, so the
        ' choice is then held only by the checkboxes until SelectionChanged or btnOK writes it
        ' back. If the list is empty, the cell keeps its text.
        For Each catalogValueNumber As Integer In ListValues

            'Create the row
            Dim MyData As New DataGridViewRow
            Dim Mychkc As New DataGridViewCheckBoxCell
            Mychkc.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dim MyNumb As New DataGridViewTextBoxCell
            MyNumb.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Dim MyK4245 As New DataGridViewTextBoxCell
            MyK4245.Style.Alignment = DataGridViewContentAlignment.MiddleLeft ' alternatively you can use MiddleCenter
            Dim MyK4246 As New DataGridViewTextBoxCell
            MyK4246.Style.Alignment = DataGridViewContentAlignment.MiddleLeft ' alternatively you can use MiddleCenter

            ' Add the cell values
            MyCatalogValue = MyCurrentCatalogs.ProcessParameterValue.Search(catalogValueNumber)

            MyNumb.Value = MyCatalogValue.Number

            ' An empty cell splits to one empty entry; this check skips that entry so that CDbl is
            ' never given "".
            If theStringArray IsNot Nothing AndAlso theStringArray(0) <> "" Then
                For Each zahl As String In theStringArray
                    ' The saved entries are text, so each one is converted to a number for the
                    ' comparison.
                    If MyCatalogValue.Number = CDbl(zahl) Then
                        Mychkc.Value = True
                        Exit For
                    End If
                Next
            End If

            MyK4245.Value = MyCatalogValue.Kxxx5
            MyK4246.Value = MyCatalogValue.Kxxx6
            ' Add the cells to the row
            MyData.Cells.Add(Mychkc)
            MyData.Cells.Add(MyNumb)
            MyData.Cells.Add(MyK4245)
            MyData.Cells.Add(MyK4246)
            'now add the row
            dgvProcessParameterValue.Rows.Add(MyData)
            ' also clear the row in the dgvCatalogValue
            dgvCatalogValues1.SelectedRows(0).Cells("colSelectedValues").Value = ""
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' For K4240, saves the checked values of the row that was shown before, then shows the values
    ''' of the newly selected row.
    ''' </summary>
    Private Sub dgvCatalogValues1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvCatalogValues1.SelectionChanged
        Dim PPNumber As Integer

        ' The toolkit also reports a change while no row is selected (between two clicked rows);
        ' then nothing is saved or filled.
        If gSelectedCatalog = "K4240" AndAlso dgvCatalogValues1.SelectedRows.Count > 0 Then
            Me.Cursor = Cursors.WaitCursor

            ' iSelectedRow still points to the previous row here, whose colSelectedValues was
            ' emptied when it was filled, so appending rebuilds that row's selection.
            Try
                'First save the state of the selected rows (Values) in the second grid (dgvCatalogValue)
                For Each dataRow As DataGridViewRow In dgvProcessParameterValue.Rows
                    If CBool(dataRow.Cells("colSelect").FormattedValue) Then
                        If CStr(dgvCatalogValues1.Rows(iSelectedRow).Cells("colSelectedValues").Value) <> "" Then
                            dgvCatalogValues1.Rows(iSelectedRow).Cells("colSelectedValues").Value = CStr(dgvCatalogValues1.Rows(iSelectedRow).Cells("colSelectedValues").Value) & "," & CStr(dataRow.Cells("colNr").FormattedValue)
                        Else
                            dgvCatalogValues1.Rows(iSelectedRow).Cells("colSelectedValues").Value = CStr(dataRow.Cells("colNr").FormattedValue)
                        End If
                        'now set the checkbox beside the catalog value (dgvCatalogValues1)
                        dgvCatalogValues1.Rows(iSelectedRow).Cells("colChecked").Value = True
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "dgvCatalogValues1_SelectionChanged", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            'Now fill the Process Parameter Value Grid
            iSelectedRow = dgvCatalogValues1.Rows.IndexOf(dgvCatalogValues1.SelectedRows(0))
            ' iSelectedRow is updated only after the save above, otherwise the old checkboxes
            ' would be written into the new row.
            PPNumber = CInt(dgvCatalogValues1.Rows(iSelectedRow).Cells("colNumber").FormattedValue)
            FillDataGridProcessParameterValue(PPNumber)
            Me.Cursor = Cursors.Default
        End If
    End Sub


End Class
