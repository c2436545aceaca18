' Drives a measurement run of a part program through the PCDLRN automation objects, and keeps the
' study working folders in step with the open-studies list. The Start handler checks that no
' QI_Runtime is running, validates the grid and saves its values. It writes the executed counters
' to the active data file, starts PCD and opens the part program. It then optionally launches
' QI_Runtime and starts asynchronous execution, with TimerEndProgram armed. Abort, pause and
' continue act on execution window 1 of the active program, and abort saves the same counters
' again. A study's copy lives under TemporaryFiles\Studies\<name>: InsertNewStudyItem creates it,
' SynchronizeOpenStudyXmlFileWithStudiesData reconciles it with OpenStudies.xml, and Start deletes
' the folder named by sStudyCompleted.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off

Imports PCDLRN
Imports System.IO
Imports System.Xml.Serialization

Imports UserInterface.modSaveValuesFromDataGrid
Imports UserInterface.modGlobalVariables
Imports UserInterface.modPcdFunctions
Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' PCD and ASP events

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        ' The outer handler only shows the message; each inner block restores the cursor and
        ' status text itself before leaving early.
        Try


            ' Any process named QI_Runtime blocks a new start, whoever launched it, and the check
            ' runs before any state or UI is touched.
            If WasQIRuntimeLaunched() Then
                MessageBox.Show(gRM.GetString("sQIRuntimeIsBusy"), "User Interface")
                Exit Sub
            End If

            ' The wait cursor is set here, and each early exit from the inner steps below sets it
            ' back to Default.
            Me.Cursor = Cursors.WaitCursor

            ' Check to see if errors marked
            If CheckForErrorsInDataGrid() Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            MainStatusMessage = gRM.GetString("sPrepareForMeasurement")
            StatusMessageLabel.Text = MainStatusMessage

            'prepare XML Document with all parameters values on Datagridview
            For Each row As DataGridViewRow In dgvKeySettings.Rows
                ' FormattedValue is read rather than Value, so the key and value passed on are the
                ' strings as displayed in the grid.
                Dim strKey As String = CStr(row.Cells("colKey").FormattedValue)
                Dim strValue As String = CStr(row.Cells("colValue").FormattedValue)

                SaveValuesInList(strKey, strValue)
            Next

            btnInterruptStudy.Visible = False

            'Save Executed Parts, Operators and Trials on WELDETROData
            gMyWeldetroData.CurrentPart = gExecutedParts
            ' The executed parts, operators, trials and reference-measurement counters are copied
            ' into the data object and written to disk before PCD starts, so the file holds the
            ' counts at the moment of starting; btnAbort_Click writes the same four fields again.
            gMyWeldetroData.CurrentOperator = gExecutedOperators
            gMyWeldetroData.CurrentTrial = gExecutedTrials
            gMyWeldetroData.CurrentRefMeas = gExecutedRefMeas
            ' btnAbort_Click writes the same file by calling XMLSerializeWeldetroData on the
            ' object directly; both use gstrActiveWeldetroDataFileName.
            SerializeWeldetroData(gstrActiveWeldetroDataFileName)

            'Start PCD
            Try
                ' Refresh forces an immediate repaint, because the UI thread stays busy in the
                ' blocking calls that follow and would not redraw the label until the handler
                ' returns.
                lblOperatorMessage.Text = gRM.GetString("sStartingPcdmis")
                lblOperatorMessage.Refresh()
                lblPcdStatus.Text = ""
                lblPcdStatus.Refresh()

                ' On a failed connection no button state has changed yet, so Start stays enabled
                ' for another attempt.
                If Not fctStartPCD() Then
                    MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & _
                                    gRM.GetString("sErrorConnectToPCD"), _
                                    "buttonStart_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' After this, the part program at gstrActivePPName is opened on machine "CMM1"; an
                ' exception from starting PCD or opening the program lands in the Catch below,
                ' which resets the cursor and the status to Ready.
                lblOperatorMessage.Text = gRM.GetString("sLoadPartProgram")
                lblOperatorMessage.Refresh()

                ' load part program
                PcdParts.Open(gstrActivePPName, "CMM1")

            Catch ex As Exception
                MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "buttonStart_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Cursor = Cursors.Default
                MainStatusMessage = gRM.GetString("sReady")
                StatusMessageLabel.Text = MainStatusMessage
                Exit Sub
            End Try

            ' Delete Study temporary file
            If sStudyCompleted <> "" Then
                Try
                    ' The completed study's folder is deleted with all its contents, and the name
                    ' is cleared only on success; a failure is swallowed and leaves the name set,
                    ' so the next start tries again.
                    Directory.Delete(FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\Studies\" & sStudyCompleted, True)
                    sStudyCompleted = ""
                Catch ex As Exception

                End Try
            End If


            ' Update interface
            ProgressBar.Visible = True
            ProgressBar.Value = 0
            ' Abort and Pause become available and Start is disabled while the run is set up; the
            ' missing-QI_Runtime path below puts these back.
            btnAbort.Enabled = True
            btnPause_Continue.Enabled = True
            btnStart.Enabled = False
            btnInterruptStudy.Visible = False
            lblErrorMsg.Text = ""
            lblErrorMsg.Refresh()


            ' start part program
            Try
                ' PcdPart is taken from the application's active program, which should be the one
                ' just opened; Nothing leads to the no-active-program message in the Else branch.
                PcdPart = PcdApp.ActivePartProgram
                If Not PcdPart Is Nothing Then

                    PcdEvents = PcdApp.ApplicationEvents
                    PcdPartEvents = PcdPart


                    ' setting the application interface elements
                    PcdPart.ExecuteDialogVisible = False    ' disable execute dialog
                    ' The bar's range is the part program's command count, e.g. 250 commands give
                    ' Maximum 250, so a Value of n marks n of those commands.
                    ProgressBar.Maximum = PcdPart.Commands.Count
                    ProgressBar.Value = 0


                    ' FBM setup
                    If gbUseFBM Then
                        ' With gbUseFBM set, feature-based measurement is set up by the name in
                        ' gstrFBMName before execution starts.
                        PcdPart.SetupFeatureBasedMeasurement(gstrFBMName)
                    End If


                    ' Execute application, 05/03/2010
                    If Not My.Settings.blnCallRuntimeinPP Then
                        ' QI_Runtime is launched from here only when blnCallRuntimeinPP is False;
                        ' when it is True, this block is skipped and execution still starts below.
                        Try
                            Dim myProcRunTime As New System.Diagnostics.Process

                            Dim myUserInterface As New FileInfo(System.Windows.Forms.Application.ExecutablePath)
                            Dim myStrQIRuntime As String = My.Application.Info.DirectoryPath & "\QI_Runtime.exe"
                            ' The existence check and the start path both use the application
                            ' folder; when the file is missing, every UI change made above is
                            ' undone and no execution starts.
                            If Not System.IO.File.Exists(myStrQIRuntime) Then
                                MessageBox.Show(My.Application.Info.DirectoryPath & "\" & gRM.GetString("sQIRuntimeNotExist"))
                                ProgressBar.Visible = False
                                btnAbort.Enabled = False
                                btnPause_Continue.Enabled = False
                                btnStart.Enabled = True
                                Me.Cursor = Cursors.Default
                                MainStatusMessage = gRM.GetString("sReady")
                                StatusMessageLabel.Text = MainStatusMessage
                                Exit Sub
                            End If

                            'Runtime Default Folder
                            Dim sStudyTypePath As String = ""
                            ' The study folder argument depends on FolderSetting. DefaultFolder
                            ' appends a sub-path for the study type, e.g. "C:\Results" with
                            ' ColdStartTest gives "C:\Results\MRO\Cold_Start", and a type not
                            ' listed keeps the bare folder. PartProgramFolder uses the loaded
                            ' program's directory, and ScheduleFolder passes an empty string.
                            If gMyInterfaceSettings.FolderSetting = classWeldetroInterfaceSettings.EnumFolder.DefaultFolder Then
                                sStudyTypePath = gMyInterfaceSettings.DefaultFolder
                                'select the sub-path depending of study type
                                Select Case gEnumActiveStudyType
                                    Case classStudy.EnumStudyTypes.Type1
                                        sStudyTypePath &= "\EMS\Type_1"
                                    Case classStudy.EnumStudyTypes.Type2
                                        sStudyTypePath &= "\EMS\Type_2"
                                    Case classStudy.EnumStudyTypes.Type3
                                        sStudyTypePath &= "\EMS\Type_3"
                                    Case classStudy.EnumStudyTypes.GM1
                                        sStudyTypePath &= "\EMS\GM_Type_1A"
                                    Case classStudy.EnumStudyTypes.GM2
                                        sStudyTypePath &= "\EMS\GM_Type_2"
                                    Case classStudy.EnumStudyTypes.GM3
                                        sStudyTypePath &= "\EMS\GM_Type_3"
                                    Case classStudy.EnumStudyTypes.PreRunTest1Part
                                        sStudyTypePath &= "\MRO\1_Piece"
                                    Case classStudy.EnumStudyTypes.PreRunTest5Parts
                                        sStudyTypePath &= "\MRO\5_Piece"
                                    Case classStudy.EnumStudyTypes.ColdStartTest
                                        sStudyTypePath &= "\MRO\Cold_Start"
                                    Case classStudy.EnumStudyTypes.ProcessCapability
                                        sStudyTypePath &= "\MRO\Proc_Cap"
                                    Case classStudy.EnumStudyTypes.ToolChange
                                        sStudyTypePath &= "\MRO\Tool_Change"
                                    Case classStudy.EnumStudyTypes.StandardProduction
                                        sStudyTypePath &= "\Std_Prod"
                                    Case classStudy.EnumStudyTypes.SpecialStudy
                                        sStudyTypePath &= "\Special_Studies"
                                    Case classStudy.EnumStudyTypes.SpecialCheck
                                        sStudyTypePath &= "\Special_Check"
                                End Select
                            ElseIf gMyInterfaceSettings.FolderSetting = classWeldetroInterfaceSettings.EnumFolder.PartProgramFolder Then
                                Dim myPartProgramFile As New FileInfo(PcdPart.FullName)
                                sStudyTypePath = myPartProgramFile.DirectoryName
                            ElseIf gMyInterfaceSettings.FolderSetting = classWeldetroInterfaceSettings.EnumFolder.ScheduleFolder Then
                                sStudyTypePath = ""
                            End If

                            ' Each argument is wrapped in double quotes so paths with spaces
                            ' arrive whole. For example, a data file "C:\d\a.xml", type Type2 and
                            ' an empty folder give "C:\d\a.xml" "Type2" "", where ToString yields
                            ' the enum member name.
                            gProcRunTime.StartInfo.FileName = Path.Combine(My.Application.Info.DirectoryPath, "QI_Runtime.exe")
                            ' QI_Runtime gets the WeldetroData file, the study type name and the study
                            ' folder, in that order.
                            gProcRunTime.StartInfo.Arguments = """" & gstrActiveWeldetroDataFileName & """ """ & gEnumActiveStudyType.ToString & """ """ & sStudyTypePath & """"

                            ' A failed launch is only reported; the part program is still executed
                            ' below.
                            gProcRunTime.Start()

                        Catch ex As Exception
                            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "Timer1_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If


                    lblOperatorMessage.Text = gRM.GetString("sPartProgramExecuting")
                    lblOperatorMessage.Refresh()
                    MainStatusMessage = gRM.GetString("sMeasureInProgress")
                    StatusMessageLabel.Text = MainStatusMessage

                    ' start active program
                    EndOfExecution = False
                    ' EndOfExecution is cleared and TimerEndProgram armed before AsyncExecute,
                    ' which starts the run and returns without waiting, so the timer watches a
                    ' fresh run while this handler finishes.
                    TimerEndProgram.Enabled = True
                    PcdPart.AsyncExecute()

                    ' Clear Datagrid
                    dgvStatusLastPart.Rows.Clear()
                    ' The last-part status grid is emptied only after execution has been started.
                    dgvStatusLastPart.Refresh()

                Else
                    MessageBox.Show(gRM.GetString("sNoActivePartProgram"), _
                                    "buttonStart_Click-Timer1", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Cursor = Cursors.Default
                    MainStatusMessage = gRM.GetString("sReady")
                    StatusMessageLabel.Text = MainStatusMessage
                    Exit Sub
                End If
            Catch ex As Exception
                ' Failures while reading or starting the active program, including FBM setup, show
                ' the message and return the status to Ready.
                MessageBox.Show(ex.Message, "buttonStart_Click-Timer1", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Cursor = Cursors.Default
                MainStatusMessage = gRM.GetString("sReady")
                StatusMessageLabel.Text = MainStatusMessage
                Exit Sub
            End Try

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "buttonStart_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function WasQIRuntimeLaunched() As Boolean

        ' GetProcessesByName matches the name without the ".exe" extension, so any running
        ' QI_Runtime.exe counts.
        Dim processlist() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("QI_Runtime")
        Return (processlist.Length > 0)

    End Function

    Private Sub AbortExecution()
        ' Cancel Execution using the Abort button
        Dim ew As ExecutionWindow
        ' Abort, pause and continue all act on execution window 1 of whatever program is currently
        ' active, not on the stored PcdPart field.
        ew = PcdApp.ActivePartProgram.GetExecutionWindow(1)
        ew.CancelExecution()
    End Sub

    Private Sub PauseExecution()
        ' Pauses Part Execution
        Dim ew As ExecutionWindow
        ew = PcdApp.ActivePartProgram.GetExecutionWindow(1)
        ' Pausing and resuming are paired through btnPause_Continue_Click, which calls this method
        ' and ContinueExecution alternately.
        ew.stop()
    End Sub

    Private Sub ContinueExecution()
        ' Continues Part Execution
        Dim ew As ExecutionWindow
        ew = PcdApp.ActivePartProgram.GetExecutionWindow(1)
        ew.Continue()
    End Sub

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        ' Abort execution
        Try
            ' Execution is cancelled first; if that throws, none of the UI or data updates below
            ' take place.
            AbortExecution()
            lblOperatorMessage.Text = gRM.GetString("sPartProgramExecutionCancelled")
            lblOperatorMessage.Refresh()
            lblErrorMsg.Text = ""
            lblErrorMsg.Refresh()
            btnAbort.Enabled = False
            btnPause_Continue.Enabled = False
            btnStart.Enabled = True
            ' Only study types other than StandardProduction and SpecialCheck can be interrupted.
            If (gEnumActiveStudyType <> classStudy.EnumStudyTypes.StandardProduction) And (gEnumActiveStudyType <> classStudy.EnumStudyTypes.SpecialCheck) Then
                ' The shown button leads to btnInterruptStudy_Click, which switches the panels to
                ' StandardProduction and closes the program.
                btnInterruptStudy.Visible = True
            End If
            ProgressBar.Visible = False
            StatusStripMain.Refresh()

            ' Save Part and Operator
            gMyWeldetroData.CurrentPart = gExecutedParts
            ' Saving the counters here records the counts reached up to the abort, in the same
            ' file that btnStart_Click wrote before the run.
            gMyWeldetroData.CurrentOperator = gExecutedOperators
            gMyWeldetroData.CurrentTrial = gExecutedTrials
            gMyWeldetroData.CurrentRefMeas = gExecutedRefMeas
            gMyWeldetroData.XMLSerializeWeldetroData(gstrActiveWeldetroDataFileName)

            ' The status returns to Ready only when every step above succeeded.
            MainStatusMessage = gRM.GetString("sReady")
            StatusMessageLabel.Text = MainStatusMessage

        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "buttonAbort_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnPause_Continue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause_Continue.Click
        ' Pause or continue execution
        Try
            ' Continue Execution if the button shows "Continue", otherwise pause
            If (btnPause_Continue.Text = gRM.GetString("sContinue")) Then
                ' The caption itself holds the pause state. It is compared with the localized
                ' "sContinue" text, case-insensitively under Option Compare Text, so it must
                ' always be set from the same resource strings.
                btnPause_Continue.Text = gRM.GetString("sPause")
                lblOperatorMessage.Text = gRM.GetString("sPartProgramExecuting")
                lblOperatorMessage.Refresh()
                ContinueExecution()
                lblErrorMsg.Text = ""
                lblErrorMsg.Refresh()
            Else
                ' The caption flips before the execution call, so the next click takes the other
                ' branch.
                btnPause_Continue.Text = gRM.GetString("sContinue")
                lblOperatorMessage.Text = gRM.GetString("sPartProgramStoped")
                lblOperatorMessage.Refresh()
                PauseExecution()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnInterruptStudy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInterruptStudy.Click
        Try
            ' The study mode is switched to StandardProduction before the program in memory is closed.
            UpdateStudyModePanels(classStudy.EnumStudyTypes.StandardProduction)

            'close the currently program in memory
            If Not PcdPart Is Nothing Then
                ' The check skips the close when no program was ever assigned to PcdPart, which
                ' happens only in btnStart_Click.
                PcdPart.Close()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.AssemblyName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function SynchronizeOpenStudyXmlFileWithStudiesData() As CollectionStudies
        Try

            ' The reconciliation runs in both directions. First, each folder under
            ' TemporaryFiles\Studies whose name the collection does not contain is deleted. Then
            ' each study whose folder is missing is removed. The result is written back to
            ' OpenStudies.xml and returned.
            Dim myStudiesOnExecution As CollectionStudies = CollectionStudies.XmlDeserializeStudies(FileManager.GetSystemVisibleDataPath & "\OpenStudies.xml")

            Try
                ' Errors while scanning are swallowed, e.g. a missing Studies folder makes
                ' GetDirectories throw; the list is still saved as it stands at that point.
                Dim directories() As String = Directory.GetDirectories(FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\Studies")
                For Each myTempStudiesFolder As String In directories
                    Dim myFolderInfo As New DirectoryInfo(myTempStudiesFolder)
                    If Not myStudiesOnExecution.Contains(myFolderInfo.Name) Then
                        Directory.Delete(myTempStudiesFolder, True)
                    End If
                Next
                For counter As Integer = 0 To myStudiesOnExecution.Count - 1
                    ' The For limit is evaluated once, so this guard stops the loop after removals
                    ' shrink the count, and the decrement makes the next pass revisit the same
                    ' index. For example, with 3 studies and the second missing, counter drops to
                    ' 0 and then returns to 1, now the former third study; at counter 2 the guard
                    ' exits because Count-1 is 1.
                    If counter > myStudiesOnExecution.Count - 1 Then Exit For

                    Dim myStudy As classStudy = myStudiesOnExecution.Item(counter)
                    Dim myPath As String = FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\Studies\" & myStudy.StudyName
                    If Not Directory.Exists(myPath) Then
                        myStudiesOnExecution.Remove(myStudy)
                        counter -= 1
                    End If
                Next

            Catch ex As Exception

            End Try

            myStudiesOnExecution.XMLSerializeStudies(FileManager.GetSystemVisibleDataPath & "\OpenStudies.xml")
            Return myStudiesOnExecution

        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "SynchronizeOpenStudyXmlFileWithStudiesData", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' If deserializing or saving the list throws, the caller receives Nothing instead of a
            ' collection.
            Return Nothing
        End Try
    End Function


    Private Sub InsertNewStudyItem(ByVal partProgramFile As String, ByVal studyName As String, ByVal studyType As classStudy.EnumStudyTypes)
        Try
            ' CreateDirectory does nothing for folders that already exist. File.Copy without
            ' overwrite throws if the target is already there, e.g. when a study name is reused.
            Dim myPartProgramFileInfo As New FileInfo(partProgramFile)
            'create Temporary Files Forlders
            Directory.CreateDirectory(FileManager.GetSystemVisibleDataPath & "\TemporaryFiles")

            ' Enter study temporary dta
            Directory.CreateDirectory(FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\Studies")
            Directory.CreateDirectory(FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\Studies\" & studyName)
            File.Copy(partProgramFile, FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\Studies\" & studyName & "\" & myPartProgramFileInfo.Name)

            'copy cad file if option is enable
            If My.Settings.blnCopyCadFile Then
                ' The CAD name is the program name with its extension replaced by ".CAD", e.g.
                ' "bracket.PRG" gives "bracket.CAD". It is looked up in strLastPartPrgPath, and a
                ' missing CAD file is skipped without error.
                Dim myCadFileSource As String = My.Settings.strLastPartPrgPath & "\" & myPartProgramFileInfo.Name.Replace(myPartProgramFileInfo.Extension, ".CAD")
                If IO.File.Exists(myCadFileSource) Then
                    File.Copy(myCadFileSource, FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\Studies\" & studyName & "\" & myPartProgramFileInfo.Name.Replace(myPartProgramFileInfo.Extension, ".CAD"))
                End If
            End If

            ' This is the path of the copied program, stored as the study's PartProgram, while the
            ' source path goes into OriginalPartProgram.
            Dim strPartProgramTImeStamp As String = FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\Studies\" & studyName & "\" & myPartProgramFileInfo.Name

            Dim clsWeldetroDataFile As classWeldetroData
            Dim strWeldetroDataNewFilePath As String = FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\Studies\" & studyName & "\" & studyName & ".WeldetroData.xml"
            ' Cuts the last four characters, which assumes a three-letter extension with its dot,
            ' e.g. "part.PRG" becomes "part.WeldetroData.xml"; a path shorter than four characters
            ' throws.
            Dim strWeldetroDataOldFilePath As String = partProgramFile.Substring(0, partProgramFile.Length - 4) & ".WeldetroData.xml"

            ' The data file beside the source program is loaded and stamped with the global
            ' gEnumActiveStudyType. It is saved in the study folder as
            ' <studyName>.WeldetroData.xml, while myStudy.StudyType below takes the studyType
            ' parameter.
            clsWeldetroDataFile = classWeldetroData.XmlDeserializeWeldetroData(strWeldetroDataOldFilePath)
            clsWeldetroDataFile.StudyType = gEnumActiveStudyType
            clsWeldetroDataFile.XMLSerializeWeldetroData(strWeldetroDataNewFilePath)

            Dim myNow As Date = Now
            ' Now is read once, so all fields come from one instant. Each field after the year is
            ' zero-padded to two digits, e.g. month 3 and day 4 give "0304", and 9:05:07 gives
            ' "090507" after the underscore.
            Dim stringDate As String = myNow.Year.ToString & myNow.Month.ToString.PadLeft(2, "0"c) & myNow.Day.ToString.PadLeft(2, "0"c) & "_" & myNow.Hour.ToString.PadLeft(2, "0"c) & myNow.Minute.ToString.PadLeft(2, "0"c) & myNow.Second.ToString.PadLeft(2, "0"c)

            ' Insert into Current Studies list
            Dim myStudy As New classStudy
            myStudy.Date_Time = stringDate
            myStudy.StudyName = studyName
            myStudy.StudyType = studyType
            myStudy.PartProgram = strPartProgramTImeStamp
            myStudy.OriginalPartProgram = partProgramFile

            ' The study enters only the in-memory gMyStudiesList here; this method does not write
            ' OpenStudies.xml.
            gMyStudiesList.Add(myStudy)      ' Insert into current study list

        Catch ex As Exception
            ' Any failure goes to the caller, and folders and copies made before it stay in place.
            Throw ex
        End Try
    End Sub

End Class
