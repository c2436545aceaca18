' Copies the edited grid rows back into the characteristic data list, writes the part and
' characteristic data to a data file, and finds repeated K2001 values and colors them. SaveFile
' drives the save: it settles a file name, commits pending edits, reads both grids, then in its
' Finally serializes myWeldetroData and runs VerifyDuplicationsForK2001, which clears old colors,
' collects duplicate row indexes with AreK2001ItemsDuplicated and paints them with
' HighlightDuplicatesForK2001. Long loops sit between LockDownMainWindow and UnlockMainWindow and
' share the progress bar and status line. Option Compare Text makes every = and <> string test
' here case-insensitive, while List.Contains and IndexOf remain case-sensitive.
Option Compare Text

Imports PcdWeldetro_ObjectLibrary
Imports System.ComponentModel


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " Member Variables "

#End Region

#Region " Controls "

#End Region

#Region " Read Data From DataGrid "

    ''' <summary>
    ''' Read current displayed values from datagrid to characteristic data
    ''' </summary>
    ''' <param name="charDataList">Chatacteristic Data List</param>
    ''' <remarks>This function will check if current data grid match an existing PCD with matching ID</remarks>
    Private Sub ReadCharDataFromDataGridView(ByRef charDataList As CollectionCharacteristicsData)
        ' The Try exists so the Catch can restore the progress bar, the cursors and the window
        ' lock before rethrowing, leaving the caller's handler with a usable window.
        Try
            Call LockDownMainWindow()
            Dim tempCharDataList As New CollectionCharacteristicsData
            ' The new list starts with element 0 of the current list, copied without reading the
            ' grid, and then gets one entry per grid row, so 3 rows give 4 entries.
            tempCharDataList.Add(Me.myCharacteristicDataList(0))
            Dim tempCharData As classCharacteristicData
            Dim counter As Integer = 0

            '/***** Get Progress Barvalue total. This should be all the rows on the window *****/
            Me.MyProgressBar.Maximum = Me.dgvCharacteristicsData.Rows.Count
            Me.MyProgressBar.Value = 0
            Me.MyProgressBar.Visible = True

            Call UpdateStatusMessage(gRM.GetString("sSaveWeldetroDataFile") & "...")

            For Each aRow As DataGridViewRow In Me.dgvCharacteristicsData.Rows
                Me.MyProgressBar.Value += 1
                ' Percentage of rows done, rounded by CType: row 1 of 3 gives 33.33, shown as 33;
                ' row 3 of 4 gives 75. Maximum is the row count, and the loop only runs when there
                ' is at least one row, so the division never sees zero.
                Dim percentCompleted As Integer = CType((CDbl(Me.MyProgressBar.Value) / CDbl(Me.MyProgressBar.Maximum)) * 100, Integer)
                Call UpdateStatusMessage(gRM.GetString("sSaveWeldetroDataFile") & " (" & percentCompleted.ToString & "%)...")
                ' Lets the status text and progress bar repaint during the loop; menus and toolbar
                ' are disabled meanwhile and the characteristics grid is read-only.
                Application.DoEvents()
                Dim sPcdId = aRow.Cells.Item("PcdId").FormattedValue.ToString
                ' The row is matched to its data object by PcdId, and that object is filled from
                ' the row and then appended to the new list. The CmdCounter conversion that
                ' follows throws on a blank or non-numeric cell, which lands in the Catch.
                tempCharData = myCharacteristicDataList.SearchId(sPcdId)

                '  Start with the non-configurable fields of the PCD.
                tempCharData.CmdCounter = CInt(CStr(aRow.Cells.Item("CmdCounter").FormattedValue))
                tempCharData.UID = aRow.Cells.Item("UID").FormattedValue
                tempCharData.Nominal = aRow.Cells("Nominal").FormattedValue
                tempCharData.UTol = aRow.Cells("UTol").FormattedValue
                tempCharData.LTol = aRow.Cells("LTol").FormattedValue

                tempCharData.FileNumber = aRow.Cells.Item("FileNumber").FormattedValue
                tempCharData.OrderInFile = aRow.Cells.Item("OrderInFile").FormattedValue

                '  Now handle the configurable fields.
                For Each aCell As DataGridViewCell In aRow.Cells

                    ' The column name is used directly as the property name handed to
                    ' SetPropertyValue.
                    Dim aColName As String = dgvCharacteristicsData.Columns(aCell.ColumnIndex).Name
                    ' Skips the columns already copied above and the picture column; under Option
                    ' Compare Text the name test ignores case.
                    If Not aColName = "CmdCounter" And Not aColName = "UID" And Not aColName = "CmdTypePicture" And Not aColName = "PcdId" And Not aColName = "Nominal" And Not aColName = "UTol" And Not aColName = "LTol" And Not aColName = "FileNumber" And Not aColName = "OrderInFile" Then
                        ' Blank cells are skipped, so a cell cleared in the grid leaves the
                        ' object's earlier value for that property unchanged.
                        If aCell.FormattedValue <> "" Then
                            tempCharData.SetPropertyValue(aColName, CStr(aCell.FormattedValue))
                        End If
                    End If
                Next

                ' next dgvrow
                counter = counter + 1

                tempCharDataList.Add(tempCharData)
            Next

            ' The ByRef parameter is replaced by the new list; SaveFile passes
            ' myCharacteristicDataList, so that field now points at the rebuilt list.
            charDataList = tempCharDataList
            Me.MyProgressBar.Value = 0
            Me.MyProgressBar.Visible = False
            Me.Cursor = Cursors.Default
            Me.dgvCharacteristicsData.Cursor = Cursors.Default
            Me.dgvPartData.Cursor = Cursors.Default

            ' UnlockMainWindow also reapplies the read-only columns that the lock cleared.
            Call UnlockMainWindow()

        Catch ex As Exception
            ' Same cleanup as the normal path, plus a Ready status, then the exception is rethrown
            ' to SaveFile's Catch.
            Me.MyProgressBar.Value = 0
            Me.MyProgressBar.Visible = False
            Me.Cursor = Cursors.Default
            Me.dgvCharacteristicsData.Cursor = Cursors.Default
            Me.dgvPartData.Cursor = Cursors.Default
            Call UpdateStatusMessage(gRM.GetString("sReady"))
            Call UnlockMainWindow()
            Throw ex
        End Try
    End Sub

#End Region

#Region " Duplication for K2001 "
    ''' <summary>
    ''' One entry per row in row order, so a list index equals the grid row index; an empty cell's
    ''' FormattedValue gives an empty string.
    ''' </summary>
    Private Function GetK2001StringListFromAllRows() As List(Of String)
        Dim result As New List(Of String)
        For Each aRow As DataGridViewRow In Me.dgvCharacteristicsData.Rows
            result.Add(aRow.Cells("K2001").FormattedValue.ToString)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Counts matches and stops at the second one. Example: list {"A","b","a"} with "A" returns
    ''' True, because = ignores case here; with "b" it returns False.
    ''' </summary>
    Private Function IsK2001DuplicatedInDataGridView(ByVal K2001Value As String, ByVal K2001StringList As List(Of String)) As Boolean

        Dim count As Integer = 0
        For Each aStr As String In K2001StringList
            If aStr = K2001Value Then
                count = count + 1
                If count > 1 Then Exit For
            End If
        Next

        Return count > 1
    End Function

    ''' <summary>
    ''' Same count as above, but reading the K2001 cell of each given row rather than a string list.
    ''' </summary>
    Private Function IsK2001DuplicatedInDataGridViewRows(ByVal K2001Value As String, ByVal DuplicatedRows As List(Of DataGridViewRow)) As Boolean
        Dim count As Integer = 0
        For Each aRow As DataGridViewRow In DuplicatedRows
            If aRow.Cells("K2001").FormattedValue.ToString = K2001Value Then
                count = count + 1
                If count > 1 Then Exit For
            End If
        Next

        Return count > 1
    End Function

    ''' <summary>
    ''' DuplicatedRows holds grid row indexes as built by AreK2001ItemsDuplicated. The bar's maximum
    ''' is the number of listed rows, so it reaches 100% at the last highlighted row; an empty list
    ''' leaves the loop body unused.
    ''' </summary>
    Public Sub HighlightDuplicatesForK2001(ByVal DuplicatedRows As List(Of Integer))

        Me.Cursor = Cursors.WaitCursor
        Call UpdateStatusMessage(gRM.GetString("sHighlightDuplicatesForK2001") & "...")
        Call LockDownMainWindow()

        Me.MyProgressBar.Value = 0
        Me.MyProgressBar.Visible = True
        Me.MyProgressBar.Maximum = DuplicatedRows.Count

        ' Walks every row and tests membership, so the cost grows with rows times listed indexes;
        ' only the K2001 cell of a listed row is recolored.
        For indexRow As Integer = 0 To Me.dgvCharacteristicsData.Rows.Count - 1
            If DuplicatedRows.Contains(indexRow) Then
                Me.MyProgressBar.Value += 1
                Dim percentCompleted As Integer = CType((CDbl(Me.MyProgressBar.Value) / CDbl(Me.MyProgressBar.Maximum)) * 100, Integer)
                Call UpdateStatusMessage(gRM.GetString("sHighlightDuplicatesForK2001") & " (" & percentCompleted.ToString & "%)...")
                Me.dgvCharacteristicsData.Rows(indexRow).Cells("K2001").Style.BackColor = m_ColorManager.DuplicatedItemBackColor
            End If
        Next

        Call UnlockMainWindow()

        Me.MyProgressBar.Value = 0
        Me.MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        Call UpdateStatusMessage("")
    End Sub

    ''' <summary>
    ''' Resets the K2001 cell color of every row, so rows that are no longer duplicated lose an
    ''' earlier highlight.
    ''' </summary>
    Public Sub ClearUpHightLightsForK2001()
        For indexRow As Integer = 0 To Me.dgvCharacteristicsData.Rows.Count - 1
            Me.dgvCharacteristicsData.Rows(indexRow).Cells("K2001").Style.BackColor = m_ColorManager.DefaultCellStyleBackColor
        Next
    End Sub

    ''' <summary>
    ''' Single pass over the rows. K2001List gets exactly one entry per row, Nothing for an empty
    ''' cell, so IndexOf yields the row index of the first occurrence. Example: values A, B, empty,
    ''' A, A give {0, 3} at row 3 and then {0, 3, 4} at row 4. Matching uses Contains, which is
    ''' case-sensitive, and the cell's raw Value, not its formatted text.
    ''' </summary>
    Private Function AreK2001ItemsDuplicated(ByRef duplicatedRows As List(Of Integer)) As Boolean
        Dim result As Boolean = False
        ' The caller's list is emptied first, so it holds only the indexes found by this run.
        duplicatedRows.Clear()

        Call LockDownMainWindow()
        Me.Cursor = Cursors.WaitCursor

        Me.MyProgressBar.Maximum = Me.dgvCharacteristicsData.Rows.Count
        Me.MyProgressBar.Value = 0
        Me.MyProgressBar.Visible = True

        Call UpdateStatusMessage(gRM.GetString("sCheckDuplicatesForK2001") & "...")

        Dim K2001List As New List(Of String)
        For Each aRow As DataGridViewRow In Me.dgvCharacteristicsData.Rows
            Me.MyProgressBar.Value += 1
            Dim percentCompleted As Integer = CType((CDbl(Me.MyProgressBar.Value) / CDbl(Me.MyProgressBar.Maximum)) * 100, Integer)
            Call UpdateStatusMessage(gRM.GetString("sCheckDuplicatesForK2001") & " (" & percentCompleted.ToString & "%)...")
            ' Empty cells never match one another: their Nothing placeholder only keeps the
            ' indexes aligned, and a string value never equals it.
            If Not aRow.Cells("K2001").Value Is Nothing Then

                Dim strK2001Val As String = aRow.Cells("K2001").Value.ToString
                If K2001List.Contains(strK2001Val) Then
                    result = True


                    Dim firstOccurenceIndex As Integer = K2001List.IndexOf(strK2001Val)
                    Dim nextOccurenceIndex As Integer = aRow.Index
                    ' The guard keeps the first occurrence from being added again on a third or
                    ' later copy; the current row is added once, since each row is visited once.
                    If Not duplicatedRows.Contains(firstOccurenceIndex) Then duplicatedRows.Add(firstOccurenceIndex)
                    duplicatedRows.Add(nextOccurenceIndex)

                End If

                ' Added even when it is a repeat, so the list stays aligned with the row indexes.
                K2001List.Add(strK2001Val)
            Else
                K2001List.Add(Nothing)
            End If
        Next

        Call UpdateStatusMessage("")
        Me.MyProgressBar.Value = 0
        Me.MyProgressBar.Visible = False
        Me.Cursor = Cursors.Default
        Call UnlockMainWindow()

        Return result
    End Function

    ''' <summary>
    ''' Quick yes/no test without UI changes or row indexes; it stops at the first repeat. Empty
    ''' cells are skipped outright because no index alignment is needed.
    ''' </summary>
    Private Function CheckDuplicatesForK2001() As Boolean
        Dim result As Boolean = False
        Dim K2001List As New List(Of String)
        For Each aRow As DataGridViewRow In Me.dgvCharacteristicsData.Rows
            If aRow.Cells("K2001").Value Is Nothing Then Continue For
            Dim strK2001Val As String = aRow.Cells("K2001").Value.ToString
            If K2001List.Contains(strK2001Val) Then
                result = True
                Exit For
            End If
            K2001List.Add(strK2001Val)
        Next
        Return result
    End Function

#End Region

    ''' <summary>
    ''' display saveFileDialog to let user choose a file file path and name
    ''' </summary>
    ''' <returns>a string of file path and name; empty if user cancel this action</returns>
    ''' <remarks></remarks>
    Private Function GetNewFileNameToSave() As String
        ' Stays empty when the user cancels the dialog, which callers treat as "do not save".
        Dim result As String = String.Empty
        Dim saveFileDialog1 As New SaveFileDialog
        ' Filter entries are display-text|pattern pairs; the first pair is selected by default.
        saveFileDialog1.Filter = gRM.GetString("sWeldetroConfigFile") & " (*.WeldetroData.xml)|*.WeldetroData.xml|" & _
                                 gRM.GetString("sAllFiles") & " (*.*)|*.*"
        If gPcdActivePartName IsNot Nothing Then
            ' Drops the last four characters of the part name and appends the data-file suffix.
            ' Example: "C:\P\A.abc" becomes "C:\P\A.WeldetroData.xml". A name shorter than four
            ' characters makes Substring throw.
            saveFileDialog1.InitialDirectory = gPcdActivePartName.Substring(0, gPcdActivePartName.Length - 4) & ".WeldetroData.xml"
            saveFileDialog1.FileName = gPcdActivePartName.Substring(0, gPcdActivePartName.Length - 4) & ".WeldetroData.xml"
        End If
        ' The form is passed as owner so the dialog stays modal over it.
        If saveFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            result = saveFileDialog1.FileName
        End If
        Return result
    End Function

    Private Function SaveFile() As Boolean

        ' The Finally block runs after every Return in the Try, so the write below happens
        ' whenever a file name is set, including when the grid is empty. Only a failure in the
        ' Try and the paths that leave gWeldetroDataFileName empty skip the write.
        SaveFile = False
        ' Set only in the Catch; the Finally writes nothing when it is True.
        Dim saveFailed As Boolean = False

        Try

            ' Commits any cell still being edited so its value is in the grid before it is read;
            ' otherwise the last typed value would be left out.
            Me.dgvCharacteristicsData.EndEdit()
            Me.dgvPartData.EndEdit()

            '   Ask user choose a WeldetroData file name when there is no file name like when adding a KeyConfig file to PCD 
            '   before PartNumber got set correctly and setting WeldeTroDataFileName failed
            If gWeldetroDataFileName = String.Empty Then
                ' A Yes answer below keeps this generated name and overwrites the existing file;
                ' an empty result falls through to the Save As dialog.
                gWeldetroDataFileName = CreateWeldetroDataFileName()
                If gWeldetroDataFileName <> String.Empty Then
                    If System.IO.File.Exists(gWeldetroDataFileName) Then
                        Dim MyDialogResult As DialogResult = MessageBox.Show(gRM.GetString("sWeldetroDataFileAlreadyExists"), _
                                                                             gRM.GetString("sSave"), _
                                                                             MessageBoxButtons.YesNoCancel, _
                                                                             MessageBoxIcon.Question)
                        ' Cancel clears the name so the Finally does not write; No asks for
                        ' another name, and cancelling that dialog also clears it.
                        If MyDialogResult = Windows.Forms.DialogResult.Cancel Then
                            gWeldetroDataFileName = String.Empty
                            Return False
                        ElseIf MyDialogResult = Windows.Forms.DialogResult.No Then
                            '   ask user to rename file
                            gWeldetroDataFileName = GetNewFileNameToSave()
                            If gWeldetroDataFileName = String.Empty Then
                                Return False
                            End If
                        End If
                    End If
                Else
                    '   user may cancel saveAs
                    gWeldetroDataFileName = GetNewFileNameToSave()
                    If gWeldetroDataFileName = String.Empty Then
                        Return False
                    End If
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            Call UpdateStatusMessage(gRM.GetString("sSaving"))

            If Me.dgvCharacteristicsData.Rows.Count < 1 Then
                '/***** If the datagrid doesn't have rows then there is nothing to save. *****/
                Return False
            Else
                ' An exception from either read is caught below, which sets saveFailed and blocks
                ' the write.
                Call ReadPartDataFromDataGridView(myPartDataList)
                Call ReadCharDataFromDataGridView(myCharacteristicDataList)
            End If

        Catch ex As Exception
            saveFailed = True
            Call gLogManager.Print("[Exception Error] Exception is thrown in menuSave.Click in frmMain, Error Message:" + ex.Message)
            MessageBox.Show(ex.Message, "SaveToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally

            '/***** Save the data to the desired xml file. *****/
            '/***** If the file name is blank, there was a problem creating it. *****/
            If Not gWeldetroDataFileName = String.Empty AndAlso Not saveFailed Then

                ' The output is assembled from the current lists and from settings: the interface
                ' settings file, the last key configuration file name, the catalog and the key
                ' list.
                myWeldetroData.PartData = myPartDataList
                myWeldetroData.CharacteristicsData = myCharacteristicDataList

                ' Settings path is the system data path plus a fixed relative file name.
                Dim pcdSettingFileName As String = PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath() & "\Settings\Settings.XML"
                myWeldetroData.InterfaceSettings = classWeldetroInterfaceSettings.XmlDeserializeInterfaceSettings(pcdSettingFileName)

                Dim keyConfigFile As New classKeyConfigFile()
                keyConfigFile.KeyConfigFileName = My.Settings.strLastWeldetroConfigFileName

                myWeldetroData.KeyConfigFile = keyConfigFile


                Dim catalogFile As New classCatalogFile

                ' The current catalog is used unless it is blank or only spaces, in which case the
                ' default catalog is written.
                If Not My.Settings.CurrentCatalogFile.Trim = "" Then
                    catalogFile.CatalogFullFileName = My.Settings.CurrentCatalogFile
                Else
                    catalogFile.CatalogFullFileName = My.Settings.DefaultCatalogFile
                End If
                myWeldetroData.CatalogFile = catalogFile

                Dim KeyList As New CollectionKeyFields

                myWeldetroData.KeyFieldSettings = gMyKeyList

                ' No Catch covers the Finally, so an error while writing leaves SaveFile by
                ' exception, the dirty flag stays set and the cursor and status resets below are
                ' skipped.
                myWeldetroData.XMLSerializeWeldetroData(gWeldetroDataFileName)

                '/***** After saving, reset the isFileDirty flag, this avoids asking when closing the datafile or exiting the program. *****/
                SetFileDirty(False)

                ' Success is reported only after the write returned.
                SaveFile = True

                '  Add the data file to the list of recently used files.
                FileHistoryManager.InsertFileToRecentList(gWeldetroDataFileName)
                ' The duplicate check runs after the file is written, so repeated K2001 values
                ' never block a save; they only trigger this warning and the highlighting.
                If VerifyDuplicationsForK2001() = False Then
                    MessageBox.Show(gRM.GetString("sK2001IsDuplicated"), _
                                gRM.GetString("sWeldetroConfigurator"), _
                                MessageBoxButtons.OK)
                End If
            End If

            ' Runs on every path that reaches the Finally, including the early Returns, so the
            ' title, cursor, status and bar always come back to idle.
            Call UpdateWindowsTitle()

            Me.Cursor = Cursors.Default
            Call UpdateStatusMessage(gRM.GetString("sReady"))

            Me.MyProgressBar.Value = 0
            Me.MyProgressBar.Visible = False

        End Try
    End Function

    ''' <summary>
    ''' Clears old highlights, scans, then paints; True means no K2001 value repeats.
    ''' </summary>
    Public Function VerifyDuplicationsForK2001() As Boolean
        ClearUpHightLightsForK2001()
        Dim DuplicatedRows As New List(Of Integer)
        If AreK2001ItemsDuplicated(DuplicatedRows) Then
            HighlightDuplicatesForK2001(DuplicatedRows)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns False, leaving the grid and file name untouched, when the user cancels or the chosen
    ''' save reports failure; a clean file or a No answer discards the data.
    ''' </summary>
    Private Function CloseFile() As Boolean

        If IsFileDirty Then
            Dim Result As DialogResult = MessageBox.Show(gRM.GetString("sFileDirty"), _
                                                              gRM.GetString("sWeldetroConfigurator"), _
                                                              MessageBoxButtons.YesNoCancel, _
                                                              MessageBoxIcon.Question)

            If Result = Windows.Forms.DialogResult.Cancel Then
                Return False

            ElseIf Result = Windows.Forms.DialogResult.Yes Then
                ' Closing stops here if SaveFile reports failure, so unsaved data is not cleared.
                If Not SaveFile() Then Return False
            End If
        End If

        '   if user choose to not save the current file, reset the current file name and clear up the dgv before
        '   showing the saveAs file name input dialog
        ClearDataGridView()
        ' With the file name cleared and the status set to idle without a file, UpdateWindowsTitle
        ' shows only the application name and version.
        SetFileDirty(False)
        gWeldetroDataFileName = String.Empty
        actionStatus = ActionStatusEnum.IdleWithoutFileOpened

        ' The next file starts from the default catalog, mirrored on the toolbar.
        My.Settings.CurrentCatalogFile = My.Settings.DefaultCatalogFile
        UpdateCurrentCatalogNameOnToolbar()

        ResetErrorCount()
        UpdateErrorCounterOnStatusbar()
        UpdateWindowsTitle()
        Return True

    End Function

    ''' <summary>
    ''' Enables the same ten controls that DisableControls turns off; the two lists must stay
    ''' matched.
    ''' </summary>
    Private Sub EnableControls()
        SaveToolButton.Enabled = True
        CopyToToolButton.Enabled = True
        UpdateToolButton.Enabled = True
        QuickFindReplaceButton.Enabled = True
        menuClose.Enabled = True
        menuSave.Enabled = True
        menuSaveAs.Enabled = True
        menuCopyTo.Enabled = True
        menuUpdate.Enabled = True
        menuFindAndReplace.Enabled = True
    End Sub

    Private Sub DisableControls()
        SaveToolButton.Enabled = False
        CopyToToolButton.Enabled = False
        UpdateToolButton.Enabled = False
        QuickFindReplaceButton.Enabled = False
        menuClose.Enabled = False
        menuSave.Enabled = False
        menuSaveAs.Enabled = False
        menuCopyTo.Enabled = False
        menuUpdate.Enabled = False
        menuFindAndReplace.Enabled = False
    End Sub

    ''' <summary>
    ''' Title forms: "name version - [path]" for an open file, "[new file text]" when it has no name
    ''' yet, and "name version" when no file is open.
    ''' </summary>
    Private Sub UpdateWindowsTitle()

        '  Display the latest saved data file.
        If actionStatus = ActionStatusEnum.FileOpened Then
            If gWeldetroDataFileName = String.Empty Then
                Me.Text = gRM.GetString("sApplicationName") & " " & myVersion & " - [" & gRM.GetString("sNewFile") & "]"
            Else
                Me.Text = gRM.GetString("sApplicationName") & " " & myVersion & " - [" & gWeldetroDataFileName & "]"
            End If
        Else
            Me.Text = gRM.GetString("sApplicationName") & " " & myVersion
        End If

    End Sub

    Private Function ConvertDegMinSecToDeg(ByVal strVal As String) As Double
        Dim sOne As String = strVal
        Dim vArray() As String = sOne.Split("°"c, "'"c, """"c)

        Return ConvertDegMinSecToDeg(Convert.ToDouble(vArray(0)), Convert.ToDouble(vArray(1)), Convert.ToDouble(vArray(2)))
    End Function

    ''' <summary>
    ''' Seconds go into minutes, then minutes into degrees: 36 / 60 = 0.6, (30 + 0.6) / 60 = 0.51,
    ''' 12 + 0.51 = 12.51.
    ''' </summary>
    Private Function ConvertDegMinSecToDeg(ByVal Deg As Double, ByVal Min As Double, ByVal Sec As Double) As Double
        Dim decSec As Double = Sec / 60.0
        Dim decMin As Double = Min + decSec
        decMin = decMin / 60.0
        Dim decDeg As Double = Deg + decMin

        Return decDeg
    End Function

    ''' <summary>
    ''' lock down most controls before time consuming iterations on data grid view operations
    ''' </summary>
    Private Sub LockDownMainWindow()

        ' The characteristics grid is made read-only rather than disabled, while the part grid is
        ' disabled.
        Me.MenuStripMain.Enabled = False
        Me.ToolStripMain.Enabled = False
        Me.dgvPartData.Enabled = False
        Me.dgvCharacteristicsData.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Enable controls and set some columns to be read only after long time consuming iterations
    ''' </summary>
    Private Sub UnlockMainWindow()
        ' SetSpecificColumnsReadOnly runs last so the fixed columns stay locked after the
        ' grid-wide flag is cleared.
        Me.MenuStripMain.Enabled = True
        Me.ToolStripMain.Enabled = True
        Me.dgvPartData.Enabled = True
        Me.dgvCharacteristicsData.ReadOnly = False
        Call SetSpecificColumnsReadOnly()
    End Sub

    ''' <summary>
    ''' set some columns to be read only in data grid view for row update
    ''' </summary>
    Private Sub SetSpecificColumnsReadOnly()
        ' These seven columns are expected on every grid, while the K21xx columns below are
        ' checked with Contains first; five of the seven match the fields
        ' ReadCharDataFromDataGridView copies directly.
        Me.dgvCharacteristicsData.Columns.Item("CmdCounter").ReadOnly = True
        Me.dgvCharacteristicsData.Columns.Item("UID").ReadOnly = True
        Me.dgvCharacteristicsData.Columns.Item("CmdTypePicture").ReadOnly = True
        Me.dgvCharacteristicsData.Columns.Item("PcdId").ReadOnly = True
        Me.dgvCharacteristicsData.Columns.Item("Nominal").ReadOnly = True
        Me.dgvCharacteristicsData.Columns.Item("UTol").ReadOnly = True
        Me.dgvCharacteristicsData.Columns.Item("LTol").ReadOnly = True

        '  Lock down the columns that QDasconfigurator cannot use.
        If Me.dgvCharacteristicsData.Columns.Contains("K2101") Then Me.dgvCharacteristicsData.Columns.Item("K2101").ReadOnly = True
        If Me.dgvCharacteristicsData.Columns.Contains("K2110") Then Me.dgvCharacteristicsData.Columns.Item("K2110").ReadOnly = True
        If Me.dgvCharacteristicsData.Columns.Contains("K2111") Then Me.dgvCharacteristicsData.Columns.Item("K2111").ReadOnly = True
        If Me.dgvCharacteristicsData.Columns.Contains("K2112") Then Me.dgvCharacteristicsData.Columns.Item("K2112").ReadOnly = True
        If Me.dgvCharacteristicsData.Columns.Contains("K2113") Then Me.dgvCharacteristicsData.Columns.Item("K2113").ReadOnly = True
    End Sub

End Class
