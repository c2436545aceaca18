Option Compare Text

Imports System.Globalization
Imports PcdWeldetro_ObjectLibrary
Imports STUDY = PcdWeldetro_ObjectLibrary.classStudy

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Measurement"
    ''' <summary>
    ''' Closes a measurement run. TerminationType 1 means the run ended normally; any other value is
    ''' handled as a cancel and advances no study counter. Exceptions are shown in a message box and
    ''' not passed on to the caller.
    ''' </summary>
    Private Sub EndMeasurement(ByVal TerminationType As Integer)
        Try
            'TerminationType = 1 --> Messung wurde normal beendet
            Dim ActiveStudy As STUDY
            Dim strSplittedID_Array As String()
            Dim sCounter As String

            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            'Reset Button Status
            btnStart.Enabled = True
            btnPause_Continue.Enabled = False
            btnAbort.Enabled = False

            ' The interrupt button is shown for every study type except StandardProduction and
            ' SpecialCheck. It is hidden again below if this run finishes the study.
            If gEnumActiveStudyType <> STUDY.EnumStudyTypes.StandardProduction And _
               gEnumActiveStudyType <> STUDY.EnumStudyTypes.SpecialCheck Then
                btnInterruptStudy.Visible = True
            End If

            'Evaluation of WELDETRO commands in dgvStatusLastPart (not for StandardProduction and SpecialCheck)
            Call EvaluateCommands()

            'Update entries in open studies 
            If TerminationType = 1 And _
               gEnumActiveStudyType <> STUDY.EnumStudyTypes.StandardProduction And _
               gEnumActiveStudyType <> STUDY.EnumStudyTypes.SpecialCheck Then

                ActiveStudy = gMyStudiesList.SearchItem(gstrActiveStudyName)

                Select Case gEnumActiveStudyType

                    Case STUDY.EnumStudyTypes.Type1

                        'Aktuelle ausgeführte Referenzmessungen
                        With ActiveStudy
                            ' This is counted on every normal run. On the run that ends the study
                            ' it is overwritten with gExecutedRefMeas.
                            .CurrentFinishedRefMeas = .CurrentFinishedRefMeas + 1
                        End With

                        'Reference Measurement is done 
                        'finished current measurement
                        'end of study or next part allowed
                        If gExecutedRefMeas = gTotalRefMeas Then

                            'Reference Measurement has been executed completely =  end of study
                            lblOperatorMessage.Text = gRM.GetString("sEndOfStudy") & " " & ActiveStudy.StudyName
                            lblOperatorMessage.BackColor = Color.Red
                            lblOperatorMessage.Refresh()

                            btnInterruptStudy.Visible = False
                            ModeToolStripMenuItem.Enabled = True
                            ContextMenuStripMain.Enabled = True
                            btnStart.Enabled = False

                            ' This must be taken before gstrActiveStudyName is cleared later in
                            ' this branch, or the completed name would be empty.
                            sStudyCompleted = gstrActiveStudyName

                            lblSelectMeasurementRoutine.Text = gRM.GetString("sNoPPSelected")
                            lblSelectMeasurementRoutine.Refresh()
                            lblStatusParts.Text = ""
                            lblStatusParts.Refresh()

                            StatusMessageLabel.Text = MainStatusMessage
                            StatusStripMain.Refresh()

                            lblMode.Text = gRM.GetString("sStandardProductionModeActive")
                            lblMode.Refresh()

                            'Reset study mode
                            gEnumActiveStudyType = STUDY.EnumStudyTypes.StandardProduction
                            ' The type is set to StandardProduction first so the menus update for production
                            ' mode. dgvKeySettings is emptied, so after a study ends the K0006
                            ' loop below finds no row to reset.
                            Call UpdateStudyMenuStatus(gEnumActiveStudyType)
                            dgvKeySettings.Rows.Clear()

                            'Update active study
                            ActiveStudy.CurrentFinishedParts = gExecutedParts
                            ' These counters are written to the study object just before it is
                            ' removed from gMyStudiesList. As a result the OpenStudies.xml written
                            ' after the Select no longer contains this study.
                            ActiveStudy.CurrentFinishedOperators = gExecutedOperators
                            ActiveStudy.CurrentFinishedTrials = gExecutedTrials
                            ActiveStudy.CurrentFinishedRefMeas = gExecutedRefMeas

                            'Remove study from opened studies list
                            gMyStudiesList.Remove(ActiveStudy)

                            gstrActivePPName = ""
                            gstrDisplayPPName = ""
                            gstrActiveStudyName = ""

                        Else
                            'Increase reference measurement counter
                            gExecutedRefMeas = gExecutedRefMeas + 1

                            Call UpdateOperatorMessage(gEnumActiveStudyType)

                        End If

                    Case STUDY.EnumStudyTypes.Type2

                        With ActiveStudy
                            ' This is overwritten with gExecutedParts when this run ends the
                            ' study.
                            .CurrentFinishedParts = .CurrentFinishedParts + 1
                        End With

                        'Prüffall Study is done 
                        'finished current measurement
                        'end of study or next part allowed
                        If gExecutedParts = gTotalParts And _
                           gExecutedTrials = gTotalTrials And _
                           gExecutedOperators = gTotalOperators Then

                            'Prüffallstudie has been executed completely =  end of study
                            lblOperatorMessage.Text = gRM.GetString("sEndOfStudy") & " " & ActiveStudy.StudyName
                            lblOperatorMessage.BackColor = Color.Red
                            lblOperatorMessage.Refresh()

                            btnInterruptStudy.Visible = False
                            ModeToolStripMenuItem.Enabled = True
                            ContextMenuStripMain.Enabled = True
                            btnStart.Enabled = False

                            sStudyCompleted = gstrActiveStudyName


                            lblSelectMeasurementRoutine.Text = gRM.GetString("sNoPPSelected")
                            lblSelectMeasurementRoutine.Refresh()
                            lblStatusParts.Text = ""
                            lblStatusParts.Refresh()

                            StatusMessageLabel.Text = MainStatusMessage
                            StatusStripMain.Refresh()

                            lblMode.Text = gRM.GetString("sStandardProductionModeActive")
                            lblMode.Refresh()

                            'Reset study mode
                            gEnumActiveStudyType = STUDY.EnumStudyTypes.StandardProduction
                            Call UpdateStudyMenuStatus(gEnumActiveStudyType)
                            dgvKeySettings.Rows.Clear()

                            'Update active study
                            ActiveStudy.CurrentFinishedParts = gExecutedParts
                            ActiveStudy.CurrentFinishedOperators = gExecutedOperators
                            ActiveStudy.CurrentFinishedTrials = gExecutedTrials
                            ActiveStudy.CurrentFinishedRefMeas = gExecutedRefMeas

                            'Remove study from opened studies list
                            gMyStudiesList.Remove(ActiveStudy)

                            gstrActivePPName = ""
                            gstrDisplayPPName = ""
                            gstrActiveStudyName = ""

                        Else 'Inbetween measurement completed

                            'next Operator
                            If gExecutedTrials = gTotalTrials And gExecutedParts = gTotalParts Then
                                ' Operator rollover must be checked before the part rollover. It
                                ' sets trials to 0, so the part step below is skipped and the
                                ' ElseIf moves trials to 1. With 2 parts and 3 trials, the run
                                ' after operator 1, part 2, trial 3 becomes operator 2, part 1,
                                ' trial 1. With the two checks swapped, parts would climb to 3
                                ' instead.
                                gExecutedOperators = gExecutedOperators + 1
                                gExecutedParts = 1
                                gExecutedTrials = 0
                            End If

                            'next Part = begin again with First Trial
                            If gExecutedTrials = gTotalTrials Then
                                ' Part rollover starts the next part at trial 1. With 3 trials,
                                ' the run after part 1, trial 3 becomes part 2, trial 1. Parts and
                                ' trials count from 1, and trials is 0 only for a moment after an
                                ' operator rollover.
                                gExecutedParts = gExecutedParts + 1
                                gExecutedTrials = 1

                                'next Trial
                            ElseIf gExecutedTrials <= gTotalTrials - 1 Then
                                gExecutedTrials = gExecutedTrials + 1
                            End If

                            Call UpdateOperatorMessage(gEnumActiveStudyType)

                        End If

                    Case STUDY.EnumStudyTypes.Linearity

                        With ActiveStudy
                            ' This is overwritten with gExecutedTrials when this run ends the
                            ' study.
                            .CurrentFinishedTrials = .CurrentFinishedTrials + 1
                        End With

                        'Lineartätsstudie is done
                        'End of study or next part allowed 
                        If gExecutedParts = gTotalParts And _
                           gExecutedTrials = gTotalTrials Then

                            '-End of study: all measurements done

                            'Lineartätsstudie has been executed completely =  end of study
                            lblOperatorMessage.Text = gRM.GetString("sEndOfStudy") & " " & ActiveStudy.StudyName
                            lblOperatorMessage.BackColor = Color.Red
                            lblOperatorMessage.Refresh()

                            btnInterruptStudy.Visible = False
                            ModeToolStripMenuItem.Enabled = True
                            ContextMenuStripMain.Enabled = True
                            btnStart.Enabled = False

                            sStudyCompleted = gstrActiveStudyName

                            lblSelectMeasurementRoutine.Text = gRM.GetString("sNoPPSelected")
                            lblSelectMeasurementRoutine.Refresh()
                            lblStatusParts.Text = ""
                            lblStatusParts.Refresh()

                            StatusMessageLabel.Text = MainStatusMessage
                            StatusStripMain.Refresh()

                            lblMode.Text = gRM.GetString("sStandardProductionModeActive")
                            lblMode.Refresh()

                            'Reset study mode
                            gEnumActiveStudyType = STUDY.EnumStudyTypes.StandardProduction
                            Call UpdateStudyMenuStatus(gEnumActiveStudyType)
                            dgvKeySettings.Rows.Clear()

                            'Update active study
                            ActiveStudy.CurrentFinishedParts = gExecutedParts
                            ActiveStudy.CurrentFinishedOperators = gExecutedOperators
                            ActiveStudy.CurrentFinishedTrials = gExecutedTrials
                            ActiveStudy.CurrentFinishedRefMeas = gExecutedRefMeas

                            'Remove study from opened studies list
                            gMyStudiesList.Remove(ActiveStudy)

                            gstrActivePPName = ""
                            gstrDisplayPPName = ""
                            gstrActiveStudyName = ""


                        Else 'Inbetween measurement completed

                            '- Next part allowed

                            If gExecutedParts = gTotalParts Then
                                ' Linearity runs every part within one trial before starting the
                                ' next trial. With 5 parts, the run after part 5 of trial 1
                                ' becomes part 1 of trial 2.
                                gExecutedParts = 1
                                gExecutedTrials = gExecutedTrials + 1
                            ElseIf gExecutedParts <= gTotalParts - 1 Then
                                gExecutedParts = gExecutedParts + 1
                            End If

                            Call UpdateOperatorMessage(gEnumActiveStudyType)

                        End If

                    Case STUDY.EnumStudyTypes.Stability,
                         STUDY.EnumStudyTypes.Reproducibility

                        'Stabilitätsstudie is done
                        With ActiveStudy
                            ' This is overwritten with gExecutedParts when this run ends the
                            ' study.
                            .CurrentFinishedParts = .CurrentFinishedParts + 1
                        End With

                        'end of study or next part allowed 
                        If gExecutedParts = gTotalParts Then

                            'End of Study 

                            lblOperatorMessage.Text = gRM.GetString("sEndOfStudy") & " " & ActiveStudy.StudyName
                            lblOperatorMessage.BackColor = Color.Red
                            lblOperatorMessage.Refresh()

                            btnInterruptStudy.Visible = False
                            ModeToolStripMenuItem.Enabled = True
                            ContextMenuStripMain.Enabled = True
                            btnStart.Enabled = False

                            sStudyCompleted = gstrActiveStudyName

                            lblSelectMeasurementRoutine.Text = gRM.GetString("sNoPPSelected")
                            lblSelectMeasurementRoutine.Refresh()
                            lblStatusParts.Text = ""
                            lblStatusParts.Refresh()

                            StatusMessageLabel.Text = MainStatusMessage
                            StatusStripMain.Refresh()

                            lblMode.Text = gRM.GetString("sStandardProductionModeActive")
                            lblMode.Refresh()

                            'Reset study mode
                            gEnumActiveStudyType = STUDY.EnumStudyTypes.StandardProduction
                            Call UpdateStudyMenuStatus(gEnumActiveStudyType)
                            dgvKeySettings.Rows.Clear()

                            'Update active study
                            ActiveStudy.CurrentFinishedParts = gExecutedParts
                            ActiveStudy.CurrentFinishedOperators = gExecutedOperators
                            ActiveStudy.CurrentFinishedTrials = gExecutedTrials
                            ActiveStudy.CurrentFinishedRefMeas = gExecutedRefMeas

                            'Remove study from opened studies list
                            gMyStudiesList.Remove(ActiveStudy)

                            gstrActivePPName = ""
                            gstrDisplayPPName = ""
                            gstrActiveStudyName = ""


                            'Inbetween measurement completed, next part allowed

                        Else 'More parts to do -> case 1/2 study

                            ' The end check compares the counter before this increment, so
                            ' gExecutedParts names the run just finished. With 10 parts the study
                            ' ends on the run where it reads 10.
                            gExecutedParts = gExecutedParts + 1

                            Call UpdateOperatorMessage(gEnumActiveStudyType)

                        End If

                    ' Combined study types advance no counter and never end here; only the
                    ' operator message changes. The open studies file is still written below.
                    Case STUDY.EnumStudyTypes.StabilityTrial,
                         STUDY.EnumStudyTypes.StabilityLinearity,
                         STUDY.EnumStudyTypes.LinearityTrial,
                         STUDY.EnumStudyTypes.TrialLinearityStability

                        'No data used from here, only loaded/ processed within pcd

                        'Display information for the operator
                        lblOperatorMessage.Text = gRM.GetString("sLoadPPPressStart")
                        lblOperatorMessage.Refresh()

                End Select

                'Serialize OpenStudies.xml after each measurement run, to avoid loosing all data in case of an application crash
                Call gMyStudiesList.XMLSerializeStudies(FileManager.GetSystemVisibleDataPath & "\OpenStudies.xml")

            ElseIf TerminationType = 1 And (gEnumActiveStudyType = STUDY.EnumStudyTypes.StandardProduction Or gEnumActiveStudyType = STUDY.EnumStudyTypes.SpecialCheck) Then
                lblOperatorMessage.Text = gRM.GetString("sLoadNewPart")
                lblOperatorMessage.Refresh()

            Else 'für Abbruch
                lblOperatorMessage.Text = gRM.GetString("sUserCancelExecution")
                lblOperatorMessage.Refresh()
            End If

            ProgressBar.Value = 0
            ProgressBar.Visible = False

            StatusStripMain.Refresh()

            'Change E CounterNumber back

            For Each dvgrRow As DataGridViewRow In dgvKeySettings.Rows

                ' Option Compare Text makes this match case-insensitive. This reset runs after
                ' normal ends and cancels alike.
                If dvgrRow.Cells(0).FormattedValue.ToString = "K0006" Then

                    'Get K0006
                    ReDim strSplittedID_Array(2) 'Array muss neu dimensioniert werden vor dem Aufruf
                    ' Index 1 holds the counter part and index 2 the prefix of the ID in cell 2.
                    strSplittedID_Array = fctSplitString(dvgrRow.Cells(2).FormattedValue.ToString)
                    'Second segment : Counter
                    If strSplittedID_Array(1) <> "" Then
                        'there is a counter digit in the live coded id (otherwise there is no counter in the live coded id - than nothing needs to be done)
                        sCounter = fctBuidCounterForK0006(strSplittedID_Array(1), False) 'Create new counter (left cut sets the first zero right after the prefix to 1)
                    Else
                        'No counter needed, 1 is default value
                        sCounter = "1"
                    End If

                    ' Cell 2 becomes the prefix followed by the counter. For example, prefix AB
                    ' with no counter digits becomes AB1.
                    dvgrRow.Cells(2).Value = strSplittedID_Array(2) & sCounter 'Prefix & Counter

                End If

            Next

            lblSelectMeasurementRoutine.Cursor = Cursors.Hand
            SelectMeasurementRoutineToolStripMenuItem.Enabled = True

            Me.Cursor = Windows.Forms.Cursors.Default

        Catch ex As Exception
            ' The assembly name heads the message so the source is clear to the operator.
            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine & vbNewLine & ex.Message _
                            , "EndMeasurement", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds dgvStatusLastPart from PcdPart.ExecutedCommands, one row per executed
    ''' characteristic that has an entry in gMyCharacteristicsDataSettings.
    ''' </summary>
    Private Sub EvaluateCommands()

        Dim blnWasVisible As Boolean
        Dim MyCommand As PCDLRN.Command
        Dim intRowCount As Integer
        Dim strActualMasterID As String = ""
        Dim strWeldetroId As String = ""

        '--------
        Dim enumDimensionType As PCDLRN.DimensionCmd
        Dim newRow As DataGridViewRow
        Dim pcdSubCmd As PCDLRN.Command

        ' The previous visibility is kept so PcdApp can be set back to it after the loop.
        blnWasVisible = PcdApp.Visible
        PcdApp.Visible = False

        dgvStatusLastPart.Rows.Clear()
        dgvStatusLastPart.Refresh()

        'WELDETRO Evaluation
        For i As Integer = 1 To PcdPart.ExecutedCommands.Count 'Loop through the ExecutedCommands Array

            ' ExecutedCommands is read 1-based, from 1 to Count.
            MyCommand = PcdPart.ExecutedCommands.Item(i)

            'IsDimension strange: Includes a alignment (1299) but not a toolkit or a feature
            If MyCommand.IsDimension And MyCommand.Type <> PCDLRN.ENUM_CMD_TYPE.VAL_VECTOR Then
                'Dim
                enumDimensionType = MyCommand.DimensionCommand

                ' Title and DRF lines add no row. They set the master ID and output mode used by
                ' the axis lines that follow, whether those lines are inside or outside a toolkit.
                If MyCommand.Type = PCDLRN.ENUM_CMD_TYPE.DIM_TITLE Or MyCommand.Type = PCDLRN.ENUM_CMD_TYPE.DRF Then
                    'Case: Dim command is a title / DRF line -> no action required
                    'Sondermerkmale addieren
                    strActualMasterID = MyCommand.ID
                    'Save commandline output option
                    gPcdDimOutputOption = enumDimensionType.OutputMode

                ElseIf enumDimensionType.IsLocationAxis Or enumDimensionType.IsTruePosAxis Then
                    'Case: GD&T command has a composite axis command (non aactual value output set creates a composite item as axis command)
                    'Additional Merkmaltitelzeile ('unntereinheit-linien' b.s.w)
                    If gPcdDimOutputOption = PCDLRN.ENUM_DIM_OUTPUTTYPE.OT_POS _
                        Or gPcdDimOutputOption = PCDLRN.ENUM_DIM_OUTPUTTYPE.OT_AXIS Then

                        newRow = New DataGridViewRow
                        ' The lookup key is the master ID, a dot and the axis letter; master DIM1
                        ' with axis X gives DIM1.X. The row then shows the K2001 of that entry
                        ' instead of the key.
                        strWeldetroId = strActualMasterID & "." & enumDimensionType.AxisLetter

                        ' Only IDs whose settings entry has a PcdId get a row.
                        If gMyCharacteristicsDataSettings.SearchId(strWeldetroId).PcdId <> Nothing Then 'if there is already an entry, the output can be ignored - it has already been created
                            strWeldetroId = gMyCharacteristicsDataSettings.SearchId(strWeldetroId).K2001

                            ' The last argument is True when OutTol is nonzero. intRowCount starts
                            ' at 0 and grows before each row, so rows are numbered 1, 2, 3 in the
                            ' order they are added.
                            If enumDimensionType.OutTol <> 0.0 Then
                                intRowCount = intRowCount + 1 'increment row index
                                CreateNewRow(intRowCount, strWeldetroId, newRow, True)
                            Else
                                intRowCount = intRowCount + 1 'increment row index
                                CreateNewRow(intRowCount, strWeldetroId, newRow, False)
                            End If

                            dgvStatusLastPart.Rows.Add(newRow)

                        End If

                    End If

                Else
                    '------- normal case dimension is neither title / drf / gd&t - just a normal dimension

                    newRow = New DataGridViewRow
                    ' Plain dimensions use the command ID itself as the row key, not K2001.
                    strWeldetroId = MyCommand.ID

                    If gMyCharacteristicsDataSettings.SearchId(strWeldetroId).PcdId <> Nothing Then 'if there is already an entry, the output can be ignored - it has already been created

                        If enumDimensionType.OutTol <> 0.0 Then
                            intRowCount = intRowCount + 1 'increment row index
                            CreateNewRow(intRowCount, strWeldetroId, newRow, True)
                        Else
                            intRowCount = intRowCount + 1 'increment row index
                            CreateNewRow(intRowCount, strWeldetroId, newRow, False)
                        End If

                        dgvStatusLastPart.Rows.Add(newRow)

                    End If

                End If
                '-----------------------------------------------------------------------

            ElseIf MyCommand.Type = PCDLRN.ENUM_CMD_TYPE.VAL_VECTOR Then
                'case sound of vector -> no on-screen printout (no valid dimension)

                If MyCommand.GetToggleValue(PCDLRN.ENUM_FIELD_TYPES.CMD_TYPE_1, 1) = 3 _
                Or MyCommand.GetToggleValue(PCDLRN.ENUM_FIELD_TYPES.CMD_TYPE_1, 1) = 1 Then
                    'Case Sound of Vector is a report is an alignment -> no action required
                ElseIf MyCommand.Type = PCDLRN.ENUM_CMD_TYPE.VAL_VECTOR Then
                    'Toggle value can't be easily used since english toggles are translated
                    'wird ein fester Ring gemessen wird Abstand eingetragen und dieser immer in mmm
                    'nur bei einem Ring kann AxisSea eingeben worden sein
                    strWeldetroId = MyCommand.ID

                    If gMyCharacteristicsDataSettings.SearchId(strWeldetroId).PcdId <> Nothing Then
                        'only for defined entries
                        newRow = New DataGridViewRow

                        ' For a vector command the flag comes from the axis field read as a
                        ' number. A field that parses in neither format throws and stops the whole
                        ' evaluation, leaving the remaining rows unadded.
                        If ConvertStringToDouble(MyCommand.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.CMD_FIELD_AXIS, 1)) <> 0.0 Then
                            intRowCount = intRowCount + 1 'increment row index
                            CreateNewRow(intRowCount, strWeldetroId, newRow, True)
                        Else
                            intRowCount = intRowCount + 1 'increment row index
                            CreateNewRow(intRowCount, strWeldetroId, newRow, False)
                        End If

                        dgvStatusLastPart.Rows.Add(newRow)

                    End If
                End If

            ElseIf MyCommand.Type = PCDLRN.ENUM_CMD_TYPE.TOOLKIT Then
                'case command is a tookit command

                For k As Integer = 1 To MyCommand.ToolkitInternalCommands.Count

                    ' Toolkit sub-commands follow the same rules as top-level dimensions, except
                    ' that a vector sub-command adds no row.
                    pcdSubCmd = MyCommand.ToolkitInternalCommands.Item(k)

                    If pcdSubCmd.IsDimension And pcdSubCmd.Type <> PCDLRN.ENUM_CMD_TYPE.VAL_VECTOR Then 'IsDimension strange: Includes a alignment (1299) but not a toolkit or a feature
                        'Dim
                        enumDimensionType = pcdSubCmd.DimensionCommand
                        'If it is not a alignment (VAL_VECTOR)
                        If pcdSubCmd.Type = PCDLRN.ENUM_CMD_TYPE.DIM_TITLE Or pcdSubCmd.Type = PCDLRN.ENUM_CMD_TYPE.DRF Then
                            'Case: Dim command is a title / DRF line -> no action required
                            'Sondermerkmale addieren
                            strActualMasterID = pcdSubCmd.ID
                            'Save commandline output option
                            gPcdDimOutputOption = enumDimensionType.OutputMode

                        ElseIf enumDimensionType.IsLocationAxis Or enumDimensionType.IsTruePosAxis Then
                            'Case: GD&T command has a composite axis command (non aactual value output set creates a composite item as axis command)
                            'Additional Merkmaltitelzeile ('unntereinheit-linien' b.s.w)
                            If gPcdDimOutputOption = PCDLRN.ENUM_DIM_OUTPUTTYPE.OT_POS _
                                Or gPcdDimOutputOption = PCDLRN.ENUM_DIM_OUTPUTTYPE.OT_AXIS Then

                                newRow = New DataGridViewRow
                                strWeldetroId = strActualMasterID & "." & enumDimensionType.AxisLetter

                                If gMyCharacteristicsDataSettings.SearchId(strWeldetroId).PcdId <> Nothing Then 'if there is already an entry, the output can be ignored - it has already been created
                                    strWeldetroId = gMyCharacteristicsDataSettings.SearchId(strWeldetroId).K2001

                                    If enumDimensionType.OutTol <> 0.0 Then
                                        intRowCount = intRowCount + 1
                                        CreateNewRow(intRowCount, strWeldetroId, newRow, True)
                                    Else
                                        intRowCount = intRowCount + 1
                                        CreateNewRow(intRowCount, strWeldetroId, newRow, False)
                                    End If

                                    dgvStatusLastPart.Rows.Add(newRow)

                                End If

                            End If

                        Else
                            '------- normal case dimension is neither title / drf / gd&t - just a normal dimension

                            newRow = New DataGridViewRow
                            strWeldetroId = pcdSubCmd.ID

                            If gMyCharacteristicsDataSettings.SearchId(strWeldetroId).PcdId <> Nothing Then 'if there is already an entry, the output can be ignored - it has already been created

                                If enumDimensionType.OutTol <> 0.0 Then
                                    intRowCount = intRowCount + 1
                                    CreateNewRow(intRowCount, strWeldetroId, newRow, True)
                                Else
                                    intRowCount = intRowCount + 1
                                    CreateNewRow(intRowCount, strWeldetroId, newRow, False)
                                End If

                                dgvStatusLastPart.Rows.Add(newRow)

                            End If

                        End If

                    End If
                Next
            End If

        Next

        PcdApp.Visible = blnWasVisible
    End Sub

    ''' <summary>
    ''' Parses with the current culture first. Only if that throws is the string parsed again with a
    ''' dot as decimal and a comma as group separator, so 12.5 or 1,250.75 are read. A second
    ''' failure throws to the caller, and Nothing fails already at Trim.
    ''' </summary>
    Private Function ConvertStringToDouble(ByVal MyString As String) As Double
        Dim dblResultValue As Double = 0.0

        MyString = MyString.Trim

        'define a number format container
        Dim numbFormat As New System.Globalization.NumberFormatInfo()

        'set number format
        numbFormat.NumberDecimalSeparator = "."
        numbFormat.NumberGroupSeparator = ","

        'Convert string to double value (based on number format), if this is not successful try othe format
        Try
            'try convert based on current regional and language settings
            dblResultValue = Convert.ToDouble(MyString)
        Catch ex As Exception
            'if this fails then try again with en-us lang/region to identify a double number
            dblResultValue = Convert.ToDouble(MyString, numbFormat)
        End Try

        Return dblResultValue
    End Function

#End Region

End Class
