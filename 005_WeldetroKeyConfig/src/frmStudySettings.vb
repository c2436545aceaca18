' Lets the user edit, for each study type in a list, a default, minimum and maximum integer for
' five fixed keys in a grid, and stores each study's values in its own XML file under the Settings
' folder of the system visible data path. Choosing a study first saves the study being left, then
' rebuilds the grid rows, then loads the chosen study's XML file if it exists, or otherwise builds
' values from classStudy.subSetCharacteristicDataForStudies. strLastSelectedItem is the state
' these steps share, because it names the file SaveValuesToXml writes. A cell edit handler clears
' any entry that is negative, not a number, or breaks the order min ≤ default ≤ max. Option
' Compare Text makes every string comparison here case-insensitive, including the study name
' filter, the "X" checks and the key Select Case.
Option Compare Text
Imports System.Resources
Public Class frmStudySettings
    ''' <summary>
    ''' One key-values object per grid row. The same instance is reused on every save: its
    ''' properties are overwritten and then assigned to a new classStudyKeySettings.
    ''' </summary>
    Private MyKeyValuesK2205 As New PcdWeldetro_ObjectLibrary.classKeyValues()
    Private MyKeyValuesK2213 As New PcdWeldetro_ObjectLibrary.classKeyValues()
    Private MyKeyValuesK2220 As New PcdWeldetro_ObjectLibrary.classKeyValues()
    Private MyKeyValuesK2221 As New PcdWeldetro_ObjectLibrary.classKeyValues()
    Private MyKeyValuesK2222 As New PcdWeldetro_ObjectLibrary.classKeyValues()
    Private bNoNumberEntered As Boolean
    ''' <summary>
    ''' Empty until the first selection finishes loading. After that it holds the study whose values
    ''' are in the grid, so SaveValuesToXml writes to that study's file.
    ''' </summary>
    Private strLastSelectedItem As String = ""

    ''' <summary>
    ''' Runs however the form closes, including the title bar close button, so frmMain becomes
    ''' visible again even when neither OK nor Cancel was pressed.
    ''' </summary>
    Private Sub frmStudySettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.Visible = True
    End Sub

    ''' <summary>
    ''' Points F1 help for this form at the "Setting_Up_Study_Options.htm" topic inside the help
    ''' file that frmMain supplies.
    ''' </summary>
    Private Sub InitializeHelpProvider()
        HelpProviderStudySetup.HelpNamespace = frmMain.GetHelpFullFileName
        HelpProviderStudySetup.SetHelpNavigator(Me, HelpNavigator.Topic)
        HelpProviderStudySetup.SetHelpKeyword(Me, "Setting_Up_Study_Options.htm")
    End Sub

    ''' <summary>
    ''' Only the zh-CHS language gets an explicit font. Every other language keeps the fonts set in
    ''' the designer.
    ''' </summary>
    Private Sub InitializeUIFont()
        'UI font name setting
        If gsLanguage = "zh-CHS" Then
            grpStudyName.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            lstStudyName.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            grpKeySettings.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            lblK2202.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            txtK2202.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            DataGridView1.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            btnOK.Font = New System.Drawing.Font("Microsoft YaHei", 9)
            btnCancel.Font = New System.Drawing.Font("Microsoft YaHei", 9)
        End If
    End Sub
    ''' <summary>
    ''' InitializeListBox must run last. Setting SelectedIndex there raises SelectedIndexChanged,
    ''' which builds the grid and loads the first study while the form is still loading.
    ''' </summary>
    Private Sub frmStudySettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitializeHelpProvider()

        InitializeUIFont()

        InitializeListBox()

    End Sub
    ''' <summary>
    ''' Fills the list with the allowed study types, then selects the first one, which triggers
    ''' loading it.
    ''' </summary>
    Private Sub InitializeListBox()

        Try
            lstStudyName.Items.Clear()


            ' Enum.GetNames returns the names in order of enum value, so the list follows the
            ' enum's order, not the order of the names in the filter below.
            For Each studyName As String In System.Enum.GetNames(GetType(PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes))
                ' Only these nine enum names are offered. Because of Option Compare Text, a member
                ' spelled "type1" would also pass.
                If studyName = "Type1" Or studyName = "Type2" Or studyName = "Type3" Or studyName = "ProcessCapability" Or studyName = "ToolChange" Or studyName = "ColdStartTest" Or studyName = "SpecialStudy" Or studyName = "PreRunTest1Part" Or studyName = "PreRunTest5Parts" Then

                    lstStudyName.Items.Add(studyName)
                End If
            Next
            ' If no name matches, nothing is selected and no study gets loaded.
            If lstStudyName.Items.Count > 0 Then
                lstStudyName.SelectedIndex = 0
            End If

        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in InitializeListBox in frmStudySettings, Error Message:" + ex.Message)
            MessageBox.Show(ex.Message, "InitializeListBox", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the five rows in a fixed order. SetDefaultValues and SaveValuesToXml address rows 0
    ''' to 4 by index as K2205, K2213, K2220, K2221 and K2222, so a change to this order or list
    ''' must be made in all three methods.
    ''' </summary>
    Private Sub InitializeDataGrid()
        Try
            txtK2202.Text = ""
            ' Clearing the rows drops every value and read-only state, which is why the caller
            ' saves the previous study before calling this method.
            DataGridView1.Rows.Clear()

            DataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            DataGridView1.Columns("colKey").Width = 100
            DataGridView1.Columns("colDef").Width = 160
            DataGridView1.Columns("colMin").Width = 160
            DataGridView1.Columns("colMax").Width = 160

            CreateRowForDataGrid("K2205")

            CreateRowForDataGrid("K2213")

            CreateRowForDataGrid("K2220")

            CreateRowForDataGrid("K2221")

            CreateRowForDataGrid("K2222")

        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in InitializeComboBox in frmStudySettings, Error Message:" + ex.Message)
            MessageBox.Show(ex.Message, "InitializeDataGrid", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Builds one row: a gray, read-only key cell whose tooltip is the resource string named by the
    ''' key, followed by three text cells. Everywhere else, cell position 1 is read and written as
    ''' the default, position 2 as the minimum and position 3 as the maximum, whatever the local
    ''' variable names say.
    ''' </summary>
    Public Sub CreateRowForDataGrid(ByVal Key As String)
        Dim row As DataGridViewRow = New DataGridViewRow()

        Dim KeyCell As New DataGridViewTextBoxCell()
        Dim DefaultCell As New DataGridViewTextBoxCell
        Dim MaxCell As New DataGridViewTextBoxCell
        Dim MinCell As New DataGridViewTextBoxCell
        Try
            KeyCell.Value = Key
            KeyCell.ToolTipText = gRM.GetString(Key)
            KeyCell.Style.BackColor = Color.LightGray
            row.Cells.Add(KeyCell)
            row.Cells(0).ReadOnly = True
            row.Cells.Add(MinCell)
            row.Cells.Add(DefaultCell)
            row.Cells.Add(MaxCell)
            DataGridView1.Rows.Add(row)

        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in CreateRowForDataGrid in frmStudySettings, Error Message:" + ex.Message)
            MessageBox.Show(ex.Message, "CreateRowForDataGrid", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Replaces StudyKeySettings with the deserialized file and returns True only when the study's
    ''' file exists. It returns False when the file is missing, or after showing an error when
    ''' reading fails, and in both cases the caller's object is left as it was.
    ''' </summary>
    Public Function GetKeySettingsForStudyType(ByVal StudyType As String, ByRef StudyKeySettings As PcdWeldetro_ObjectLibrary.classStudyKeySettings) As Boolean
        Try
            Dim strFile As String
            Dim bFound As Boolean


            ' For StudyType "Type1" this gives "<data path>\Settings\Type1.StudySettings.XML", the
            ' same name SaveValuesToXml builds from strLastSelectedItem.
            strFile = PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & "\Settings\" + StudyType + ".StudySettings.XML"


            bFound = My.Computer.FileSystem.FileExists(strFile)
            If bFound Then
                StudyKeySettings = PcdWeldetro_ObjectLibrary.classStudyKeySettings.XmlDeserializeStudyKeySettings(strFile)

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in GetKeySettingsForStudyType in frmStudySettings, Error Message:" + ex.Message)
            MessageBox.Show(ex.Message, "GetKeySettingsForStudyType", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Used when a study has no saved file. Each key value comes back through the ByRef arguments.
    ''' "X" or an empty value leaves the row blank and editable. Any other value fixes the row: it
    ''' becomes gray and read-only and holds that value as default, min and max alike.
    ''' </summary>
    Public Sub SetDefaultValues(ByVal StudyType As PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes)
        Dim Zero As String = ""
        Dim K2205 As String = ""
        Dim K2213 As String = ""
        Dim K2220 As String = ""
        Dim K2221 As String = ""
        Dim K2222 As String = ""

        Try
            ' The arguments are filled by reference. Zero goes to txtK2202, and the other five go
            ' to grid rows 0 to 4 in order.
            Call PcdWeldetro_ObjectLibrary.classStudy.subSetCharacteristicDataForStudies(StudyType, Zero, K2205, K2213, K2220, K2221, K2222)


            ' K2202 is shown but never editable in this form, so its saved value always comes from
            ' the file or from these defaults.
            txtK2202.BackColor = Color.LightGray
            txtK2202.ReadOnly = True

            txtK2202.Text = Zero

            ' Example: K2205 = "X" gives three empty editable cells. K2205 = "5" gives 5 / 5 / 5
            ' in a read-only row, and SaveValuesToXml later records that row as Fix = True.
            If K2205 = "X" Or K2205 = "" Then
                K2205 = ""
                DataGridView1.Rows(0).DefaultCellStyle.BackColor = Color.AntiqueWhite
                DataGridView1.Rows(0).Cells(1).ReadOnly = False
                DataGridView1.Rows(0).Cells(2).ReadOnly = False
                DataGridView1.Rows(0).Cells(3).ReadOnly = False
            Else
                DataGridView1.Rows(0).DefaultCellStyle.BackColor = Color.LightGray
                ' Making the row read-only also makes its cells report ReadOnly = True, and
                ' SaveValuesToXml reads that from cell 1 to set Fix.
                DataGridView1.Rows(0).ReadOnly = True
            End If

            ' These assignments run after the row's read-only state is set, and each one raises
            ' CellValueChanged. The handler checks each value against the values already in the
            ' row.
            DataGridView1.Rows(0).Cells(1).Value = K2205
            DataGridView1.Rows(0).Cells(2).Value = K2205
            DataGridView1.Rows(0).Cells(3).Value = K2205

            If K2213 = "X" Or K2213 = "" Then
                K2213 = ""
                DataGridView1.Rows(1).DefaultCellStyle.BackColor = Color.AntiqueWhite
                DataGridView1.Rows(1).Cells(1).ReadOnly = False
                DataGridView1.Rows(1).Cells(2).ReadOnly = False
                DataGridView1.Rows(1).Cells(3).ReadOnly = False
            Else
                DataGridView1.Rows(1).DefaultCellStyle.BackColor = Color.LightGray
                DataGridView1.Rows(1).ReadOnly = True
            End If

            DataGridView1.Rows(1).Cells(1).Value = K2213
            DataGridView1.Rows(1).Cells(2).Value = K2213
            DataGridView1.Rows(1).Cells(3).Value = K2213

            If K2220 = "X" Or K2220 = "" Then
                K2220 = ""
                DataGridView1.Rows(2).DefaultCellStyle.BackColor = Color.AntiqueWhite
                DataGridView1.Rows(2).Cells(1).ReadOnly = False
                DataGridView1.Rows(2).Cells(2).ReadOnly = False
                DataGridView1.Rows(2).Cells(3).ReadOnly = False
            Else
                DataGridView1.Rows(2).DefaultCellStyle.BackColor = Color.LightGray
                DataGridView1.Rows(2).ReadOnly = True
            End If

            DataGridView1.Rows(2).Cells(1).Value = K2220
            DataGridView1.Rows(2).Cells(2).Value = K2220
            DataGridView1.Rows(2).Cells(3).Value = K2220

            If K2221 = "X" Or K2221 = "" Then
                K2221 = ""
                DataGridView1.Rows(3).DefaultCellStyle.BackColor = Color.AntiqueWhite
                DataGridView1.Rows(3).Cells(1).ReadOnly = False
                DataGridView1.Rows(3).Cells(2).ReadOnly = False
                DataGridView1.Rows(3).Cells(3).ReadOnly = False
            Else
                DataGridView1.Rows(3).DefaultCellStyle.BackColor = Color.LightGray
                DataGridView1.Rows(3).ReadOnly = True
            End If

            DataGridView1.Rows(3).Cells(1).Value = K2221
            DataGridView1.Rows(3).Cells(2).Value = K2221
            DataGridView1.Rows(3).Cells(3).Value = K2221

            If K2222 = "X" Or K2222 = "" Then
                K2222 = ""
                DataGridView1.Rows(4).DefaultCellStyle.BackColor = Color.AntiqueWhite
                DataGridView1.Rows(4).Cells(1).ReadOnly = False
                DataGridView1.Rows(4).Cells(2).ReadOnly = False
                DataGridView1.Rows(4).Cells(3).ReadOnly = False
            Else
                DataGridView1.Rows(4).DefaultCellStyle.BackColor = Color.LightGray
                DataGridView1.Rows(4).ReadOnly = True
            End If

            DataGridView1.Rows(4).Cells(1).Value = K2222
            DataGridView1.Rows(4).Cells(2).Value = K2222
            DataGridView1.Rows(4).Cells(3).Value = K2222

        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in SetDefaultValues in frmStudySettings, Error Message:" + ex.Message)
            MessageBox.Show(ex.Message, "SetDefaultValues", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the grid's formatted text into the five key objects and serializes them, together with
    ''' K2202, to the file of strLastSelectedItem, not the current list selection. There is no Try
    ''' here, so any exception goes to the caller.
    ''' </summary>
    Public Sub SaveValuesToXml()

        Dim StudySettings As New PcdWeldetro_ObjectLibrary.classStudyKeySettings()

        StudySettings.K2202 = txtK2202.Text.Trim
        MyKeyValuesK2205.Def = DataGridView1.Rows(0).Cells(1).FormattedValue
        MyKeyValuesK2205.Min = DataGridView1.Rows(0).Cells(2).FormattedValue
        MyKeyValuesK2205.Max = DataGridView1.Rows(0).Cells(3).FormattedValue
        ' Fix is not stored in a cell. It is rebuilt from whether the default cell is read-only,
        ' which SetDefaultValues and the load code set from Fix or from a fixed default value.
        If DataGridView1.Rows(0).Cells(1).ReadOnly Then
            MyKeyValuesK2205.Fix = True
        Else
            MyKeyValuesK2205.Fix = False
        End If
        StudySettings.K2205 = MyKeyValuesK2205

        MyKeyValuesK2213.Def = DataGridView1.Rows(1).Cells(1).FormattedValue
        MyKeyValuesK2213.Min = DataGridView1.Rows(1).Cells(2).FormattedValue
        MyKeyValuesK2213.Max = DataGridView1.Rows(1).Cells(3).FormattedValue
        If DataGridView1.Rows(1).Cells(1).ReadOnly Then
            MyKeyValuesK2213.Fix = True
        Else
            MyKeyValuesK2213.Fix = False
        End If
        StudySettings.K2213 = MyKeyValuesK2213

        MyKeyValuesK2220.Def = DataGridView1.Rows(2).Cells(1).FormattedValue
        MyKeyValuesK2220.Min = DataGridView1.Rows(2).Cells(2).FormattedValue
        MyKeyValuesK2220.Max = DataGridView1.Rows(2).Cells(3).FormattedValue
        If DataGridView1.Rows(2).Cells(1).ReadOnly Then
            MyKeyValuesK2220.Fix = True
        Else
            MyKeyValuesK2220.Fix = False
        End If
        StudySettings.K2220 = MyKeyValuesK2220

        MyKeyValuesK2221.Def = DataGridView1.Rows(3).Cells(1).FormattedValue
        MyKeyValuesK2221.Min = DataGridView1.Rows(3).Cells(2).FormattedValue
        MyKeyValuesK2221.Max = DataGridView1.Rows(3).Cells(3).FormattedValue
        If DataGridView1.Rows(3).Cells(1).ReadOnly Then
            MyKeyValuesK2221.Fix = True
        Else
            MyKeyValuesK2221.Fix = False
        End If
        StudySettings.K2221 = MyKeyValuesK2221

        MyKeyValuesK2222.Def = DataGridView1.Rows(4).Cells(1).FormattedValue
        MyKeyValuesK2222.Min = DataGridView1.Rows(4).Cells(2).FormattedValue
        MyKeyValuesK2222.Max = DataGridView1.Rows(4).Cells(3).FormattedValue
        If DataGridView1.Rows(4).Cells(1).ReadOnly Then
            MyKeyValuesK2222.Fix = True
        Else
            MyKeyValuesK2222.Fix = False
        End If
        StudySettings.K2222 = MyKeyValuesK2222

        ' Called from SelectedIndexChanged before strLastSelectedItem changes, so this writes the
        ' study being left rather than the one just picked.
        StudySettings.XMLSerializeWeldetroData(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & "\Settings\" + strLastSelectedItem + ".StudySettings.XML")

    End Sub

    ''' <summary>
    ''' Saves only the study currently shown. Studies the user switched away from were already saved
    ''' during the switch.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveValuesToXml()
        frmMain.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Discards unsaved edits to the current study only. Any study left earlier in this session was
    ''' already written to its file during the switch.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        frmMain.Show()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks every value change, both typed by the user and written by the load code. A rejected
    ''' cell is set to "", which raises this event again and stops at the empty-text check below.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Header row events have RowIndex -1, which has no cell to check.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim strCellText As String = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue

        ' An empty cell is always allowed, so any of default, min or max may be left unset.
        If strCellText = "" Then
            Exit Sub
        End If

        Dim value As Integer

        Try


            ' Text that cannot be converted throws, and the Catch clears the cell.
            value = CType(strCellText, Integer)

            If value < 0 Then
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                Exit Sub
            Else
                Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                ' With a default present, a new min must not exceed it and a new max must not be
                ' below it. Example: default 5, min typed as 6 is cleared, and max typed as 4 is
                ' cleared.
                If Not (row.Cells(1).FormattedValue = "") Then 'defaut value is not empty
                    'check the value for min and max
                    Select Case e.ColumnIndex
                        Case 2
                            If CType(row.Cells(2).FormattedValue, Integer) > CType(row.Cells(1).FormattedValue, Integer) Then
                                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""

                            End If
                            Exit Sub
                        Case 3
                            If CType(row.Cells(3).FormattedValue, Integer) < CType(row.Cells(1).FormattedValue, Integer) Then
                                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""

                            End If
                            Exit Sub
                    End Select
                End If
                ' With no default, only min ≤ max is checked, and only once both are filled.
                ' Example: max 3, min typed as 4 is cleared.
                If row.Cells(1).FormattedValue = "" Then 'default value is empty before, requires min should not be greater than max
                    Select Case e.ColumnIndex
                        Case 2
                            If Not (row.Cells(3).FormattedValue = "") Then
                                If CType(row.Cells(2).FormattedValue, Integer) > CType(row.Cells(3).FormattedValue, Integer) Then
                                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                                End If
                            End If
                            Exit Sub
                        Case 3
                            If Not (row.Cells(2).FormattedValue = "") Then
                                'check min
                                If CType(row.Cells(2).FormattedValue, Integer) > CType(row.Cells(3).FormattedValue, Integer) Then
                                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                                End If
                            End If
                            Exit Sub
                    End Select
                End If
                'check the default value against min and max
                If Not (row.Cells(2).FormattedValue = "") Then
                    If CType(row.Cells(1).FormattedValue, Integer) < CType(row.Cells(2).FormattedValue, Integer) Then
                        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                    End If
                    'check col3
                    If Not (row.Cells(3).FormattedValue = "") Then
                        If CType(row.Cells(1).FormattedValue, Integer) > CType(row.Cells(3).FormattedValue, Integer) Then
                            DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                        End If
                    End If
                    Exit Sub
                ElseIf Not (row.Cells(3).FormattedValue = "") Then
                    ' When only a maximum is set, the default must not exceed it. For
                    ' example, default 11 with max 10 is cleared.
                    If CType(row.Cells(1).FormattedValue, Integer) > CType(row.Cells(3).FormattedValue, Integer) Then
                        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                    End If
                    Exit Sub
                End If
                ' Reached only when a default was entered into a row whose min and max are both
                ' empty, so there is nothing to compare.
                row = Nothing

            End If

        Catch ex As Exception
            ' The same Catch handles text that will not convert and any other failure, and logs
            ' the row and column before clearing the cell.
            gLogManager.Print("[Exception Error] Exception is thrown in DataGridView1.CellValueChanged in frmStudySettings, Error Message:" + ex.Message + ",Row=" + e.RowIndex.ToString() + ",Col=" + e.ColumnIndex.ToString())
            DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
        End Try
    End Sub

    ''' <summary>
    ''' Switching studies runs in this order: save the study being left, rebuild the rows, load the
    ''' new study, then record it as the last selection.
    ''' </summary>
    Private Sub lstStudyName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstStudyName.SelectedIndexChanged
        Try

            ' Skipped on the first selection, when nothing has been loaded yet. Saving must come
            ' before InitializeDataGrid clears the rows.
            If strLastSelectedItem <> "" Then
                SaveValuesToXml()
            End If

            InitializeDataGrid()

            Dim StudyKeySettings As New PcdWeldetro_ObjectLibrary.classStudyKeySettings()

            ' A saved file takes priority over defaults. Defaults are used only when the file is
            ' missing or cannot be read.
            If GetKeySettingsForStudyType(lstStudyName.SelectedItem.ToString(), StudyKeySettings) Then
                txtK2202.Text = StudyKeySettings.K2202
                txtK2202.ReadOnly = True
                txtK2202.BackColor = Color.LightGray
                Dim bReadOnly As Boolean
                For Each row As DataGridViewRow In DataGridView1.Rows
                    bReadOnly = False
                    ' The rows are matched by the key text in cell 0, not by index, so this loop
                    ' does not depend on the row order.
                    Select Case CType(row.Cells(0).FormattedValue, String)
                        Case "K2205"
                            row.Cells(1).Value = StudyKeySettings.K2205.Def
                            row.Cells(2).Value = StudyKeySettings.K2205.Min
                            row.Cells(3).Value = StudyKeySettings.K2205.Max
                            If StudyKeySettings.K2205.Fix = True Then
                                bReadOnly = True
                            End If
                        Case "K2213"
                            row.Cells(1).Value = StudyKeySettings.K2213.Def
                            row.Cells(2).Value = StudyKeySettings.K2213.Min
                            row.Cells(3).Value = StudyKeySettings.K2213.Max
                            If StudyKeySettings.K2213.Fix = True Then
                                bReadOnly = True
                            End If
                        Case "K2220"
                            row.Cells(1).Value = StudyKeySettings.K2220.Def
                            row.Cells(2).Value = StudyKeySettings.K2220.Min
                            row.Cells(3).Value = StudyKeySettings.K2220.Max
                            If StudyKeySettings.K2220.Fix = True Then
                                bReadOnly = True
                            End If
                        Case "K2221"
                            row.Cells(1).Value = StudyKeySettings.K2221.Def
                            row.Cells(2).Value = StudyKeySettings.K2221.Min
                            row.Cells(3).Value = StudyKeySettings.K2221.Max
                            If StudyKeySettings.K2221.Fix = True Then
                                bReadOnly = True
                            End If
                        Case "K2222"
                            row.Cells(1).Value = StudyKeySettings.K2222.Def
                            row.Cells(2).Value = StudyKeySettings.K2222.Min
                            row.Cells(3).Value = StudyKeySettings.K2222.Max
                            If StudyKeySettings.K2222.Fix = True Then
                                bReadOnly = True
                            End If
                        Case Else
                            bReadOnly = False

                    End Select
                    ' A Fix row becomes fully read-only and gray. Otherwise the row is made
                    ' editable, and the key cell is set read-only and gray again so the key name
                    ' stays protected.
                    If bReadOnly Then
                        row.ReadOnly = True
                        row.DefaultCellStyle.BackColor = Color.LightGray
                    Else
                        row.ReadOnly = False
                        row.DefaultCellStyle.BackColor = Color.AntiqueWhite
                        row.Cells(0).ReadOnly = True
                        row.Cells(0).Style.BackColor = Color.LightGray
                    End If
                Next

            Else

                Dim StudyType As PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes

                ' Turns the listed name back into its enum value so that
                ' subSetCharacteristicDataForStudies can supply that study's default values.
                StudyType = PcdWeldetro_ObjectLibrary.classStudy.GetEnumStudyType(lstStudyName.SelectedItem.ToString())

                SetDefaultValues(StudyType)
            End If
            ' Updated only after loading, so the next switch or OK saves the grid into this
            ' study's file.
            strLastSelectedItem = lstStudyName.SelectedItem.ToString()
            DataGridView1.Focus()
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in lstStudyName_SelectedIndexChanged in frmStudySettings, Error Message:" + ex.Message)
            MessageBox.Show(ex.Message, "lstStudyName_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
