' Loads a saved data XML file into the main form's two grids. LoadWeldetroDataFile deserializes
' the file and reconciles the key config file named in it with the one selected in the toolbar
' combo. It then passes the characteristics to FillCharacteristicDataInDataGridView and the part
' data to FillPartDataInDataGridView. Both fill passes mark empty mandatory cells with an error
' text and add to one shared error count shown on the status bar. ConvertCmdTypeToPicture turns a
' command type code into an icon and a sort group number for the picture column. Option Compare
' Text makes the string = comparisons and string Select Case in this file case-insensitive.
Option Compare Text

Imports System.ComponentModel

Imports System.Security.Principal
Imports WeldetroKeyConfig.CommonDeclarations

Imports WeldetroKeyConfig.Declarations
Imports WeldetroKeyConfig.Functionality
Imports WeldetroKeyConfig.ReportDeclarations
Imports PcdWeldetro_ObjectLibrary
Imports HTMLHELPLib
Imports System.Text
Imports PCDLRN

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Private Member"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Adds one grid row per characteristic whose CmdCounter is nonzero, writes the fixed fields
    ''' and then every K-field column, expands single coded values of four keys into "value |
    ''' description", and flags empty mandatory cells. The wait cursors, locked window and progress
    ''' bar are undone both on success and in the Catch before the exception is rethrown.
    ''' </summary>
    Private Sub FillCharacteristicDataInDataGridView(ByVal characteristicDataList As CollectionCharacteristicsData)

        Dim intProgress As Integer
        Dim gridRow As DataGridViewRow
        Dim myCharData As classCharacteristicData
        ' Receives, through the ByRef argument of ConvertCmdTypeToPicture, the sort group of the
        ' row being filled.
        Dim intSortType As Integer

        Dim cell As DataGridViewCell
        Dim intCounter As Integer
        Dim strKfield As String
        Dim strPredefinedValues As String
        Dim strPredefinedValuePath As String
        ' Replaced by a freshly deserialized collection at each predefined value lookup, so the
        ' instance created before the loop is only a starting value.
        Dim myCollectionDefinedFieldContent As CollectionDefinedFieldContents
        Dim myDefinedFieldContent As classDefinedFieldContent

        Try

            gLogManager.Print("Filling dimension data into data grid...")
            gLogManager.StartTimer()


            Me.Cursor = Cursors.WaitCursor
            dgvCharacteristicsData.Cursor = Cursors.WaitCursor
            dgvPartData.Cursor = Cursors.WaitCursor

            ' The window stays locked while DoEvents below lets queued messages run;
            ' UnlockMainWindow is called on both the success and the Catch path.
            LockDownMainWindow()

            Call UpdateStatusMessage(gRM.GetString("sLoadingWeldetroDataFile") & "...")

            ' Maximum comes from the field myCharacteristicDataList, not from the parameter, so
            ' both must hold the same list (LoadWeldetroDataFile assigns the field just before the
            ' call); otherwise Value can pass Maximum, which the ProgressBar rejects with an
            ' exception. An empty list leaves Maximum at 0 and the loop never runs.
            MyProgressBar.Maximum = myCharacteristicDataList.Count
            MyProgressBar.Value = 0
            MyProgressBar.Visible = True

            ' Clearing first makes a reload replace all rows instead of appending to them.
            dgvCharacteristicsData.Rows.Clear()
            dgvCharacteristicsData.Refresh()

            myCollectionDefinedFieldContent = New CollectionDefinedFieldContents

            For Each myCharData In characteristicDataList

                ' Value advances once per item, including items skipped below for a zero
                ' CmdCounter, so the bar still reaches Maximum.
                MyProgressBar.Value = MyProgressBar.Value + 1

                ' The division is floating point: after item 1 of 3, 1 / 3 * 100 = 33.3 and CInt
                ' gives 33, not an integer-truncated 0.
                intProgress = CInt(MyProgressBar.Value / MyProgressBar.Maximum * 100)

                Call UpdateStatusMessage(gRM.GetString("sLoadingWeldetroDataFile") & " (" & intProgress.ToString & "%)...")

                ' Lets the status text and the progress bar repaint between rows during a long
                ' load.
                System.Windows.Forms.Application.DoEvents()

                UpdateErrorCounterOnStatusbar()

                ' Items with CmdCounter 0 get no row at all.
                If Not myCharData.CmdCounter = 0 Then

                    ' Rows.Add returns the new row's index, which fetches the row just added;
                    ' later its Tag is set to the characteristic itself, so code handling the row
                    ' can reach the whole object, including values without a column.
                    gridRow = dgvCharacteristicsData.Rows(dgvCharacteristicsData.Rows.Add)

                    With gridRow

                        'Fill Hidden Fields
                        intDimCounter = myCharData.CmdCounter
                        ' intDimCounter is a form-level field, so after the loop it holds the
                        ' CmdCounter of the last row added.
                        .Cells("CmdCounter").Value = intDimCounter
                        .Cells("UID").Value = myCharData.UID

                        ' The cell is an ImageCell (the column's template, else swapped in), so
                        ' the DirectCast below succeeds. SortType carries the group number
                        ' returned through the ByRef argument.
                        If Not TypeOf .Cells("CmdTypePicture") Is ImageCell Then .Cells("CmdTypePicture") = New ImageCell()
                        ' For example, cmdType "1107" gives the distance icon and intSortType 4; a
                        ' non-numeric type without "FCF_" makes CInt throw, which ends the whole
                        ' fill through the Catch.
                        .Cells("CmdTypePicture").Value = ConvertCmdTypeToPicture(myCharData.CmdType, intSortType)
                        DirectCast(.Cells("CmdTypePicture"), ImageCell).SortType = intSortType

                        .Cells("PcdId").Value = myCharData.PcdId
                        .Cells("Nominal").Value = myCharData.Nominal
                        .Cells("UTol").Value = myCharData.UTol
                        .Cells("LTol").Value = myCharData.LTol

                        .Cells("FileNumber").Value = myCharData.FileNumber
                        .Cells("OrderInFile").Value = myCharData.OrderInFile

                        ' For extra Safety
                        .Tag = myCharData

                        gLogManager.Print("CmdCounter = " & intDimCounter.ToString & ",PcdId = " & myCharData.PcdId & ",Nominal = " & myCharData.Nominal & ",UTol = " & myCharData.UTol & ",LTol = " & myCharData.LTol)

                    End With

                    'Fill all known codes (K-Fields)
                    For intCounter = 9 To gridRow.Cells.Count - 1

                        ' Columns from index 9 on are treated as K-fields: each column's Name is
                        ' the key passed to GetPropertyValue, so a K-field column is filled only
                        ' through its Name.
                        cell = gridRow.Cells(intCounter)

                        strKfield = dgvCharacteristicsData.Columns(cell.ColumnIndex).Name

                        cell.Value = myCharData.GetPropertyValue(strKfield)

                        If strKfield = "K2001" Then
                            ' The K2001 cell is handed by row and column index to
                            ' verifyCellValueForCharData right after its value is written.
                            verifyCellValueForCharData(cell.RowIndex, cell.ColumnIndex)
                        End If

                        If strKfield = "K2004" _
                            Or strKfield = "K2009" _
                            Or strKfield = "K2120" _
                            Or strKfield = "K2121" Then
                            ' A stored value with no "|" is expanded: "3" splits into one part and
                            ' is replaced, while "3 | text" splits into two parts and is kept.
                            ' Nothing is skipped, but an empty string also splits into one part
                            ' and is expanded.
                            strPredefinedValues = myCharData.GetPropertyValue(strKfield)

                            If Not strPredefinedValues Is Nothing AndAlso strPredefinedValues.Split(CChar("|")).Length <= 1 Then
                                ' The lookup file is per key and per language, named
                                ' <strPredefinedValuePath>\<key>.<gsLanguage>.xml, and is
                                ' deserialized again for every matching cell of every row.
                                strPredefinedValuePath = My.Settings.strPredefinedValuePath & "\" & strKfield & "." & gsLanguage & ".xml"
                                myCollectionDefinedFieldContent = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strPredefinedValuePath)
                                ' The first entry that Search returns for the key name is used; if
                                ' none is found, Item(0) fails and the whole fill ends in the
                                ' Catch.
                                myDefinedFieldContent = myCollectionDefinedFieldContent.Search(strKfield).Item(0)
                                cell.Value = myDefinedFieldContent.Value.ToString & " | " & myDefinedFieldContent.Description
                            End If
                        End If

                        ' Mandatory is looked up by the column's HeaderText, although the value
                        ' was read by its Name. The check reads FormattedValue, so it sees the
                        ' text after any expansion above.
                        If gMyKeyList.Search(dgvCharacteristicsData.Columns(intCounter).HeaderText).Mandatory Then
                            If cell.FormattedValue.ToString.Trim = "" Then
                                cell.ErrorText = gRM.GetString("sMandatoryField")

                                ' Each empty mandatory cell adds one to the shared error count,
                                ' which is not reset here, so it adds to whatever earlier passes
                                ' counted.
                                IncreaseErrorCount()

                                UpdateErrorCounterOnStatusbar()
                            End If
                        End If

                    Next

                End If

            Next
            gLogManager.EndTimer()

            MyProgressBar.Value = 0
            MyProgressBar.Visible = False

            ' The success path ends in the same state as the Catch, except that the status text is
            ' cleared rather than set to the ready text.
            UnlockMainWindow()

            UpdateErrorCounterOnStatusbar()

            Call UpdateStatusMessage(String.Empty)

            Me.Cursor = Cursors.Default
            dgvCharacteristicsData.Cursor = Cursors.Default
            dgvPartData.Cursor = Cursors.Default

        Catch ex As Exception

            ' Restores the progress bar, cursors and window before rethrowing, so a failed load
            ' does not leave the form locked or busy.
            MyProgressBar.Value = 0
            MyProgressBar.Visible = False

            Me.Cursor = Cursors.Default
            dgvCharacteristicsData.Cursor = Cursors.Default
            dgvPartData.Cursor = Cursors.Default

            Call UpdateStatusMessage(gRM.GetString("sReady"))

            Call UnlockMainWindow()

            ' Throw without an argument keeps the original stack trace. LoadWeldetroDataFile catches
            ' it and returns False.
            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Fills column 1 of each existing part-data row from partData, using the key shown in column 0
    ''' of that row. No rows are added or removed, so the grid must already list the keys.
    ''' </summary>
    Private Sub FillPartDataInDataGridView(ByVal partData As classPartData)

        Try
            For Each partdataRow As DataGridViewRow In dgvPartData.Rows
                partdataRow.Cells(1).Value = partData.GetPropertyValue(partdataRow.Cells(0).FormattedValue)
            Next


        Catch ex As Exception
            ' Any failure while writing the values goes to the caller before the mandatory check
            ' below runs.
            Throw ex
        End Try

        ' A second pass flags empty mandatory values by the key text in column 0. Unlike the
        ' characteristic pass, the status bar counter is updated once, after all rows.
        For Each partdataRow As DataGridViewRow In dgvPartData.Rows
            If gMyKeyList.Search(partdataRow.Cells(0).FormattedValue.ToString).Mandatory Then

                If partdataRow.Cells(1).FormattedValue.ToString.Trim = "" Then
                    partdataRow.Cells(1).ErrorText = gRM.GetString("sMandatoryField")

                    IncreaseErrorCount()
                End If

            End If
        Next

        UpdateErrorCounterOnStatusbar()
    End Sub

    ''' <summary>
    ''' Returns False if the user cancels the key config switch or if anything throws. Otherwise it
    ''' returns True, also when deserialization yields Nothing, in which case the grids are left
    ''' untouched.
    ''' </summary>
    Private Function LoadWeldetroDataFile(ByVal strMyLocXMLFileName As String) As Boolean
        Dim myDlgResult As DialogResult

        Try
            ' The form field is assigned before any check, so even a load cancelled below leaves
            ' myWeldetroData holding the newly read data.
            myWeldetroData = classWeldetroData.XmlDeserializeWeldetroData(strMyLocXMLFileName)

            If Not myWeldetroData Is Nothing Then

                ' A match needs a combo item equal to the upper-cased name from the file.
                ' Items.Contains is not affected by Option Compare Text.
                If KFieldSettingsToolComboBox.Items.Contains(myWeldetroData.KeyConfigFile.KeyConfigFileName.ToUpper) Then
                    SetActiveKFieldSettingFile(myWeldetroData.KeyConfigFile.KeyConfigFileName)
                Else
                    ' The message shows the file's key config name and the combo's current text,
                    ' both upper-cased. On OK the active setting file is not switched to the
                    ' file's one.
                    Dim message As String = String.Format(gRM.GetString("sSwitchToCurrentKFieldFile"), myWeldetroData.KeyConfigFile.KeyConfigFileName.ToUpper, KFieldSettingsToolComboBox.Text.ToUpper)
                    myDlgResult = MessageBox.Show(message, "Q-DAS Configurator", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)

                    If myDlgResult = Windows.Forms.DialogResult.Cancel Then
                        Return False

                    End If

                    ' On OK the data is marked dirty, because it now sits under a key config file
                    ' other than the one recorded in it.
                    SetFileDirty(True)
                End If
                ' Both calls run in either branch and before the grids are filled.
                UpdateCurrentCatalog()
                ChangeKFieldSettingFile()

                ' The field must be set before FillCharacteristicDataInDataGridView runs, because
                ' that method sizes its progress bar from it.
                myCharacteristicDataList = myWeldetroData.CharacteristicsData
                myPartDataList = myWeldetroData.PartData
                FillCharacteristicDataInDataGridView(myCharacteristicDataList)
                FillPartDataInDataGridView(myPartDataList)
            End If


        Catch ex As Exception
            ' Every exception is logged with the file name and the localized not-found text,
            ' whatever its real cause.
            gLogManager.Print("[Exception Error] Exception is thrown in LoadWeldetroFile in frmMain, Error Message:" & strMyLocXMLFileName & " " & gRM.GetString("sWeldetroDataFileDidNotExist"))
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Maps a command type code to a small icon and returns, through ByRef sortType, the group
    ''' number used as the ImageCell's SortType. The group follows the code, not the icon: 1005
    ''' gives the diameter icon with group 1, while 1205 gives the same icon with group 2.
    ''' </summary>
    Public Function ConvertCmdTypeToPicture(ByVal cmdType As String, ByRef sortType As Integer) As System.Drawing.Bitmap

        ' Set first, so the caller's variable holds 0 if CInt throws before any Case runs.
        sortType = 0

        ' String.Contains is ordinal and case-sensitive, unlike the Select Case below under Option
        ' Compare Text. Any type containing "FCF_" anywhere takes the second branch.
        If Not cmdType.Contains("FCF_") Then '(Type is not a FCF Type)

            ' CInt throws for non-numeric text such as "" or "ABC". Case labels are matched from
            ' the top, so the first matching label decides.
            Select Case CInt(cmdType)

                Case 1109
                    ConvertCmdTypeToPicture = My.Resources.ANGLE_small
                    sortType = 3

                Case 1107
                    ConvertCmdTypeToPicture = My.Resources.DISTANCE_small
                    sortType = 4

                Case 1108
                    ConvertCmdTypeToPicture = My.Resources.ANGLE_small
                    sortType = 3

                Case 1106
                    ConvertCmdTypeToPicture = My.Resources.DISTANCE_small
                    sortType = 4

                Case 1007
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1112
                    ConvertCmdTypeToPicture = My.Resources.ANGULARITY_small
                    sortType = 5

                Case 1117
                    ConvertCmdTypeToPicture = My.Resources.RUNOUT_small
                    sortType = 6

                Case 1101
                    ConvertCmdTypeToPicture = My.Resources.ROUNDNESS_small
                    sortType = 7

                Case 1114
                    ConvertCmdTypeToPicture = My.Resources.COAXIALITY_small
                    sortType = 8

                Case 1111
                    ConvertCmdTypeToPicture = My.Resources.CONCENTRICITY_small
                    sortType = 9

                Case 1116
                    ConvertCmdTypeToPicture = My.Resources.CYLINDRICITY_small
                    sortType = 10

                Case 1005
                    ConvertCmdTypeToPicture = My.Resources.DIAMETER11_small
                    sortType = 1

                Case 1102
                    ConvertCmdTypeToPicture = My.Resources.FLATNESS_small
                    sortType = 11

                Case 1018
                    ConvertCmdTypeToPicture = My.Resources.FLATNESS_small
                    sortType = 11

                Case 1017
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1113
                    ConvertCmdTypeToPicture = My.Resources.KEYIN_small
                    sortType = 12

                Case 1012
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1010
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1104
                    ConvertCmdTypeToPicture = My.Resources.PARALLELISM_small
                    sortType = 13

                Case 1013
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1103
                    ' Perpendicularity shares group 13 with parallelism (1104), so both sort
                    ' together though their icons differ.
                    ConvertCmdTypeToPicture = My.Resources.PERPENDICULARITY_small
                    sortType = 13

                Case 1009
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1118
                    ConvertCmdTypeToPicture = My.Resources.PROFILE_LINE_small
                    sortType = 17


                Case 1105
                    ConvertCmdTypeToPicture = My.Resources.PROFILE_SURFACE_small
                    sortType = 18


                Case 1105
                    ConvertCmdTypeToPicture = My.Resources.PROFILE_SURFACE_small
                    sortType = 18


                Case 1006
                    ConvertCmdTypeToPicture = My.Resources.RADIUS_small
                    sortType = 1

                Case 1101
                    ConvertCmdTypeToPicture = My.Resources.ROUNDNESS_small
                    sortType = 7

                Case 1019
                    ConvertCmdTypeToPicture = My.Resources.ROUNDNESS_small
                    sortType = 7

                Case 1016
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1014
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1015
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1100
                    ConvertCmdTypeToPicture = My.Resources.STRAIGHTNESS_small
                    sortType = 14

                Case 1020
                    ConvertCmdTypeToPicture = My.Resources.STRAIGHTNESS_small
                    sortType = 14

                Case 1115
                    ConvertCmdTypeToPicture = My.Resources.SYMMETRY_small
                    sortType = 15

                Case 1008
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1110
                    ConvertCmdTypeToPicture = My.Resources.TOTAL_RUNOUT_small
                    sortType = 16

                Case 1110
                    ConvertCmdTypeToPicture = My.Resources.TOTAL_RUNOUT_small
                    sortType = 16

                Case 1214
                    ConvertCmdTypeToPicture = My.Resources.DIAMETER11_small
                    sortType = 2

                Case 1215
                    ConvertCmdTypeToPicture = My.Resources.DIAMETER11_small
                    sortType = 2

                Case 1216
                    ConvertCmdTypeToPicture = My.Resources.DIAMETER11_small
                    sortType = 2

                Case 1205
                    ConvertCmdTypeToPicture = My.Resources.DIAMETER11_small
                    sortType = 2

                Case 1206
                    ConvertCmdTypeToPicture = My.Resources.DIAMETER11_small
                    sortType = 2

                Case 1209
                    ConvertCmdTypeToPicture = My.Resources.TRUEPOS_small
                    sortType = 2

                Case 1217
                    ConvertCmdTypeToPicture = My.Resources.FLATNESS_small
                    sortType = 11

                Case 1210
                    ConvertCmdTypeToPicture = My.Resources.TRUEPOS_small
                    sortType = 2

                Case 1212
                    ConvertCmdTypeToPicture = My.Resources.TRUEPOS_small
                    sortType = 2

                Case 1208
                    ConvertCmdTypeToPicture = My.Resources.TRUEPOS_small
                    sortType = 2

                Case 1207
                    ConvertCmdTypeToPicture = My.Resources.TRUEPOS_small
                    sortType = 2

                Case 1218
                    ConvertCmdTypeToPicture = My.Resources.ROUNDNESS_small
                    sortType = 7

                Case 1219
                    ConvertCmdTypeToPicture = My.Resources.STRAIGHTNESS_small
                    sortType = 14

                Case 1211
                    ConvertCmdTypeToPicture = My.Resources.TRUEPOS_small
                    sortType = 2

                Case 1213
                    ConvertCmdTypeToPicture = My.Resources.TRUEPOS_small
                    sortType = 2

                Case 1202
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 2

                Case 1203
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 2

                Case 1204
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 2

                Case 1002
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1003
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case 1004
                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                ' Codes 405 to 408 all get the temperature icon and group 1, the same group as the
                ' location codes.
                Case 405
                    ConvertCmdTypeToPicture = My.Resources.READTEMPERATURE_small
                    sortType = 1

                Case 406
                    ConvertCmdTypeToPicture = My.Resources.READTEMPERATURE_small
                    sortType = 1

                Case 407
                    ConvertCmdTypeToPicture = My.Resources.READTEMPERATURE_small
                    sortType = 1

                Case 408
                    ConvertCmdTypeToPicture = My.Resources.READTEMPERATURE_small
                    sortType = 1

                ' Any other number, for example 9999, gets the key-in icon and group 12.
                Case Else
                    ConvertCmdTypeToPicture = My.Resources.KEYIN_small
                    sortType = 12

            End Select

        Else

            'FCF-Characteristics
            Select Case cmdType

                ' FCF names map to the same icon and group pairs as the numeric codes, for example
                ' "FCF_2" to true position and group 2. This match ignores case, but "fcf_2" never
                ' gets here because the Contains test above is case-sensitive.
                Case "FCF_1"

                    ConvertCmdTypeToPicture = My.Resources.LOCATION_small
                    sortType = 1

                Case "FCF_2"

                    ConvertCmdTypeToPicture = My.Resources.TRUEPOS_small
                    sortType = 2

                Case "FCF_3"

                    ConvertCmdTypeToPicture = My.Resources.DISTANCE_small
                    sortType = 4

                Case "FCF_4"

                    ConvertCmdTypeToPicture = My.Resources.ANGLE_small
                    sortType = 3

                Case "FCF_5"

                    ConvertCmdTypeToPicture = My.Resources.CONCENTRICITY_small
                    sortType = 9

                Case "FCF_6"

                    ConvertCmdTypeToPicture = My.Resources.COAXIALITY_small
                    sortType = 8

                Case "FCF_7"

                    ConvertCmdTypeToPicture = My.Resources.ROUNDNESS_small
                    sortType = 7

                Case "FCF_8"

                    ConvertCmdTypeToPicture = My.Resources.CYLINDRICITY_small
                    sortType = 10

                Case "FCF_9"

                    ConvertCmdTypeToPicture = My.Resources.STRAIGHTNESS_small
                    sortType = 14

                Case "FCF_10"

                    ConvertCmdTypeToPicture = My.Resources.FLATNESS_small
                    sortType = 11

                Case "FCF_11"

                    ConvertCmdTypeToPicture = My.Resources.PERPENDICULARITY_small
                    sortType = 13

                Case "FCF_12"

                    ConvertCmdTypeToPicture = My.Resources.PARALLELISM_small
                    sortType = 13

                Case "FCF_13"

                    ConvertCmdTypeToPicture = My.Resources.TOTAL_RUNOUT_small
                    sortType = 16

                Case "FCF_14"

                    ConvertCmdTypeToPicture = My.Resources.RUNOUT_small
                    sortType = 6

                Case "FCF_15"

                    ConvertCmdTypeToPicture = My.Resources.PROFILE_SURFACE_small
                    sortType = 18

                Case "FCF_16"

                    ConvertCmdTypeToPicture = My.Resources.PROFILE_LINE_small
                    sortType = 17

                Case "FCF_17"

                    ConvertCmdTypeToPicture = My.Resources.ANGULARITY_small
                    sortType = 5

                Case "FCF_18"

                    ConvertCmdTypeToPicture = My.Resources.SYMMETRY_small
                    sortType = 15

                Case "FCF_19"

                    ConvertCmdTypeToPicture = My.Resources.KEYIN_small
                    sortType = 12

                Case "FCF_20"

                    ConvertCmdTypeToPicture = My.Resources.RADIUS_small
                    sortType = 1

                Case "FCF_21"

                    ConvertCmdTypeToPicture = My.Resources.DIAMETER11_small
                    sortType = 1

                ' Unknown FCF names such as "FCF_99" or "XFCF_1" fall back to the key-in icon and
                ' group 12, the same as the numeric default.
                Case Else

                    ConvertCmdTypeToPicture = My.Resources.KEYIN_small
                    sortType = 12

            End Select

        End If

    End Function


#End Region

#Region "Private Instance"
#End Region

End Class
