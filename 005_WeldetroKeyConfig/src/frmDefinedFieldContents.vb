' Lets the user edit predefined values for each key that allows them, keeping one list of
' value/description entries per key and one XML file per key and language. On load, the key list
' is filled first, then every key's file is read into myValueLists at the same index, and then the
' first key is selected so the grid fills. Edits stay in memory: the grid's rows are copied back
' into the shown list on every key change and on OK. OK then writes every list to its file, while
' Cancel just closes. Option Compare Text makes every string comparison here case-insensitive,
' including the key checks.
Option Compare Text

Public Class frmDefinedFieldContents

    Private myValueCollection As PcdWeldetro_ObjectLibrary.CollectionDefinedFieldContents = New PcdWeldetro_ObjectLibrary.CollectionDefinedFieldContents
    ''' <summary>
    ''' Holds one entry per listKeys item, at the same index; LoadAllXML fills it and
    ''' SavePredefinedValues writes it, so the two must never get out of step.
    ''' </summary>
    Private myValueLists As New PcdWeldetro_ObjectLibrary.colDefinedFieldContents
    ' The list of myValueLists that the grid shows; the grid's rows go back into it on a key
    ' change and before saving.
    Private myShownValues As PcdWeldetro_ObjectLibrary.CollectionDefinedFieldContents

    ''' <summary>
    ''' Runs however the form closes, whether by OK, Cancel or the window's close box, so the main
    ''' window always comes back.
    ''' </summary>
    Private Sub frmDefinedFieldContents_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.Visible = True
    End Sub

    Private Sub InitializeHelpProvider()
        Me.HelpProviderPredefinedValueSetup.HelpNamespace = frmMain.GetHelpFullFileName
        Me.HelpProviderPredefinedValueSetup.SetHelpNavigator(Me, HelpNavigator.Topic)
        Me.HelpProviderPredefinedValueSetup.SetHelpKeyword(Me, "Setting_Up_Predefined_Values.htm")
    End Sub

    Private Sub InitializeUIFont()
        ' Only the simplified Chinese UI language gets this font; other languages keep the
        ' designer fonts.
        If gsLanguage = "zh-CHS" Then
            Me.grpDefinedFieldContents.Font = New Font("Microsoft YaHei", 9)
            Me.grpValueDescription.Font = New Font("Microsoft YaHei", 9)
            Me.listKeys.Font = New Font("Microsoft YaHei", 9)
            Me.lblSelectedKey.Font = New Font("Microsoft YaHei", 9)
            Me.dgvPredefinedValues.Font = New Font("Microsoft YaHei", 9)
            Me.btnOK.Font = New Font("Microsoft YaHei", 9)
            Me.btnCancel.Font = New Font("Microsoft YaHei", 9)
        End If
    End Sub

    Private Sub frmDefinedFieldContents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.PCDMIS

        ' The grid is set up before any key is selected. SetupListValues must run before
        ' LoadAllXML, because LoadAllXML loops over listKeys' items to decide which files to read.
        SetupDataGridPredefinedValues()
        SetupListValues()

        LoadAllXML()

        Try
            ' Selecting index 0 raises SelectedIndexChanged, which fills the grid. If no key is
            ' listed, this throws and the error is logged and shown instead.
            Me.listKeys.SetSelected(0, True)
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in frmDefinedFieldContents_Load, Error Message:" & ex.Message)

            MessageBox.Show(ex.Message, "frmDefinedFieldContents_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        InitializeHelpProvider()

        InitializeUIFont()
    End Sub

    Private Sub LoadAllXML()

        Dim mySaveName As String
        Dim mKey As String

        ' Clearing first keeps the lists aligned by index with listKeys, even if this method is
        ' called again.
        Me.myValueLists.Clear()

        For i As Integer = 0 To Me.listKeys.Items.Count - 1
            mKey = CStr(Me.listKeys.Items(i))
            ' The first five characters are the key code, because SetupListValues builds each item
            ' as key & " -- " & name. For example, "K2004 -- Part" with language "en" reads
            ' K2004.en.xml from the configured folder.
            mKey = mKey.Substring(0, 5)
            mySaveName = My.Settings.strPredefinedValuePath & "\" & mKey & "." & gsLanguage & ".xml"
            Me.myValueLists.Add(PcdWeldetro_ObjectLibrary.CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(mySaveName))
        Next

    End Sub

    Private Sub listKeys_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listKeys.SelectedIndexChanged

        Dim strKey As String = CStr(Me.listKeys.SelectedItem)
        Me.lblSelectedKey.Text = strKey
        Me.lblSelectedKey.Refresh()

        ' Only the key code is kept for the read-only check below; the label shows the full item
        ' text.
        strKey = strKey.Substring(0, 5)

        ' The list entry at a given index belongs to the key at the same index in listKeys. The
        ' grid is filled from it, and the rows of the key shown before go back into that key's
        ' list. Nothing reaches disk until OK, so Cancel discards edits.
        CopyGridToShownValues()
        myShownValues = Me.myValueLists.Item(Me.listKeys.SelectedIndex)
        Me.dgvPredefinedValues.Rows.Clear()
        For Each myValue As PcdWeldetro_ObjectLibrary.classDefinedFieldContent In myShownValues
            Me.dgvPredefinedValues.Rows.Add(myValue.Description, myValue.Value)
        Next

        ' These keys get a locked value column and no adding or deleting of rows, but their
        ' description cells stay editable. RemoveToolStripMenuItem_Click checks the same codes, so
        ' both lists must be kept the same.
        If strKey = "K0015" Or strKey = "K2004" Or strKey = "K2005" Or strKey = "K2006" Or strKey = "K2007" Or
            strKey = "K2008" Or strKey = "K2009" Or strKey = "K2015" Or strKey = "K2016" Or strKey = "K2120" Or
            strKey = "K2121" Or strKey = "K8501" Or strKey = "K8503" Then

            'read only here
            Me.dgvPredefinedValues.Columns("colValue").ReadOnly = True
            Me.dgvPredefinedValues.Columns("colValue").DefaultCellStyle.BackColor = System.Drawing.Color.LightGray
            Me.dgvPredefinedValues.AllowUserToAddRows = False
            Me.dgvPredefinedValues.AllowUserToDeleteRows = False
        Else
            'write here
            Me.dgvPredefinedValues.Columns("colValue").ReadOnly = False
            Me.dgvPredefinedValues.Columns("colValue").DefaultCellStyle.BackColor = System.Drawing.Color.AntiqueWhite
            Me.dgvPredefinedValues.AllowUserToAddRows = True
            Me.dgvPredefinedValues.AllowUserToDeleteRows = True
        End If

    End Sub

    ''' <summary>
    ''' Saving happens before Close, and FormClosed then shows the main window.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Cursor = Cursors.WaitCursor
        SavePredefinedValues()
        Me.Cursor = Cursors.Default

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub SavePredefinedValues()
        Dim mySaveName As String
        Dim mKey As String

        Me.Cursor = Cursors.WaitCursor
        ' The grid's rows for the shown key are copied back first; without this step, edits to the
        ' currently selected key would not be saved.
        CopyGridToShownValues()

        For i As Integer = 0 To Me.listKeys.Items.Count - 1
            mKey = CStr(Me.listKeys.Items(i))
            mKey = mKey.Substring(0, 5)
            mySaveName = My.Settings.strPredefinedValuePath & "\" & mKey & "." & gsLanguage & ".xml"
            ' Each file has its own Try, so a failed write is logged and shown and the loop
            ' carries on with the remaining keys.
            Try
                Me.myValueLists(i).XMLSerializeDefinedFieldContents(mySaveName)
            Catch ex As Exception
                gLogManager.Print("[Exception Error] Exception is thrown in SavePredefinedValues, Error Message:" & ex.Message)

                MessageBox.Show(ex.Message, My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try
        Next

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Works in place on the shown list by clearing it and re-adding every real row. The new-row
    ''' placeholder is skipped so an empty trailing entry is never stored. Before any key has been
    ''' selected there is no shown list, and nothing happens.
    ''' </summary>
    Private Sub CopyGridToShownValues()
        If myShownValues Is Nothing Then Exit Sub
        myShownValues.Clear()
        For Each row As DataGridViewRow In Me.dgvPredefinedValues.Rows
            If Not row.IsNewRow Then myShownValues.Add(New PcdWeldetro_ObjectLibrary.classDefinedFieldContent With {.Value = CStr(row.Cells("colValue").Value), .Description = CStr(row.Cells("colDescription").Value)})
        Next
    End Sub

    Private Sub SetupDataGridPredefinedValues()

        With Me.dgvPredefinedValues
            ' The grid is filled row by row from the chosen key's list, not bound to it.
            .DataSource = Nothing
            ' Shows the value column to the left of the description column, whatever their order
            ' in the designer.
            .Columns("colValue").DisplayIndex = 0
            .Columns("colDescription").DisplayIndex = 1

            .RowHeadersVisible = False      'hide the first column, which is the row header
            .Columns("colDescription").DefaultCellStyle.BackColor = System.Drawing.Color.AntiqueWhite
            ' This starting colour is replaced on each key change by the read-only or editable
            ' colour.
            .Columns("colValue").DefaultCellStyle.BackColor = System.Drawing.Color.LightGray

            .Columns("colDescription").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colValue").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("colDescription").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .Columns("colValue").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

            .Columns("colDescription").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("colValue").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

    End Sub

    Private Sub SetupListValues()

        ' With no global key list, the method returns without clearing listKeys, so LoadAllXML
        ' then works from whatever items the list already holds.
        If gMyKeyList Is Nothing OrElse gMyKeyList.Count = 0 Then Exit Sub

        Dim mKey As String
        Me.listKeys.Items.Clear()

        For Each myfield As PcdWeldetro_ObjectLibrary.classKeyField In gMyKeyList
            If myfield.PredefinedValue = True Then
                ' A custom field name, when set, takes the place of the standard one. For example,
                ' key K2004 with field name "Part" and no custom name gives "K2004 -- Part".
                If myfield.CustomFieldName = "" Then mKey = myfield.Key & " -- " & myfield.FieldName Else mKey = myfield.Key & " -- " & myfield.CustomFieldName
                Me.listKeys.Items.Add(mKey)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes the selected grid rows, but refuses for the same fixed keys that are read-only. The
    ''' rows only leave the grid here; they leave the stored list when the grid is next copied back,
    ''' on a key change or on OK.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click

        Dim mKey As String = CStr(Me.listKeys.SelectedItem)
        mKey = mKey.Substring(0, 5)
        If mKey = "K0015" Or mKey = "K2004" Or mKey = "K2005" Or mKey = "K2006" Or mKey = "K2007" Or
        mKey = "K2008" Or mKey = "K2009" Or mKey = "K2015" Or mKey = "K2016" Or mKey = "K2120" Or
        mKey = "K2121" Or mKey = "K8501" Or mKey = "K8503" Then
            MessageBox.Show(gRM.GetString("sPredefinedValNotRemoved"), gRM.GetString("sRemove"))
            Exit Sub
        End If

        For Each row As DataGridViewRow In Me.dgvPredefinedValues.SelectedRows
            ' The last row is skipped because, for editable keys, it is the grid's new-row
            ' placeholder, which a DataGridView does not allow to be removed.
            If Not row.Index = (Me.dgvPredefinedValues.Rows.Count - 1) Then
                Me.dgvPredefinedValues.Rows.Remove(row)
            End If
        Next

    End Sub
End Class
