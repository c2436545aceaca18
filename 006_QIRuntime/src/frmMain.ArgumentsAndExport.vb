' Checks and stores the command-line arguments, connects to the host application's events, and
' turns the active part program into exported files. Reading walks every command in order and
' keeps the current dimension's ID, features, units and output option in module-level globals, so
' the axis, control-frame and temperature readers that follow can use them. The part header then
' fills the part fields that the key list assigns to it. Export writes the collected data as a new
' numbered XML file next to gWeldetroDataFileName, passes that path with the study-mode and folder
' arguments to the ASCII writer, and then drops the host references. An export starts from the
' Create button, from the offline path, or from a timer tick after the host reports the end of a
' run.
Option Strict Off
Option Explicit On

Imports PCDLRN
Imports System.IO
Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form Load"

    ''' <summary>
    ''' The checks run in a fixed order and stop at the first failure, each showing its own
    ''' localized message from gRM and returning False. Arguments after the third are never checked.
    ''' Example: a data file and a study mode with no folder pass the empty check and then fail the
    ''' count check.
    ''' </summary>
    Private Function VerifyCommandArguments() As Boolean

        ' The empty case is tested first so it gets its own message and log entry, although the
        ' count check would also reject zero arguments.
        If AreCommandArgumentsEmpty() Then

            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine _
                            & vbNewLine & gRM.GetString("sArgumentCannotBeEmpty"), _
                            "VerifyCommandArguments", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        ElseIf My.Application.CommandLineArgs.Count < 3 Then
            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine _
                            & vbNewLine & gRM.GetString("sBadCommandArguments"), _
                            "VerifyCommandArguments", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        ElseIf Not IsValidFullFilePath(My.Application.CommandLineArgs(0)) Then

            ' File.Exists returns False for a folder, so argument 0 has to name an existing file.
            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine _
                            & vbNewLine & gRM.GetString("sCannotFindWeldetroDataFile"), _
                            "VerifyCommandArguments", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        ElseIf Not IsValidStudyMode(My.Application.CommandLineArgs(1)) Then

            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine _
                            & vbNewLine & gRM.GetString("sWrongStudyMode"), _
                            "VerifyCommandArguments", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        ElseIf Not IsValidPath(My.Application.CommandLineArgs(2)) Then

            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine _
                            & vbNewLine & gRM.GetString("sInvalidTargetFolder"), _
                            "VerifyCommandArguments", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            ' Validation stores nothing; gCmdLineArgs is filled only by SaveCommandArguments.
            Return True

        End If

    End Function

    ''' <summary>
    ''' Returns True only for zero arguments. Logging is skipped when logWriter is Nothing, so the
    ''' check still works without a log writer.
    ''' </summary>
    Private Function AreCommandArgumentsEmpty() As Boolean

        If My.Application.CommandLineArgs.Count = 0 Then

            If Not logWriter Is Nothing Then
                logWriter.WriteLine("[Exception Message] : " & My.Application.Info.AssemblyName _
                                    & vbNewLine & vbNewLine & "The command line arguments cannot be empty.")
                logWriter.WriteLine("QI_Runtime exits.")
            End If

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' The comparison ignores case and uses enum member names, so "pcditem010" is accepted. Every
    ''' study type name, as the operator program passes it, is accepted too.
    ''' </summary>
    Private Function IsValidStudyMode(ByVal studyMode As String) As Boolean
        ' Or, unlike OrElse, evaluates every comparison. The last term tests every name of
        ' EnumStudyTypes, so any member of the enum matches, including ones that are not listed
        ' above.
        Return String.Compare(studyMode, classStudy.EnumStudyTypes.WeldetroDataFileName.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.QDataFileID.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.WerkstueckID.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.WerkstueckName.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.WerkstueckBezeichnung.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem010.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem020.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem021.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem030.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem040.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem041.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem042.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem043.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem050.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem060.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem080.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem090.ToString, True) = 0 _
             Or String.Compare(studyMode, classStudy.EnumStudyTypes.pcdItem120.ToString, True) = 0 _
             Or [Enum].GetNames(GetType(classStudy.EnumStudyTypes)).Any(Function(name) String.Compare(studyMode, name, True) = 0)
    End Function

    ''' <summary>
    ''' The DirectoryInfo constructor only checks path syntax (it throws on invalid or too long
    ''' paths). A well-formed folder that does not exist still returns True. An empty folder, as the
    ''' operator program passes it for the schedule folder, is taken from the interface settings.
    ''' </summary>
    Private Function IsValidPath(ByVal pathName As String) As Boolean

        Try
            ' An empty string would make the DirectoryInfo constructor throw, so it is accepted
            ' before construction.
            If pathName = "" Then Return True
            ' The object is built only to run the constructor's path checks and is then discarded.
            Dim di As New System.IO.DirectoryInfo(pathName)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Function IsValidFullFilePath(ByVal fileName As String) As Boolean

        Try
            ' File.Exists returns False instead of throwing for null, empty or malformed names, so
            ' the Catch is only a fallback.
            Return File.Exists(fileName)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies all arguments into gCmdLineArgs, which GenerateWeldetroAsciiFile later reads at indexes 1
    ''' and 2. With no arguments the array stays Nothing.
    ''' </summary>
    Private Function SaveCommandArguments() As Boolean
        Try

            If Not logWriter Is Nothing Then
                logWriter.WriteLine("Command arguments is listed: ")
            End If

            For i As Integer = 0 To My.Application.CommandLineArgs.Count - 1

                ' ReDim Preserve grows the array by one element on each pass and keeps the earlier
                ' entries. Three arguments leave an array with bounds 0 to 2.
                ReDim Preserve gCmdLineArgs(i)

                gCmdLineArgs(i) = My.Application.CommandLineArgs(i)

                If Not logWriter Is Nothing Then
                    logWriter.WriteLine(gCmdLineArgs(i))
                End If

            Next

            ' Also returns True when there were no arguments to copy.
            Return True

        Catch ex As Exception

            If Not logWriter Is Nothing Then

                logWriter.WriteLine("[Exception Message]: " & My.Application.Info.AssemblyName _
                                    & vbNewLine & vbNewLine & ex.Message)

            End If

            Return False

        End Try

    End Function

#End Region

#Region "PCDLRN Initial"

    ''' <summary>
    ''' Needs both gPcdApp and gPcdPart, which StartPcdmis sets. Assigning ApplicationEvents to
    ''' PcdAppEvents connects the Handles clause of PcdAppEvents_OnEndExecution, so end-of-run
    ''' events reach this form only after this succeeds.
    ''' </summary>
    Private Function EnablePcdAppObjEvents() As Boolean

        Try

            ' Or evaluates both sides; if either reference is missing, the method gives False
            ' without touching the events.
            If gPcdApp Is Nothing Or gPcdPart Is Nothing Then
                Return False
            End If

            ' An existing subscription is kept, so a repeated call returns True without replacing
            ' the handler.
            If PcdAppEvents Is Nothing Then

                PcdAppEvents = gPcdApp.ApplicationEvents

                If Not PcdAppEvents Is Nothing Then
                    Return True
                Else
                    Return False
                End If

            Else
                Return True
            End If

        Catch ex As Exception

            ' Errors are reported three ways: on the host status bar, in a message box, and in the
            ' log, which is flushed at once.
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)

            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine _
                            & vbNewLine & ex.Message, "EnablePcdAppObjEvents", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

            If Not logWriter Is Nothing Then

                logWriter.WriteLine("[Exception Message]: " _
                                    & My.Application.Info.AssemblyName & vbNewLine & vbNewLine _
                                    & ex.Message)

                logWriter.Flush()

            End If

            Return False
        End Try


    End Function

#End Region

#Region "Update Part Program Data From Trace"

    ''' <summary>
    ''' Each key is copied only when its WhereFrom entry in gMyKeyList names the header source; keys
    ''' with any other source keep their current values. There is no Try here, so a failed lookup or
    ''' host call is caught by ReadPartProgram's handler.
    ''' </summary>
    Private Function UpdatePartDataFromPCDHeader() As Boolean
        'Part name
        If gMyKeyList.Search("K1001").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString Then
            ' K1001 takes the part program's serial number.
            gWeldetroDataList.PartData.K1001 = gPcdPart.SerialNumber
        End If

        If gMyKeyList.Search("K1002").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString Then
            gWeldetroDataList.PartData.K1002 = gPcdPart.PartName

        ElseIf gMyKeyList.Search("K1002").WhereFrom = classKeyField.EnumWhereFromValues.GUID.ToString Then
            Try

                Dim partIdString As String = gPcdPart.PartGuid

                ' Example: a GUID that reads as an empty string gives K1002 the part name, the
                ' same result as a failed read.
                If String.IsNullOrEmpty(partIdString) Then
                    gWeldetroDataList.PartData.K1002 = gPcdPart.PartName
                Else
                    gWeldetroDataList.PartData.K1002 = partIdString
                End If

            Catch ex As Exception
                gWeldetroDataList.PartData.K1002 = gPcdPart.PartName

            End Try

        End If

        'Revision
        If gMyKeyList.Search("K1004").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString Then
            ' K1004 takes the revision number.
            gWeldetroDataList.PartData.K1004 = gPcdPart.RevisionNumber
        End If

    End Function

#End Region

    ''' <summary>
    ''' Merges one measured characteristic into the existing entry with the same PcdId. An ID that
    ''' is not already in CharacteristicsData is ignored, and the method still returns True.
    ''' </summary>
    Private Function AddValuesToWeldetroDataList(ByVal myDimension As classCharacteristicData) As Boolean

        Try

            If CheckForExistingPcdId(myDimension.PcdId) Then

                ' This index is used for every assignment below.
                Dim index As Integer = gWeldetroDataList.CharacteristicsData.SearchForItem(myDimension.PcdId)

                ' The entry is marked executed and gets K0001, K0002 and the shared measuring
                ' time. K2101, K2112 and K2113 are copied only when the key list says they come
                ' from PCD_DIM.
                gWeldetroDataList.CharacteristicsData(index).IsExecuted = True
                gWeldetroDataList.CharacteristicsData(index).K0001 = myDimension.K0001
                gWeldetroDataList.CharacteristicsData(index).K0002 = myDimension.K0002
                ' Every characteristic written in a run gets the same timestamp, the one held in
                ' sMeasuringDateTime.
                gWeldetroDataList.CharacteristicsData(index).K0004 = sMeasuringDateTime

                If gMyKeyList.Search("K2101").WhereFrom = "PCD_DIM" Then
                    gWeldetroDataList.CharacteristicsData(index).K2101 = myDimension.K2101
                End If

                If gMyKeyList.Search("K2112").WhereFrom = "PCD_DIM" Then
                    gWeldetroDataList.CharacteristicsData(index).K2112 = myDimension.K2112
                End If

                If gMyKeyList.Search("K2113").WhereFrom = "PCD_DIM" Then
                    gWeldetroDataList.CharacteristicsData(index).K2113 = myDimension.K2113
                End If

                ' Logging happens only when an entry was matched.
                If Not logWriter Is Nothing Then
                    logWriter.WriteLine("Calling AddValuesToWeldetroDataList()...")
                    logWriter.WriteLine("Dimension ID = " & myDimension.PcdId)
                End If

            End If

            Return True

        Catch ex As Exception

            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)

            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine _
                            & vbNewLine & ex.Message, "AddValuesTogWeldetroDataList", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Delegates the lookup to MatchcodeChecken. After an exception is reported it counts as not
    ''' found, so AddValuesToWeldetroDataList then skips the characteristic.
    ''' </summary>
    Private Function CheckForExistingPcdId(ByVal pcdId As String) As Boolean

        Try

            If gWeldetroDataList.CharacteristicsData.MatchcodeChecken(pcdId) Then
                Return True
            End If

            Return False

        Catch ex As Exception

            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)

            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine _
                            & vbNewLine & ex.Message, "CheckForExistingPcdId", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes the last 17 characters, the length of ".WeldetroData.xml", and appends a five-digit
    ''' counter. Example: "C:\P\Part1.WeldetroData.xml" gives "C:\P\Part1_00001.WeldetroData.xml", or _00002
    ''' if that file exists. A name shorter than 17 characters throws.
    ''' </summary>
    Private Function CreateNameForNewConfigFile() As String

        Dim newFileName As String = String.Empty
        Dim counter As Integer = 1

        ' The loop tests its condition after the body, so counter 1 is always tried first.
        Do
            Dim counterText As String = counter.ToString("00000")

            ' The stem is recomputed on each pass and only the counter text changes. Example: a
            ' 27-character name keeps its first 10 characters before the suffix.
            newFileName = gWeldetroDataFileName.Substring(0, gWeldetroDataFileName.Length - 17) & "_" & counterText & ".WeldetroData.xml"

            If Not File.Exists(newFileName) Then
                Exit Do
            End If

            ' If every number up to 99999 is taken, the loop ends at counter 100000 and returns
            ' the existing _99999 name.
            counter += 1
        Loop While counter <= 99999

        Return newFileName

    End Function

    ''' <summary>
    ''' Runs the same sequence as btnCreate_Click and treats the run as successful. AndAlso skips
    ''' the export when reading the part program fails.
    ''' </summary>
    Private Sub GenerateWeldetroAsciiFileOffline()

        If gPcdApp Is Nothing Or gPcdPart Is Nothing Then
            Exit Sub
        End If

        If ReadPartProgram(gPcdPart) AndAlso GenerateWeldetroAsciiFile(True) Then
            NotifyIcon1.Visible = True
            NotifyIcon1.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Writes the XML first and passes its path to CreateWeldetroAsciiFile, using argument 1 as the
    ''' study mode and argument 2 as the folder. SaveCommandArguments must have stored at least
    ''' three arguments first.
    ''' </summary>
    Private Function GenerateWeldetroAsciiFile(ByVal measurementSuccessfully As Boolean) As Boolean

        Try

            If Not logWriter Is Nothing Then
                logWriter.WriteLine("Calling GenerateWeldetroDataFile...")
                logWriter.Flush()
            End If

            ' A new numbered name is chosen for each export, so earlier XML files are kept.
            myNewWeldetroDataFileName = CreateNameForNewConfigFile()

            ' The XML is written first because its path is what CreateWeldetroAsciiFile receives.
            gWeldetroDataList.XMLSerializeWeldetroData(myNewWeldetroDataFileName)

            ' When fewer than three arguments were saved, or none at all, this index throws into
            ' the Catch below.
            Dim weldetroAsciiFileFolder As String = gCmdLineArgs(2)

            If Not logWriter Is Nothing Then
                logWriter.WriteLine("Calling CreateWeldetroAsciiFile to create Q-DAS ASCII file...")
                logWriter.WriteLine("New Q-DAS Data File Name = " & myNewWeldetroDataFileName)
                logWriter.WriteLine("Q-DAS Ascii File Folder = " & weldetroAsciiFileFolder)
                logWriter.WriteLine("isSuccessful = " & measurementSuccessfully.ToString)
                logWriter.Flush()
            End If

            ' After success the event link and all host references are dropped. A second export in
            ' the same session then finds gPcdApp and gPcdPart Nothing, and every caller returns
            ' early.
            If CreateWeldetroAsciiFile(myNewWeldetroDataFileName, weldetroAsciiFileFolder, gCmdLineArgs(1), measurementSuccessfully, encoding) Then
                PcdAppEvents = Nothing
                ReleasePcdmis()
            Else
                ' On failure the host references are kept, so the Create button can still run
                ' another export.
                Return False
            End If

            Return True

        Catch ex As Exception

            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)

            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine _
                            & vbNewLine & ex.Message, "GenerateWeldetroAsciiFile", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

            If Not logWriter Is Nothing Then
                logWriter.WriteLine("[Exception Message] : GenerateWeldetroAsciiFile - " _
                                    & My.Application.Info.AssemblyName & vbNewLine & vbNewLine _
                                    & ex.Message)
            End If

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Does nothing when no host is attached, so error handlers can call it after ReleasePcdmis.
    ''' </summary>
    Private Sub SendMessageToPcdmisStatusBar(ByVal message As String)

        If Not gPcdApp Is Nothing Then
            gPcdApp.StatusBar = message
        End If

    End Sub

    Private Sub NotifyIcon_ContextMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Application.Exit closes the form and ends the message loop that Main started with
        ' Application.Run.
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub NotifyIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        WindowState = FormWindowState.Normal
        ShowInTaskbar = True
    End Sub

    Private Sub btnHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHide.Click
        ' The form can be brought back through NotifyIcon_MouseDoubleClick or the Restore menu
        ' item, which undo both settings.
        WindowState = FormWindowState.Minimized
        ShowInTaskbar = False
    End Sub

    Private Sub btnCreate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreate.Click

        ' A manual export that treats the run as successful. It does nothing once the host
        ' references have been released.
        If gPcdApp Is Nothing Or gPcdPart Is Nothing Then
            Exit Sub
        End If

        If ReadPartProgram(gPcdPart) AndAlso GenerateWeldetroAsciiFile(True) Then
            NotifyIcon1.Visible = True
            NotifyIcon1.Visible = False
        End If

    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub RestoreToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreToolStripMenuItem.Click
        WindowState = FormWindowState.Normal
        ShowInTaskbar = True
    End Sub

    Private Sub chkTopMost_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTopMost.CheckedChanged
        ' Sets TopMost on the global MyFormMain, the instance that Main runs.
        MyFormMain.TopMost = MyFormMain.chkTopMost.Checked
    End Sub

#Region "Reading the Part Program"

    ''' <summary>
    ''' Walks the commands of the part program in order and hands each one to the reader for its
    ''' kind. A dimension start command (or a grouping start) only sets the ID, features and output
    ''' option that the following axis commands read. Afterwards the part data is updated from the
    ''' part program's header. An error is shown and gives False.
    ''' </summary>
    Private Function ReadPartProgram(ByVal pcdPart As PartProgram) As Boolean

        Try
            ' The folder is refreshed from the part program's full path on every read.
            gPartProgFolder = Path.GetDirectoryName(pcdPart.FullName)
            ' The counter and block flag are reset so that state from an earlier read does not
            ' carry into this one.
            intDimCounter = 0
            bInDimensionBlock = False

            ' The Commands collection is indexed from 1.
            For i As Integer = 1 To pcdPart.Commands.Count
                ReadPartProgramCommand(pcdPart.Commands.Item(i))
            Next

            ' Runs after the command walk; an exception inside it still reaches the Catch below.
            UpdatePartDataFromPCDHeader()

            Return True

        Catch ex As Exception
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine & vbNewLine & ex.Message, "ReadPartProgram", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Order matters: an axis or temperature command uses whatever ID, features, units and output
    ''' option the most recent start command left in the globals. Toolkit internal commands are
    ''' walked recursively under the same rules.
    ''' </summary>
    Private Sub ReadPartProgramCommand(ByVal pcdCmd As Command)

        ' And evaluates both sides; go/no-go nominal commands are dropped entirely.
        If pcdCmd.IsDimension And pcdCmd.Type <> ENUM_COMMANDS.K_NOM_GO_NOGO Then
            Dim pcdDim As DimensionCmd = pcdCmd.DimensionCommand
            ' A dimension start or an auto-analysis command only records the context; no values
            ' are read from it.
            If pcdCmd.Type = ENUM_COMMANDS.K_DIMENSION Or pcdCmd.Type = ENUM_COMMANDS.K_DIM_AUTO_ANAL Then
                gPcdDimId = pcdDim.ID
                gPcdFeat1 = pcdDim.Feat1
                gPcdFeat2 = pcdDim.Feat2
                gPcdFeat3 = pcdDim.Feat3
                gPcdDimUnits = pcdDim.Units
                gPcdDimOutputOption = pcdDim.OutputMode
            ElseIf pcdDim.IsLocationAxis Or pcdDim.IsTruePosAxis Then
                ReadLocationAxisCommand(pcdCmd)
            Else
                ReadOtherLegacyDimensionCommand(pcdCmd)
            End If
        ElseIf pcdCmd.Type = ENUM_COMMANDS.K_FCF Then
            ReadFeatureControlFrameCommand(pcdCmd)
        ElseIf pcdCmd.Type = ENUM_COMMANDS.LR_INTERNAL_CMD Then
            For i As Integer = 1 To pcdCmd.ToolkitInternalCommands.Count
                ReadPartProgramCommand(pcdCmd.ToolkitInternalCommands.Item(i))
            Next
        ElseIf pcdCmd.Type = ENUM_COMMANDS.K_TRACE_FIELD Then
            ReadTraceFieldCommand(pcdCmd)
        ElseIf pcdCmd.Type = ENUM_COMMANDS.K_START_GMS Then
            ' A grouping's output option is the text of its trace field; other text counts as BOTH.
            bInDimensionBlock = True
            ' A grouping has no features, so the three feature globals are cleared for the axis
            ' commands inside it.
            gPcdDimId = pcdCmd.ID
            gPcdFeat1 = ""
            gPcdFeat2 = ""
            gPcdFeat3 = ""
            Select Case CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.GEOMETRY_FIELD_PROPERTIES_FIELD, 0))
                Case "STATS"
                    gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_STATS_WITHOUT_REPORT
                Case "REPORT"
                    gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_REPORT_WITHOUT_STATS
                Case "NONE"
                    gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_NO_OUTPUT
                Case Else
                    gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_BOTH_TO_REPORT_AND_STATS
            End Select
        ElseIf pcdCmd.Type = ENUM_COMMANDS.K_END_GMS Then
            ' Closing a grouping clears the ID and restores the default output option, while the
            ' feature globals stay as they were.
            bInDimensionBlock = False
            gPcdDimId = ""
            gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_BOTH_TO_REPORT_AND_STATS
        ElseIf bInDimensionBlock And (pcdCmd.Type = OBTYPE.DMT_COMMAND_TEMPERATURE_X Or pcdCmd.Type = OBTYPE.DMT_COMMAND_TEMPERATURE_Y _
                Or pcdCmd.Type = OBTYPE.DMT_COMMAND_TEMPERATURE_Z Or pcdCmd.Type = OBTYPE.DMT_COMMAND_TEMPERATURE_M) Then
            ' Within this code, bInDimensionBlock is set only at a grouping start, so temperature
            ' axes are read only between a grouping start and its end.
            ReadTemperatureAxisCommand(pcdCmd)
        End If

    End Sub

#End Region

#Region "End of Execution"

    ''' <summary>
    ''' Raised by the host when a run of the part program ends. Only the flags are set here; the
    ''' export runs on the next tick of TimerExecutionEnd. TerminationType 1 is a completed run.
    ''' </summary>
    Private Sub PcdAppEvents_OnEndExecution(ByVal PartProg As PartProgram, ByVal TerminationType As Integer) Handles PcdAppEvents.OnEndExecution
        ' Any TerminationType other than 1 makes the export report an unsuccessful measurement.
        bSuccessfulExecution = (TerminationType = 1)
        bExecutionIsCompleted = True
        strMessage = gRM.GetString("sCreatingWeldetroFile")
    End Sub

    ''' <summary>
    ''' After the run has ended, reads the part program, writes the files and exits, as /once does.
    ''' </summary>
    Private Sub TimerExecutionEnd_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerExecutionEnd.Tick
        ' Or evaluates all three conditions. A tick does nothing until the end event sets
        ' bExecutionIsCompleted, or once the host references are gone.
        If Not bExecutionIsCompleted Or gPcdApp Is Nothing Or gPcdPart Is Nothing Then
            Exit Sub
        End If

        ' The timer is disabled before the export so no later tick can start a second one.
        TimerExecutionEnd.Enabled = False
        If ReadPartProgram(gPcdPart) AndAlso GenerateWeldetroAsciiFile(bSuccessfulExecution) Then
            NotifyIcon1.Visible = False
        End If
        ' The program exits whether or not the export succeeded.
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Shows a message left in strMessage once.
    ''' </summary>
    Private Sub TimerUpdateMessage_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerUpdateMessage.Tick
        If strMessage <> "" Then
            lblMessage.Text = strMessage
            strMessage = ""
        End If
    End Sub

#End Region

End Class
