' Walks every command of the loaded PCDLRN part program in order and builds a
' CollectionCharacteristicsData list with one entry per reported dimension axis, enumerated field
' or grouped value, each filled with tolerances, nominal, precision, units and key values.
' Form-level fields (counters, the current dimension id, features and output option, the last
' comment text, the position-axis index array) carry context from one command to the next. A
' dimension header sets what its following axis commands use, a part comment feeds the next
' dimensions, and a TP axis rewrites the X, Y and Z entries already added. The main window is
' locked, the PCDLRN window hidden and a progress bar shown while reading. All of this is undone
' at the end; on any exception the result is Nothing. Option Compare Text makes the string
' comparisons and Select Case matches below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports PcdWeldetro_ObjectLibrary
Imports PCDLRN

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Processing of part program data"

    ''' <summary>
    ''' Read dimension data from part program to create PcdCharaterisitcData object  
    ''' </summary>
    ''' <returns>the dimension data as CollectionCharacteristicsData or nothing if error</returns>
    ''' <remarks></remarks>
    Private Function CreateCharDataListByReadingPartProgram() As CollectionCharacteristicsData

        ' The whole read runs in one Try, so any failure in any branch leads to the Catch at the
        ' end, which shows a message and returns Nothing.
        Try
            ' The window stays locked for the whole loop and is unlocked on each exit path: normal
            ' end, empty-command failure and exception.
            LockDownMainWindow()

            ' These two values are filled ByRef by GetUniqueID for each command and joined into
            ' the string UID of each entry.
            Dim GPcdID_High, GPcdID_Low As Integer

            ' Entries are appended in the order in which commands appear in the part program.
            ' Later steps (TP tolerances, group numbers) change entries that were added earlier.
            Dim returnCharList As CollectionCharacteristicsData

            'Specifies the current position for display values 
            Dim gPcdDisplayPrecision As Integer = modGlobalDeclarations.gPcdDisplayPrecisionDefault

            'Specifies the bitmap of the red arrow displayed in button
            Dim bm As Bitmap

            Dim strJobName As String = ""

            bm = My.Resources.KEYIN_small

            Dim intRegMinusolShowNeg As Integer

            ' The registry option defaults to 0. It decides below whether minus tolerances read
            ' from field values are stored as read (1) or negated (any other value).
            intRegMinusolShowNeg = gPcdApp.GetRegistryInt("Option", "MinusTolShowNeg", 0)
            ' The option is also copied to the shared field minTolShowNeg, so other code reading
            ' that field sees the same setting as this read.
            minTolShowNeg = intRegMinusolShowNeg

            ' Holds the predefined K2005 values. Entries are picked by 1-based position: item 2
            ' for ordinary dimensions, item 1 for axes that get tolerances from a TP axis.
            Dim listOfDefinedFieldContents As CollectionDefinedFieldContents = New CollectionDefinedFieldContents
            ' The file name is built from the settings path and the UI language, e.g.
            ' "<path>\K2005.<language>.xml".
            Dim sFileName As String = My.Settings.strPredefinedValuePath & "\" & "K2005." & gsLanguage & ".xml"
            listOfDefinedFieldContents = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(sFileName)

            'list for data set that represent one dimension including K2006-K2240, K1000, tol-limits, nominals...
            returnCharList = New CollectionCharacteristicsData
            'first element of the dimension-list Class contains CharacteristicCount
            Dim intLastWrittenDimCounter As classCharacteristicData
            ' This placeholder entry is added before any command is read. Each new entry copies
            ' LastUID from returnCharList(Count - 1), and the placeholder means that element
            ' exists even for the first real entry.
            intLastWrittenDimCounter = New classCharacteristicData

            returnCharList.Add(intLastWrittenDimCounter)

            Dim blnDimClassStarted As Boolean = False

            ' Resets the shared counters and flags so that a second read starts numbering entries
            ' from 1 and does not inherit a comment or axis list from an earlier run.
            intDimCounter = 0
            iGroupNo_K2030 = 0
            iAxisCounter = 0
            blnLastCmdWasComment = False

            Dim sCommentString As String = ""

            ' In Progress dialog 
            UpdateStatusMessage(gRM.GetString("sReadDimensionData") & "...")
            ' The progress bar counts commands, not entries. Its Maximum is the command count and
            ' its Value is the current 1-based command index.
            MyProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
            MyProgressBar.Visible = True
            Try
                ' If the command collection cannot be read, the method hides the bar, unlocks and
                ' returns Nothing before the PCDLRN window has been hidden, so there is nothing
                ' else to restore.
                MyProgressBar.Maximum = gPcdCmds.Count
            Catch
                MyProgressBar.Visible = False
                UnlockMainWindow()
                returnCharList = Nothing
                Return returnCharList
            End Try

            Dim bAppWindowVisible As Boolean 'Specifies if the PCDLRN program window is visible

            bAppWindowVisible = gPcdApp.Visible
            ' Hides the PCDLRN window during the loop. The normal exit and the Catch set it back
            ' to visible; they do not use the value saved above.
            gPcdApp.Visible = False

            ' The temperature unit is checked once here. Every grouped value below is treated with
            ' that same setting.
            isTemperatureUnitCelsius = IsTempCompCelsius()

            'loop through all the commands
            Dim isDimOutputGroupActive As Boolean = False

            Dim i As Integer

            ' Commands are 1-based in the PCDLRN collection, so the loop runs from 1 to Count
            ' inclusive.
            For i = 1 To gPcdCmds.Count
                MyProgressBar.Value = i
                ' The integer conversion of the percentage rounds. For example, command 37 of 150
                ' gives 24.67, which is shown as 25%.
                Dim prozent As Integer = (MyProgressBar.Value / MyProgressBar.Maximum) * 100
                UpdateStatusMessage(gRM.GetString("sReadDimensionData") & " (" & prozent.ToString & "%)...")
                ' Lets the form process pending messages so the status text and progress bar
                ' repaint during a long read.
                System.Windows.Forms.Application.DoEvents()

                ' The current command is kept in the shared gPcdCmd field, so the Catch can report
                ' its ID if anything fails while handling it.
                gPcdCmd = gPcdCmds.Item(CInt(i))

                If gPcdCmd.Type = ENUM_COMMANDS.K_DIGITS Then
                    'Get current digits 
                    gPcdModalCmd = gPcdCmd.ModalCommand
                    ' A digits command changes the precision for every dimension that follows it.
                    ' It also updates the global default used as the start value on the next read.
                    gPcdDisplayPrecision = CInt(CStr(gPcdModalCmd.Digits))
                    gPcdDisplayPrecisionDefault = gPcdModalCmd.Digits

                ElseIf gPcdCmd.Type = ENUM_COMMANDS.K_INDEP_STAT Then

                    ' An independent statistics command closes the current dimension context. It
                    ' also clears the list of position-axis indexes, so a later machine-datum TP
                    ' cannot tag axes from before this point.
                    iAxisCounter = 0
                    ReDim iIndexOfPosAxis(0)
                    ' While this flag is False, axis commands do not take the
                    ' location/true-position branch. With stats output they fall through to the
                    ' field-based branch further down.
                    blnDimClassStarted = False

                    ' Ends the link between the last comment and following dimensions. Until one
                    ' of the stat commands resets this flag, a part comment applies to every
                    ' dimension entry after it.
                    blnLastCmdWasComment = False

                ElseIf gPcdCmd.Type = ENUM_COMMANDS.K_DEPEND_STAT Then

                    ' A dependent statistics command closes the dimension context but keeps the
                    ' axis counter and position-axis index array.
                    blnDimClassStarted = False
                    blnLastCmdWasComment = False

                ElseIf gPcdCmd.IsDimension And Not gPcdCmd.Type = ENUM_COMMANDS.K_NOM_GO_NOGO Then

                    ' Go/no-go nominal commands are excluded here. They reach the field-based
                    ' branch below, which reads all their values by field index.
                    gPcdDim = gPcdCmd.DimensionCommand

                    ' A header command (location, RFS, stats or auto-analysis) adds no entry
                    ' itself. It only stores id, features, units and output mode in shared fields
                    ' for the axis commands that follow it.
                    If gPcdCmd.Type = ENUM_COMMANDS.K_DIMENSION Or gPcdCmd.Type = ENUM_COMMANDS.K_DIM_AUTO_ANAL Then
                        'loc, RFS and stats .................................
                        blnDimClassStarted = True


                        'Get basic dimension data
                        With gPcdDim

                            'Get dimensional parameter
                            gPcdFeat1 = .Feat1
                            ' The features and ID stay in the shared fields until the next header
                            ' or group start overwrites them.
                            gPcdFeat2 = .Feat2
                            gPcdFeat3 = .Feat3
                            gPcdDimId = .ID

                            gPcdDimUnits = .Units

                            ' The header's output mode decides for all its axes whether they
                            ' produce entries. Only BOTH and STAT output lead to an entry.
                            gPcdDimOutputOption = .OutputMode

                            If gPcdCmd.Type = ENUM_COMMANDS.K_DIM_AUTO_ANAL Then
                                ' Each auto-analysis header starts a new group number.
                                ' Machine-datum TP axes below write this number into K2030 and
                                ' K2031.
                                iGroupNo_K2030 = iGroupNo_K2030 + 1
                            End If

                        End With

                    ElseIf (gPcdDim.IsLocationAxis Or gPcdDim.IsTruePosAxis) And blnDimClassStarted Then
                        'loc, RFS and stats .................................
                        If gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_BOTH Or gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_STAT Then

                            'No dependent axis which contains only the dimension letter. 
                            If gPcdDim.AxisLetter = "D1" Or gPcdDim.AxisLetter = "D2" Or gPcdDim.AxisLetter = "D3" Then
                                ' D1, D2 and D3 axes are skipped before the counter is increased,
                                ' so they use up no CmdCounter value and get no entry.
                                Continue For
                            End If

                            ' CmdCounter numbers entries from 1 in the order they are created
                            ' across all branches of this method that increment it.
                            intDimCounter = intDimCounter + 1

                            Dim dimDataClass As classCharacteristicData
                            dimDataClass = New classCharacteristicData

                            With dimDataClass
                                .CmdCounter = intDimCounter
                                gPcdCmd.GetUniqueID(GPcdID_High, GPcdID_Low)

                                ' High and low IDs are concatenated as text, e.g. 12 and 345 give
                                ' "12345".
                                .UID = GPcdID_High & GPcdID_Low
                                .CmdType = gPcdCmd.Type

                                ' PcdFeatureID is upper-cased, but PcdId below keeps the dimension
                                ' ID as read plus the axis letter, e.g. "LOC1.X".
                                .PcdFeatureID = gPcdDimId.ToUpper

                                'Default setting for tolerances ...
                                .PcdId = gPcdDimId & "." & gPcdDim.AxisLetter

                                .Feat1 = gPcdFeat1
                                .Feat2 = gPcdFeat2
                                .Feat3 = gPcdFeat3

                                'Fehler, wenn negativer Werter mal (-1)  --> 0 wird zu -0 ________________________________________________________________________

                                .LTol = fctFormatDoubleAsString(-1 * gPcdDim.Minus, gPcdDisplayPrecision)
                                ' LTol is stored as the negated Minus value and UTol as Plus as
                                ' read. For example, Minus 0.05 and Plus 0.05 at precision 3 give
                                ' "-0.050" and "0.050".
                                .UTol = fctFormatDoubleAsString(gPcdDim.Plus, gPcdDisplayPrecision)

                                .Nominal = fctFormatDoubleAsString(gPcdDim.NOMINAL, gPcdDisplayPrecision)

                                .K2022 = gPcdDisplayPrecision
                                ' K2404 is one unit of the last shown digit. For example,
                                ' precision 3 gives 0.1^3, formatted as "0.001".
                                .K2404 = fctFormatDoubleAsString(0.1 ^ gPcdDisplayPrecision, gPcdDisplayPrecision)

                                'get the entry from listOfDefinedFieldContents with Id "PDCK_DIMENSION" - index = 2 (pos of PDCK_DIMENSION in file)
                                Dim definedFieldContent As classDefinedFieldContent = listOfDefinedFieldContents.Item(2)
                                ' K2005 is stored as value and description joined by " | ".
                                .K2005 = definedFieldContent.Value & " | " & definedFieldContent.Description

                                If blnLastCmdWasComment Then

                                    ' The whole collected comment text and this entry's PcdId go
                                    ' to the parser. A blank result leaves any existing K2002
                                    ' unchanged.
                                    Dim sComment As String = ParseCommentStringForK2002(LastCommentString, .PcdId)
                                    If sComment.Trim <> String.Empty Then
                                        .K2002 = sComment
                                    End If
                                End If

                            End With

                            'CMM output format 
                            Select Case gPcdDim.AxisLetter

                                ' Axis letters map to characteristic types, with pairs sharing a
                                ' type: D and DF give CD, R and PR give DI, A and PA give AN.
                                ' Letters not listed give _M.
                                Case "X"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.LX

                                Case "Y"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.LY

                                Case "Z"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.LZ

                                Case "D"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.CD

                                Case "DF"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.CD

                                Case "R"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.DI

                                Case "PR"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.DI

                                Case "A"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.AN

                                Case "PA"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.AN

                                Case "RN"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.RD

                                Case "FL"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.FL

                                Case "ST"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.ST

                                Case "TP"
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum.TP

                                Case Else
                                    'For all else, set it to an Unknown Characteristic
                                    dimDataClass.CharacteristicType = CharacteristicTypeEnum._M

                            End Select

                            'Display and precision field ..........................
                            dimDataClass.K2022 = gPcdDisplayPrecision
                            ' Sets the same two precision values already set inside the With block
                            ' above, using the same precision.
                            dimDataClass.K2404 = fctFormatDoubleAsString(0.1 ^ gPcdDisplayPrecision, gPcdDisplayPrecision)

                            ' Units are only filled when K2142 has no predefined value in the key
                            ' list. Units other than inch and mm give an empty string.
                            If gMyKeyList.Search("K2142").PredefinedValue = False Then
                                Select Case gPcdDimUnits
                                    Case UNITTYPE.K_INCH
                                        dimDataClass.K2142 = gRM.GetString("sInches")
                                    Case UNITTYPE.K_MM
                                        dimDataClass.K2142 = gRM.GetString("sMM")
                                    Case Else
                                        dimDataClass.K2142 = ""
                                End Select
                            End If

                            ' Extra handling applies only to true-position axes. Location axes
                            ' skip this block and are added directly.
                            If gPcdDim.IsTruePosAxis Then
                                'Check for axis like X,Y,Z, PR, PA

                                If gPcdDim.AxisLetter = "X" Or gPcdDim.AxisLetter = "Y" Or gPcdDim.AxisLetter = "Z" Or gPcdDim.AxisLetter = "PR" Or gPcdDim.AxisLetter = "PA" Then

                                    ' Records the CmdCounter of each X, Y, Z, PR and PA
                                    ' true-position axis. ReDim Preserve grows the array by one
                                    ' each time, and slot 0 is never used.
                                    iAxisCounter = iAxisCounter + 1
                                    ReDim Preserve iIndexOfPosAxis(iAxisCounter)
                                    iIndexOfPosAxis(iAxisCounter) = intDimCounter

                                End If

                                ' A TP axis runs after its X, Y and Z axes were added. It writes
                                ' half of its own tolerance to those entries as a symmetric band.
                                ' For example, a TP UTol of "0.200" gives X and Y a UTol of 0.100
                                ' and an LTol of -0.100.
                                If gPcdDim.AxisLetter = "TP" Then

                                    'Find the position dimension to set upper and lower tolerance
                                    'K2008 = 1 : Group, Parent for values to calculate TruePosition results 
                                    'K2008 = 2 : Values for true position calculation and Diameter result
                                    '           is defined at the end of command if K2008 = 2
                                    'K2030 x = Identify Value with Group No, "Diameter Result" can be defined more than one time
                                    '           but first has to be the last defined "Diameter Result" with correct value

                                    Dim GmID As String = gPcdDimId & ".X"
                                    Dim cPcdCharData As classCharacteristicData
                                    ' Entries are found by PcdId built from the shared dimension
                                    ' ID. If an axis was not added (e.g. output off), nothing is
                                    ' changed for it.
                                    cPcdCharData = returnCharList.SearchId(GmID)

                                    If Not cPcdCharData Is Nothing Then
                                        ' UTol is a formatted string here and is converted to a
                                        ' number implicitly under Option Strict Off before it is
                                        ' halved.
                                        cPcdCharData.UTol = fctFormatDoubleAsString(dimDataClass.UTol / 2, gPcdDisplayPrecision)
                                        cPcdCharData.LTol = fctFormatDoubleAsString(-1 * dimDataClass.UTol / 2, gPcdDisplayPrecision)
                                        ' Axes that get their tolerance from TP use predefined
                                        ' K2005 item 1 instead of item 2.
                                        Dim definedFieldContent As classDefinedFieldContent = listOfDefinedFieldContents.Item(1)
                                        cPcdCharData.K2005 = definedFieldContent.Value & " | " & definedFieldContent.Description

                                    End If

                                    GmID = gPcdDimId & ".Y"
                                    cPcdCharData = returnCharList.SearchId(GmID)

                                    If Not cPcdCharData Is Nothing Then
                                        cPcdCharData.UTol = fctFormatDoubleAsString(dimDataClass.UTol / 2, gPcdDisplayPrecision)
                                        cPcdCharData.LTol = fctFormatDoubleAsString(-1 * dimDataClass.UTol / 2, gPcdDisplayPrecision)
                                        Dim definedFieldContent As classDefinedFieldContent = listOfDefinedFieldContents.Item(1)
                                        cPcdCharData.K2005 = definedFieldContent.Value & " | " & definedFieldContent.Description

                                    End If

                                    GmID = gPcdDimId & ".Z"
                                    cPcdCharData = returnCharList.SearchId(GmID)

                                    ' The Z entry is changed only when it is found and its
                                    ' CmdCounter is not 0. X and Y only need to be found.
                                    If Not cPcdCharData Is Nothing AndAlso Not cPcdCharData.CmdCounter = 0 Then

                                        cPcdCharData.UTol = fctFormatDoubleAsString(dimDataClass.UTol / 2, gPcdDisplayPrecision)
                                        cPcdCharData.LTol = fctFormatDoubleAsString(-1 * dimDataClass.UTol / 2, gPcdDisplayPrecision)
                                        Dim definedFieldContent As classDefinedFieldContent = listOfDefinedFieldContents.Item(1)
                                        cPcdCharData.K2005 = definedFieldContent.Value & " | " & definedFieldContent.Description


                                    End If

                                End If

                                ' For a machine-datum command, the entry is marked with K2008 = 2
                                ' and the current group number. Each recorded position-axis entry
                                ' gets that group number in K2031.
                                If gPcdCmd.Type = ENUM_COMMANDS.K_MACHINE_DATUM Then

                                    dimDataClass.K2008 = 2
                                    dimDataClass.K2030 = iGroupNo_K2030
                                    For x As Integer = 1 To UBound(iIndexOfPosAxis)
                                        ' The stored indexes are used directly as list positions,
                                        ' so they address the intended entries only while
                                        ' CmdCounter equals list position.
                                        returnCharList(iIndexOfPosAxis(x)).K2031 = iGroupNo_K2030
                                    Next

                                End If

                            End If

                            'Save Uid of last command
                            dimDataClass.LastUID = returnCharList(returnCharList.Count - 1).UID
                            ' LastUID is copied from the element before this one is added: the
                            ' placeholder for the first entry, otherwise the previous entry.
                            returnCharList.Add(dimDataClass)

                        End If

                    ElseIf gPcdDim.OutputMode = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_BOTH Or gPcdDim.OutputMode = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_STAT Then
                        'NomGNG

                        'For enumerated data, get the number of states
                        Dim GMDataCount As Integer = gPcdCmd.GetDataTypeCount(ENUM_FIELD_TYPES.FTAxis)

                        'Loop through all values
                        Dim intDataTypeCount As Integer
                        ' Any other dimension command with BOTH or STAT output gets one entry per
                        ' axis field. This includes go/no-go and axes with no open header. A count
                        ' of 0 adds nothing.
                        For intDataTypeCount = 1 To GMDataCount

                            intDimCounter = intDimCounter + 1

                            Dim dimDataClass As classCharacteristicData
                            dimDataClass = New classCharacteristicData

                            'Get basic dimension data
                            dimDataClass.CmdCounter = intDimCounter

                            ' Every entry created from one command shares the same UID, and they
                            ' differ only in PcdId and values.
                            gPcdCmd.GetUniqueID(GPcdID_High, GPcdID_Low)

                            With dimDataClass
                                ' Each entry's PcdId is the command ID plus the text of that axis
                                ' field, e.g. "GNG1.X" for axis field "X".
                                .UID = GPcdID_High & GPcdID_Low
                                .CmdType = gPcdCmd.Type
                                .PcdFeatureID = gPcdDim.ID

                                'Default setting for GmIDs ...
                                .PcdId = gPcdDim.ID & "." & gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTAxis, intDataTypeCount)

                                Dim definedFieldContent As classDefinedFieldContent = listOfDefinedFieldContents.Item(2)
                                .K2005 = definedFieldContent.Value & " | " & definedFieldContent.Description

                                If blnLastCmdWasComment Then

                                    Dim sComment As String = ParseCommentStringForK2002(LastCommentString, .PcdId)
                                    If sComment.Trim <> String.Empty Then .K2002 = sComment
                                End If

                                ''Get default units
                                If gMyKeyList.Search("K2142").PredefinedValue = False Then
                                    Select Case gPcdDim.Units
                                        Case UNITTYPE.K_INCH
                                            .K2142 = gRM.GetString("sInches")
                                        Case UNITTYPE.K_MM
                                            .K2142 = gRM.GetString("sMM")
                                        Case Else
                                            .K2142 = ""
                                    End Select
                                End If

                                ' Manual, automatic and reference entries are read as strings.
                                ' Values written in degree-minute-second form (containing °, ' and
                                ' ") are converted to decimal degrees before formatting.
                                If gPcdCmd.Type = ENUM_COMMANDS.K_MANUAL_ENT Or gPcdCmd.Type = ENUM_COMMANDS.K_AUTO_ENT Or _
                                   gPcdCmd.Type = ENUM_COMMANDS.K_REFMAN Then

                                    Dim sNom As String = gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTNominal, intDataTypeCount)
                                    Dim sUpper As String = gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTPlus, intDataTypeCount)
                                    Dim sLower As String = gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTMinus, intDataTypeCount)
                                    'Convert NominalDegreeMinSecs data to Decimal Degree type 
                                    If sNom.Contains("°") And sNom.Contains("'") And sNom.Contains("""") Then

                                        ' With the registry option set to 1, the minus field is
                                        ' stored as read. Otherwise it is negated, as for
                                        ' header-based axes.
                                        If intRegMinusolShowNeg = 1 Then
                                            .LTol = fctFormatDoubleAsString(ConvertDegMinSecToDeg(sLower), gPcdDisplayPrecision)
                                        Else
                                            .LTol = fctFormatDoubleAsString(-1 * ConvertDegMinSecToDeg(sLower), gPcdDisplayPrecision)
                                        End If

                                        .UTol = fctFormatDoubleAsString(ConvertDegMinSecToDeg(sUpper), gPcdDisplayPrecision)
                                        .Nominal = fctFormatDoubleAsString(ConvertDegMinSecToDeg(sNom), gPcdDisplayPrecision)
                                    Else

                                        'Get tolerance values
                                        If intRegMinusolShowNeg = 1 Then
                                            .LTol = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTMinus, intDataTypeCount)), gPcdDisplayPrecision)
                                        Else
                                            .LTol = fctFormatDoubleAsString(-1 * fctStringToDouble(fctStringToDouble(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTMinus, intDataTypeCount))), gPcdDisplayPrecision)
                                        End If

                                        ' Plus and nominal are parsed from field text and
                                        ' formatted at the current precision, with no sign change.
                                        .UTol = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTPlus, intDataTypeCount)), gPcdDisplayPrecision)
                                        .Nominal = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTNominal, intDataTypeCount)), gPcdDisplayPrecision)

                                    End If
                                Else

                                    'Get tolerance values
                                    If intRegMinusolShowNeg = 1 Then
                                        ' Other command types use the same sign rule on plain
                                        ' numeric field text, with no degree conversion.
                                        .LTol = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTMinus, intDataTypeCount)), gPcdDisplayPrecision)
                                    Else
                                        .LTol = fctFormatDoubleAsString(-1 * fctStringToDouble(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTMinus, intDataTypeCount)), gPcdDisplayPrecision)
                                    End If

                                    .UTol = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTPlus, intDataTypeCount)), gPcdDisplayPrecision)
                                    .Nominal = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTNominal, intDataTypeCount)), gPcdDisplayPrecision)
                                End If


                                ' The field-based mapping matches the header-based one. In
                                ' addition, axis "M" takes its type from the command type through
                                ' ConvertToGMCharacteristicType.
                                Select Case gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTAxis, intDataTypeCount)

                                    Case "X"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.LX

                                    Case "Y"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.LY

                                    Case "Z"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.LZ

                                    Case "D"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.CD

                                    Case "DF"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.CD

                                    Case "R"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.DI

                                    Case "PR"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.DI

                                    Case "A"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.AN

                                    Case "PA"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.AN

                                    Case "RN"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.RD

                                    Case "FL"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.FL

                                    Case "ST"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.ST

                                    Case "TP"
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum.TP

                                    Case "M"
                                        dimDataClass.CharacteristicType = ConvertToGMCharacteristicType(gPcdCmd.Type)

                                    Case Else
                                        'For all else, set it to an Unknown Characteristic
                                        dimDataClass.CharacteristicType = CharacteristicTypeEnum._M

                                End Select

                                'Display and precision field ..........................
                                .Feat1 = gPcdDim.Feat1
                                ' Features here come straight from the dimension command, not from
                                ' shared header fields.
                                .Feat2 = gPcdDim.Feat2
                                .Feat3 = gPcdDim.Feat3

                                .K2022 = gPcdDisplayPrecision
                                .K2404 = fctFormatDoubleAsString(0.1 ^ gPcdDisplayPrecision, gPcdDisplayPrecision)

                            End With

                            'Save Uid of last command
                            dimDataClass.LastUID = returnCharList(returnCharList.Count - 1).UID
                            ' Inside the loop, the previous entry can be one created for an
                            ' earlier field of this same command, so LastUID can equal this
                            ' entry's own UID.
                            returnCharList.Add(dimDataClass)

                        Next intDataTypeCount

                    End If

                ElseIf gPcdCmd.Type = ENUM_COMMANDS.K_FCF Then

                    'Feature Control Frame Command
                    'Parse only in case of needed values 

                    ReadFCFCommand(gPcdCmd, returnCharList)

                    'Read Internal Commands of Touch System
                ElseIf gPcdCmd.Type = ENUM_COMMANDS.LR_INTERNAL_CMD Then

                    ' Internal commands get the same defined-content list, so their handling can
                    ' fill K2005 from it.
                    ReadTKInternalCommands(gPcdCmd, returnCharList, listOfDefinedFieldContents)

                ElseIf gPcdCmd.IsComment Then

                    ' Only part comments set the comment flag and replace the collected text.
                    ' Other comment types leave both unchanged.
                    intCommentLineCounter = 0

                    Dim cmtCmd As PCDLRN.Comment
                    cmtCmd = gPcdCmd.CommentCommand

                    If cmtCmd.CommentType = ENUM_PCD_COMMENT_TYPES.PCD_COMMENTTYPE_PART Then

                        blnLastCmdWasComment = True

                        ' The running comment number is not reset at the start of this method, so
                        ' it keeps counting across reads.
                        intCommentCounter = intCommentCounter + 1
                        intCommentNr(1) = intCommentCounter

                        Do While True
                            intCommentLineCounter = intCommentLineCounter + 1


                            sCommentString = cmtCmd.GetLine(intCommentLineCounter)
                            If intCommentLineCounter > 20 Then
                                Exit Do
                            End If

                            If sCommentString = "" Then
                                Exit Do
                            Else
                                ' The first line replaces any earlier text, and later lines are
                                ' appended after a comma. For example, lines "A", "B", "" give the
                                ' cleaned text "A,B".
                                LastCommentString = If(intCommentLineCounter = 1, "", LastCommentString & ",") & fctCleanString(sCommentString)
                            End If
                        Loop

                        intCommentLineCounter = 0

                    End If

                ElseIf gPcdCmd.Type = ENUM_COMMANDS.K_TRACE_FIELD Then
                    'Get Global values: K2310, K2001, K2311, K2000, K2010, K2021, K2012, K2013

                    Dim traCmd As PCDLRN.TraceField
                    ' Trace names that match no case below are ignored even when their key comes
                    ' from the trace source.
                    traCmd = gPcdCmd.TraceFieldCommand()

                    ' Trace fields are only taken when their key is configured to come from the
                    ' trace source. Any other key is ignored here, even if its name is listed
                    ' below.
                    If gMyKeyList.Search(CStr(traCmd.Name)).WhereFrom = PcdWeldetro_ObjectLibrary.classKeyField.EnumWhereFromValues.TRACE.ToString Then

                        Select Case traCmd.Name

                            'Get Global values: K2310, K2001, K2311, K2000, K2010, K2021, K2012, K2013
                            Case "K1003", "K1004", "K1007", "K1042", "K1209", "K1231", "K1232", "K1343"
                                ' Each group of key names passes its own fixed third argument to
                                ' SetTraceValueInPartDataGrid; names in one group share it.
                                SetTraceValueInPartDataGrid(traCmd.Name, traCmd.Value, 20)

                            Case "K1081", "K1201"
                                SetTraceValueInPartDataGrid(traCmd.Name, traCmd.Value, 24)

                            Case "K1001", "K1041"
                                SetTraceValueInPartDataGrid(traCmd.Name, traCmd.Value, 30)

                            Case "K1005", "K1053", "K1082", "K1085", "K1086", "K1087", "K1100", "K1101", "K1103", "K1202", "K1206", "K1303", "K1344"
                                SetTraceValueInPartDataGrid(traCmd.Name, traCmd.Value, 40)

                            Case "K1002", "K1022", "K1203"
                                SetTraceValueInPartDataGrid(traCmd.Name, traCmd.Value, 80)

                            Case "K1802", "K1900" 'K2023
                                SetTraceValueInPartDataGrid(traCmd.Name, traCmd.Value, 255)

                        End Select

                    End If

                ElseIf gPcdCmd.Type = ENUM_COMMANDS.K_START_GMS Then
                    'Start Grouping of dimension

                    isDimOutputGroupActive = True

                    ' A group start replaces the dimension context. The group command's ID becomes
                    ' the shared dimension ID, and the features are cleared for its member
                    ' entries.
                    gPcdDimId = gPcdCmd.ID
                    gPcdFeat1 = ""
                    gPcdFeat2 = ""
                    gPcdFeat3 = ""

                    ' The output option is taken from the group's trace field text. Any text other
                    ' than BOTH, STATS, REPORT or NONE is treated as BOTH.
                    Dim sTmp As String = gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTTrace, 0).ToString

                    Select Case sTmp

                        Case "BOTH"
                            gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_BOTH
                        Case "STATS"
                            gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_STAT
                        Case "REPORT"
                            gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_PRT
                        Case "NONE"
                            gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_NONE
                        Case Else
                            gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_BOTH

                    End Select

                ElseIf gPcdCmd.Type = ENUM_COMMANDS.K_END_GMS Then
                    'End Grouping of dimension
                    isDimOutputGroupActive = False
                    ' Clears the group context and resets the output option to BOTH, so later
                    ' header-less values do not inherit the group's settings.
                    gPcdDimId = ""
                    gPcdFeat1 = ""
                    gPcdFeat2 = ""
                    gPcdFeat3 = ""
                    gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_BOTH

                ElseIf isDimOutputGroupActive Then

                    ' Inside an active group, every command not handled above creates one entry
                    ' when output is BOTH or STATS. These commands are not checked to be
                    ' group-value types.
                    If gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_BOTH Or gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_STAT Then

                        intDimCounter = intDimCounter + 1

                        Dim dimDataClass As classCharacteristicData
                        dimDataClass = New classCharacteristicData

                        'Get basic dimension data

                        With dimDataClass
                            .CmdCounter = intDimCounter
                            gPcdCmd.GetUniqueID(GPcdID_High, GPcdID_Low)

                            .UID = GPcdID_High & GPcdID_Low
                            .CmdType = gPcdCmd.Type

                            .PcdFeatureID = gPcdDimId.ToUpper

                            'Default setting for tolerances ...
                            Select Case gPcdCmd.Type

                                ' PcdId gets the suffix for the command type: .X, .Y, .Z or .M.
                                ' Other command types leave PcdId unset.
                                Case ENUM_COMMANDS.K_DEFINE_GM_X
                                    .PcdId = gPcdDimId & ".X"
                                Case ENUM_COMMANDS.K_DEFINE_GM_Y
                                    .PcdId = gPcdDimId & ".Y"
                                Case ENUM_COMMANDS.K_DEFINE_GM_Z
                                    .PcdId = gPcdDimId & ".Z"
                                Case ENUM_COMMANDS.K_DEFINE_GM_VALUE
                                    .PcdId = gPcdDimId & ".M"

                            End Select

                            'Convert Temperature compensation if necessary
                            If isTemperatureUnitCelsius Then
                                ' Group values are read from field index 0. With the temperature
                                ' unit in Celsius, they are used as read, with the minus value
                                ' negated.
                                .LTol = fctFormatDoubleAsString((-1 * gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTMinus, 0)), gPcdDisplayPrecision)
                                .UTol = fctFormatDoubleAsString(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTPlus, 0), gPcdDisplayPrecision)
                                .Nominal = fctFormatDoubleAsString(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTNominal, 0), gPcdDisplayPrecision)
                            Else
                                ' When the unit is not Celsius, tolerance and nominal values go
                                ' through two different conversion functions before formatting.
                                .LTol = fctFormatDoubleAsString(-1 * ConvertUnitTemperatureFromCelsiusToFahrenheit(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTMinus, 0)), gPcdDisplayPrecision)
                                .UTol = fctFormatDoubleAsString(ConvertUnitTemperatureFromCelsiusToFahrenheit(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTPlus, 0)), gPcdDisplayPrecision)
                                .Nominal = fctFormatDoubleAsString(ConvertTemperatureFromCelsiusToFahrenheit(gPcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FTNominal, 0)), gPcdDisplayPrecision)
                            End If

                            .K2022 = gPcdDisplayPrecision
                            .K2404 = fctFormatDoubleAsString(0.1 ^ gPcdDisplayPrecision, gPcdDisplayPrecision)

                            'get the entry from listOfDefinedFieldContents with Id "PDCK_DIMENSION" - index = 2 (pos of PDCK_DIMENSION in file)
                            Dim definedFieldContent As classDefinedFieldContent = listOfDefinedFieldContents.Item(2)
                            .K2005 = definedFieldContent.Value & " | " & definedFieldContent.Description

                            If blnLastCmdWasComment Then

                                Dim sComment As String = ParseCommentStringForK2002(LastCommentString, .PcdId)
                                If sComment.Trim <> String.Empty Then
                                    .K2002 = sComment
                                End If
                            End If

                            ''Get default units
                            If gMyKeyList.Search("K2142").PredefinedValue = False Then
                                ' The unit key gets the temperature unit name, not a length unit,
                                ' unless K2142 is predefined.
                                If isTemperatureUnitCelsius Then
                                    .K2142 = "Celsius"
                                Else
                                    .K2142 = "Fahrenheit"
                                End If
                            End If
                        End With

                        'Save Uid of last command
                        dimDataClass.LastUID = returnCharList(returnCharList.Count - 1).UID
                        returnCharList.Add(dimDataClass)

                    End If

                End If

            Next i

            'Reset 'In Progress' Panel 
            dgvPartData.Refresh()
            ' The progress and status display is reset only on the normal path. The Catch below
            ' does not hide the progress bar.
            MyProgressBar.Value = 0
            MyProgressBar.Visible = False
            StatusLabelMessage.Text = ""
            StatusStripMain.Refresh()
            ' The PCDLRN window is made visible even if it was hidden before the read started.
            gPcdApp.Visible = True

            ' The result is returned by assigning to the function name, and the window is unlocked
            ' after that assignment.
            CreateCharDataListByReadingPartProgram = returnCharList
            UnlockMainWindow()

        Catch ex As Exception
            'Error handling 
            If Not (gPcdCmd Is Nothing) Then
                ' The shared gPcdCmd is set at the top of each loop pass. When it is set, the
                ' message names the command being read when the failure happened.
                MessageBox.Show(gRM.GetString("sErrorMessage") & ": " & ex.Message & "  " & gRM.GetString("sCommandID") & ": " & gPcdCmd.ID & ".", gRM.GetString("sError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(ex.Message, gRM.GetString("sError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' In Progress dialog 
            gPcdApp.Visible = True
            ' On failure, no partial list is returned. Callers get Nothing, the same as when the
            ' command count cannot be read.
            CreateCharDataListByReadingPartProgram = Nothing
            UnlockMainWindow()
        End Try

    End Function

#End Region

 
End Class
