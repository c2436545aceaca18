' Walks the toolkit internal commands of one PCDLRN command in order and appends a characteristic
' record to collCharacteristicsData for each reportable dimension or dimension axis. A
' digit-setting command changes the display precision used for all later tolerances, nominals and
' resolutions. Header-type dimension commands store feature, ID, units and output mode in shared
' globals that the following axis commands read. True-position axes are remembered so that a later
' TP axis can split its tolerance onto them and a type 1209 command can tag them with the current
' group. Text comparison is case-insensitive, which the axis-letter Select Case blocks rely on,
' and Option Strict Off lets the Object field value be matched against strings.
Option Compare Text
Option Strict Off
Option Explicit On

Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Besides filling the collection, this advances the shared counters intDimCounter and
    ''' iGroupNo_K2030, the precision default and the gPcd globals, so repeated calls continue
    ''' numbering instead of restarting. The LastUID of each new record is taken from the collection
    ''' entry at index Count - 1 just before that record is added. MyItemList is read at items 1 and
    ''' 2, whose Value and Description build K2005.
    ''' </summary>
    Private Sub ReadTKInternalCommands(ByVal PcdCmd As PCDLRN.Command, ByVal collCharacteristicsData As CollectionCharacteristicsData, _
                                       ByVal MyItemList As CollectionDefinedFieldContents)

        ' Filled by GetUniqueID together with intPcdFieldCount; the two are joined as text into
        ' UID, e.g. 12 and 3 give "123".
        Dim PcdCmdCounter As Integer

        Dim intPcdFieldCount As Integer
        ' Starts from the global default and is replaced whenever a digit-setting command is met,
        ' so it applies to every command after that one.
        Dim diplayPrecision As Integer

        Dim strTmp As String

        ' Set only between a type 1000 or 1200 dimension and the next 1001 or 1201 command; axis
        ' dimensions are turned into characteristics only while it is True.
        Dim FoundGenFeatureInCmd As Boolean
        Dim newCharacteristic As classCharacteristicData
        Dim newDimension As classCharacteristicData
        Dim TruePosAxisCounter As Integer
        ' Holds the intDimCounter values of recorded true-position axes from index 1 upward; index
        ' 0 carries no data.
        Dim DimArray() As Integer
        Dim i As Integer
        Dim iGrlOK As Boolean

        Dim NewItem As classDefinedFieldContent

        Dim tmpCharacteristicId As String
        Dim tmpCharacteristicData As classCharacteristicData
        Dim iCounter As Integer
        Dim counter As Integer

        Dim Nominal As Object

        ' This one-element array is nonsense, needed to prevent error message from 
        ' compiler ...
        Dim FirstElement(0) As Integer
        FirstElement(0) = 0    ' No values, no VB compiler error message

        ' Gives DimArray a bound of 0 so UBound works before the first type 1201 command resets
        ' it.
        DimArray = FirstElement

        With PcdCmd.ToolkitInternalCommands

            diplayPrecision = gPcdDisplayPrecisionDefault


            FoundGenFeatureInCmd = False


            ' Toolkit commands are taken by 1-based index, from 1 to Count.
            For i = 1 To .Count

                ' Get a specific command 
                gPcdCmd = .Item(i)

                If gPcdCmd.Type = PCDLRN.OBTYPE.CMCDSET Then

                    gPcdModalCmd = gPcdCmd.ModalCommand

                    ' Get the number of digits
                    diplayPrecision = CInt(CStr(gPcdModalCmd.Digits))
                    ' Writing the global too carries the digit setting into later calls of this
                    ' method, which start from gPcdDisplayPrecisionDefault.
                    gPcdDisplayPrecisionDefault = gPcdModalCmd.Digits

                ElseIf gPcdCmd.Type = 1201 Then

                    ' A type 1201 command starts a new block: the true-position axis list shrinks
                    ' back to its single unused slot and the header flag is cleared, so following
                    ' axes are ignored until the next 1000 or 1200 header.
                    TruePosAxisCounter = 0
                    ReDim DimArray(0)

                    FoundGenFeatureInCmd = False
                    iGrlOK = False

                ElseIf gPcdCmd.Type = 1001 Then
                    ' A type 1001 command ends the header context without touching the
                    ' true-position axis list.
                    FoundGenFeatureInCmd = False
                    iGrlOK = False


                ElseIf (gPcdCmd.IsDimension) And (gPcdCmd.Type <> 1299) Then
                    ' Type 1299 is excluded by the condition above; every other dimension sets
                    ' iGrlOK, which enables the K2002 lookup from LastCommentString further down.
                    gPcdDim = gPcdCmd.DimensionCommand
                    iGrlOK = True

                    ' Header dimensions (1000 and 1200) create no characteristic themselves; they
                    ' only capture the values that the following axis dimensions copy, so the
                    ' order of the commands in the list matters.
                    If (gPcdCmd.Type = 1000) Or (gPcdCmd.Type = 1200) Then
                        FoundGenFeatureInCmd = True

                        With gPcdDim
                            gPcdFeat1 = .Feat1
                            gPcdFeat2 = .Feat2
                            gPcdFeat3 = .Feat3
                            gPcdDimId = .ID
                            gPcdDimUnits = .Units
                            gPcdDimOutputOption = .OutputMode

                            ' Each 1200 header opens a new group: the counter rises by one, and
                            ' the next 1209 command uses that number for K2030 and K2031.
                            If gPcdCmd.Type = 1200 Then
                                ' Go to the next K2030 (group)
                                iGroupNo_K2030 = iGroupNo_K2030 + 1
                            End If

                        End With

                    ElseIf (gPcdDim.IsLocationAxis Or gPcdDim.IsTruePosAxis) And (FoundGenFeatureInCmd) Then
                        ' Tests the output mode captured from the header, not the axis's own; only
                        ' BOTH or STATS axes become characteristics.
                        If (gPcdDimOutputOption = PCDLRN.ENUM_DIM_OUTPUTTYPE.PCD_BOTH Or gPcdDimOutputOption = PCDLRN.ENUM_DIM_OUTPUTTYPE.PCD_STATS) Then

                            ' No extra characteristics created for RPOS, APOS and LPOS
                            If ((gPcdDim.AxisLetter = "D1" Or gPcdDim.AxisLetter = "D2") Or gPcdDim.AxisLetter = "D3") Then
                                ' Continue For moves straight to the next toolkit command, so
                                ' these axes consume no intDimCounter value and add nothing to the
                                ' collection.
                                Continue For
                            End If

                            ' The shared counter gives each record its CmdCounter; the
                            ' true-position list stores these values to find the records again.
                            intDimCounter = intDimCounter + 1
                            ' Create dimension
                            newCharacteristic = New classCharacteristicData
                            With newCharacteristic

                                ' Get command numbers for unique ID generation
                                .CmdCounter = intDimCounter
                                ' Get command numbers for unique ID generation
                                gPcdCmd.GetUniqueID(PcdCmdCounter, intPcdFieldCount)
                                ' GetUniqueID fills both ByRef integers, and their text
                                ' concatenation becomes the UID.
                                .UID = PcdCmdCounter & intPcdFieldCount

                                .CmdType = CInt(gPcdCmd.Type)

                                ' PcdFeatureID is the header ID in upper case, while PcdId keeps
                                ' the original case plus the axis letter, e.g. header LOC1 and
                                ' axis X give "LOC1.X". The TP redistribution below builds the
                                ' same ID form to find the X, Y and Z records.
                                .PcdFeatureID = gPcdDimId.ToUpper

                                .PcdId = gPcdDimId & "." & gPcdDim.AxisLetter
                                .Feat1 = gPcdFeat1
                                .Feat2 = gPcdFeat2
                                .Feat3 = gPcdFeat3

                                ' Get lower and upper tolerance
                                .LTol = fctFormatDoubleAsString(-1 * gPcdDim.Minus, diplayPrecision)
                                ' LTol is the negated Minus value, e.g. Minus 0.05 gives a lower
                                ' tolerance of -0.05 formatted with the current precision, while
                                ' Plus is taken as it is.
                                .UTol = fctFormatDoubleAsString(gPcdDim.Plus, diplayPrecision)
                                ' Get nominal
                                .Nominal = fctFormatDoubleAsString(gPcdDim.NOMINAL, diplayPrecision)

                                'defaults for Precision of Nominal and Resolution
                                .K2022 = CStr(diplayPrecision)
                                ' Resolution is one unit of the last shown digit: with 3 digits,
                                ' 0.1 ^ 3 gives 0.001.
                                .K2404 = fctFormatDoubleAsString(0.1 ^ diplayPrecision, diplayPrecision)

                                NewItem = MyItemList.Item(2)
                                ' Item 2 of MyItemList is the default K2005 content; a later TP
                                ' axis replaces it with item 1 on the X, Y and Z records it finds.
                                .K2005 = NewItem.Value & " | " & NewItem.Description

                                If iGrlOK Then
                                    ' K2002 is set only when parsing the last comment for this
                                    ' PcdId returns non-blank text; otherwise the record keeps its
                                    ' existing value.
                                    strTmp = ParseCommentStringForK2002(LastCommentString, .PcdId)
                                    If (strTmp.Trim <> String.Empty) Then .K2002 = strTmp
                                End If

                                ' use Dmr 4.0 CMD letters instead of agreed CharacteristicTypeEnum from print12...
                                Select Case gPcdDim.AxisLetter
                                    ' dimension is X -> location
                                    Case "X"
                                        ' Under Option Compare Text these letter comparisons
                                        ' ignore case. D and DF map to CD, R and PR to DI, and A
                                        ' and PA to AN. Any letter not listed becomes _M.
                                        .CharacteristicType = CharacteristicTypeEnum.LX
                                        ' dimension is Y -> location
                                    Case "Y"
                                        .CharacteristicType = CharacteristicTypeEnum.LY
                                        ' dimension is Z -> location
                                    Case "Z"
                                        .CharacteristicType = CharacteristicTypeEnum.LZ
                                        ' dimension is DF -> Distance self
                                    Case "D"
                                        .CharacteristicType = CharacteristicTypeEnum.CD
                                    Case "DF"
                                        .CharacteristicType = CharacteristicTypeEnum.CD
                                        ' diameter
                                    Case "R"
                                        .CharacteristicType = CharacteristicTypeEnum.DI
                                    Case "PR"
                                        .CharacteristicType = CharacteristicTypeEnum.DI
                                    Case "A"
                                        .CharacteristicType = CharacteristicTypeEnum.AN
                                    Case "PA"
                                        .CharacteristicType = CharacteristicTypeEnum.AN
                                    Case "RN"
                                        .CharacteristicType = CharacteristicTypeEnum.RD
                                    Case "FL"
                                        .CharacteristicType = CharacteristicTypeEnum.FL
                                    Case "ST"
                                        .CharacteristicType = CharacteristicTypeEnum.ST
                                        ' To avoid errors already at reading out PCD-CMD file: A TP PCD-CMD is now read out -> Bug #35256 
                                    Case "TP"
                                        .CharacteristicType = CharacteristicTypeEnum.TP
                                    Case Else
                                        ' Unknown axis letters still produce a record, typed _M,
                                        ' rather than being skipped.
                                        .CharacteristicType = CharacteristicTypeEnum._M

                                End Select
                                ' overwrites predefined values for nominal precision and resolution (PCD no longer uses digits)
                                .K2022 = CStr(diplayPrecision)
                                ' Repeats the precision and resolution assignment made before the
                                ' Select Case, with the same values.
                                .K2404 = fctFormatDoubleAsString(0.1 ^ diplayPrecision, diplayPrecision)

                                ' Do not overwrite predefined unit, the user wants to be fast
                                ' so the the change the unit from mm to inch might be a killer-criteria
                                If Not gMyKeyList.Search("K2142").PredefinedValue Then
                                    ' Axis records take their units from the header captured
                                    ' earlier, not from the axis dimension itself.
                                    Select Case gPcdDimUnits
                                        Case PCDLRN.UNITTYPE.INCH
                                            .K2142 = gRM.GetString("sInches")
                                        Case PCDLRN.UNITTYPE.MM
                                            .K2142 = gRM.GetString("sMM")
                                        Case Else
                                            .K2142 = ""
                                    End Select
                                End If

                            End With

                            ' Only X, Y, Z, PR and PA true-position axes are recorded. The list
                            ' grows by one slot for each, keeping index 0 unused, e.g. X then Y
                            ' give DimArray(1) and DimArray(2) holding their CmdCounter values.
                            If gPcdDim.IsTruePosAxis Then
                                If (gPcdDim.AxisLetter = "X" Or gPcdDim.AxisLetter = "Y") Or gPcdDim.AxisLetter = "Z" _
                                    Or gPcdDim.AxisLetter = "PR" Or gPcdDim.AxisLetter = "PA" Then

                                    TruePosAxisCounter = TruePosAxisCounter + 1
                                    ReDim Preserve DimArray(TruePosAxisCounter)
                                    DimArray(TruePosAxisCounter) = intDimCounter
                                End If

                                ' A TP axis halves its own upper tolerance onto the earlier X, Y
                                ' and Z records of the same header ID, setting each to plus and
                                ' minus half, e.g. TP UTol 0.2 gives UTol 0.1 and LTol -0.1.
                                ' Records that SearchId does not find are left out, and the TP
                                ' record keeps its full tolerance.
                                If gPcdDim.AxisLetter = "TP" Then

                                    ' Redistribute the tolerance to the X, Y and Z axis

                                    ' Do this for the X-axis
                                    tmpCharacteristicId = gPcdDimId & "." & "X"
                                    ' CDbl parses the already formatted UTol text back into a
                                    ' number, so the halving works on the rounded value.
                                    tmpCharacteristicData = collCharacteristicsData.SearchId(tmpCharacteristicId)
                                    If Not tmpCharacteristicData Is Nothing Then
                                        tmpCharacteristicData.UTol = fctFormatDoubleAsString(CDbl(newCharacteristic.UTol) / 2, diplayPrecision)
                                        tmpCharacteristicData.LTol = fctFormatDoubleAsString(-1 * CDbl(newCharacteristic.UTol) / 2, diplayPrecision)

                                        NewItem = MyItemList.Item(1)

                                        tmpCharacteristicData.K2005 = NewItem.Value & " | " & NewItem.Description

                                    End If

                                    ' Do this for the Y-axis
                                    tmpCharacteristicId = gPcdDimId & "." & "Y"
                                    tmpCharacteristicData = collCharacteristicsData.SearchId(tmpCharacteristicId)
                                    If Not tmpCharacteristicData Is Nothing Then
                                        tmpCharacteristicData.UTol = fctFormatDoubleAsString(CDbl(newCharacteristic.UTol) / 2, diplayPrecision)
                                        tmpCharacteristicData.LTol = fctFormatDoubleAsString(-1 * CDbl(newCharacteristic.UTol) / 2, diplayPrecision)

                                        NewItem = MyItemList.Item(1)

                                        tmpCharacteristicData.K2005 = NewItem.Value & " | " & NewItem.Description

                                    End If

                                    ' Do this for the Z-axis
                                    tmpCharacteristicId = gPcdDimId & "." & "Z"
                                    tmpCharacteristicData = collCharacteristicsData.SearchId(tmpCharacteristicId)
                                    If Not tmpCharacteristicData Is Nothing Then
                                        ' The Z record is changed only when its CmdCounter is
                                        ' non-zero, a check that the X and Y records do not get.
                                        If tmpCharacteristicData.CmdCounter <> 0 Then
                                            tmpCharacteristicData.UTol = fctFormatDoubleAsString(CDbl(newCharacteristic.UTol) / 2, diplayPrecision)
                                            tmpCharacteristicData.LTol = fctFormatDoubleAsString(-1 * CDbl(newCharacteristic.UTol) / 2, diplayPrecision)

                                            NewItem = MyItemList.Item(1)

                                            tmpCharacteristicData.K2005 = NewItem.Value & " | " & NewItem.Description
                                        End If
                                    End If

                                End If

                                ' A type 1209 axis gets K2008 "2" and the current group number in
                                ' K2030, and every true-position axis recorded since the last 1201
                                ' gets the same number in K2031.
                                If gPcdCmd.Type = 1209 Then
                                    newCharacteristic.K2008 = CStr(2)
                                    newCharacteristic.K2030 = CStr(iGroupNo_K2030)
                                    ' The loop runs zero times when no axes are recorded, because
                                    ' UBound is then 0; the stored CmdCounter values are used
                                    ' directly as collection indexes.
                                    For iCounter = 1 To UBound(DimArray)
                                        collCharacteristicsData(DimArray(iCounter)).K2031 = CStr(iGroupNo_K2030)
                                    Next
                                End If

                            End If
                            ' Fill the UIDLAst field of the collection, once all valid data are there
                            newCharacteristic.LastUID = collCharacteristicsData(collCharacteristicsData.Count - 1).UID
                            ' Add the new data element to the collection.
                            collCharacteristicsData.Add(newCharacteristic)
                        End If

                    ElseIf (gPcdDim.OutputMode = PCDLRN.ENUM_DIM_OUTPUTTYPE.PCD_BOTH) Or (gPcdDim.OutputMode = PCDLRN.ENUM_DIM_OUTPUTTYPE.PCD_STATS) Then
                        ' Any other BOTH or STATS dimension, such as an axis met outside a header
                        ' context, gets one record per FEAT1 field, each with its own nominal and
                        ' tolerances read from the field at the same index.
                        counter = gPcdCmd.GetDataTypeCount(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_FEAT1)
                        For iCounter = 1 To counter

                            intDimCounter = intDimCounter + 1
                            ' Create dimension
                            newDimension = New classCharacteristicData
                            ' Get command numbers for unique ID generation
                            newDimension.CmdCounter = intDimCounter
                            ' Get command numbers for unique ID generation
                            gPcdCmd.GetUniqueID(PcdCmdCounter, intPcdFieldCount)
                            With newDimension
                                ' UID is built as for axis records, from the text of the two
                                ' values that GetUniqueID returns for this command.
                                .UID = PcdCmdCounter & intPcdFieldCount

                                .CmdType = CInt(gPcdCmd.Type)

                                .PcdFeatureID = gPcdDim.ID

                                ' The FEAT1 field text serves as the suffix of PcdId and, below,
                                ' as the letter that picks CharacteristicType.
                                .PcdId = gPcdDim.ID & "." & gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_FEAT1, iCounter)

                                NewItem = MyItemList.Item(2)
                                .K2005 = NewItem.Value & " | " & NewItem.Description


                                If iGrlOK Then
                                    strTmp = ParseCommentStringForK2002(LastCommentString, .PcdId)
                                    If (strTmp.Trim <> String.Empty) Then .K2002 = strTmp
                                End If

                                ' Do not overwrite predefined unit, the user wants to be fast
                                ' so the the change the unit from mm to inch might be a killer-criteria
                                If Not gMyKeyList.Search("K2142").PredefinedValue Then
                                    Select Case gPcdDim.Units
                                        Case PCDLRN.UNITTYPE.INCH
                                            .K2142 = gRM.GetString("sInches")
                                        Case PCDLRN.UNITTYPE.MM
                                            .K2142 = gRM.GetString("sMM")
                                        Case Else
                                            .K2142 = ""
                                    End Select
                                End If

                                ' For types 1109, 1108 and 1007 the raw field text may be in
                                ' degrees, minutes and seconds. Only when the nominal holds all
                                ' three of °, ' and " are the nominal and both tolerances
                                ' converted to decimal degrees before formatting.
                                If gPcdCmd.Type = 1109 Or gPcdCmd.Type = 1108 Or gPcdCmd.Type = 1007 Then
                                    Dim RawNominal As String = gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_NOMINAL, iCounter)
                                    Dim RawUTol As String = gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_UTOL, iCounter)
                                    Dim RawLTol As String = gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_LTOL, iCounter)

                                    If (RawNominal.Contains("°") And RawNominal.Contains("'") And RawNominal.Contains("""")) Then
                                        ' When minTolShowNeg is 1, the lower tolerance keeps the
                                        ' sign it is read with; any other value negates it, e.g.
                                        ' 0.02 becomes -0.02.
                                        If (minTolShowNeg = 1) Then
                                            .LTol = fctFormatDoubleAsString(ConvertDegMinSecToDeg(RawLTol), diplayPrecision)
                                        Else
                                            .LTol = fctFormatDoubleAsString(-1 * ConvertDegMinSecToDeg(RawLTol), diplayPrecision)
                                        End If
                                        .UTol = fctFormatDoubleAsString(ConvertDegMinSecToDeg(RawUTol), diplayPrecision)
                                        .Nominal = fctFormatDoubleAsString(ConvertDegMinSecToDeg(RawNominal), diplayPrecision)
                                    Else
                                        If (minTolShowNeg = 1) Then
                                            .LTol = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_LTOL, iCounter)), diplayPrecision)
                                        Else
                                            .LTol = fctFormatDoubleAsString(-1 * fctStringToDouble(fctStringToDouble((gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_LTOL, iCounter)))), diplayPrecision)
                                        End If
                                        .UTol = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_UTOL, iCounter)), diplayPrecision)
                                        .Nominal = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_NOMINAL, iCounter)), diplayPrecision)
                                    End If
                                Else
                                    ' Other types read the nominal and tolerances as numbers, with
                                    ' the same sign rule for the lower tolerance.
                                    If (minTolShowNeg = 1) Then
                                        .LTol = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_LTOL, iCounter)), diplayPrecision)
                                    Else
                                        .LTol = fctFormatDoubleAsString(-1 * fctStringToDouble(gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_LTOL, iCounter)), diplayPrecision)
                                    End If
                                    .UTol = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_UTOL, iCounter)), diplayPrecision)
                                    .Nominal = fctFormatDoubleAsString(fctStringToDouble(gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_NOMINAL, iCounter)), diplayPrecision)
                                End If

                                ' Despite its name, Nominal holds the FEAT1 field text here; the
                                ' Object is compared against the letters through late binding.
                                Nominal = gPcdCmd.GetFieldValue(PCDLRN.ENUM_FIELD_TYPES.PCD_FIELD_FEAT1, iCounter)
                                ' use Dmr 4.0 CMD letters instead of agreed CharacteristicTypeEnum from print12...
                                Select Case Nominal
                                    ' dimension is X -> location
                                    Case "X"
                                        .CharacteristicType = CharacteristicTypeEnum.LX
                                    ' dimension is Y -> location
                                    Case "Y"
                                        .CharacteristicType = CharacteristicTypeEnum.LY
                                    ' dimension is Z -> location
                                    Case "Z"
                                        .CharacteristicType = CharacteristicTypeEnum.LZ
                                    ' dimension is DF -> Distance self
                                    Case "D"
                                        .CharacteristicType = CharacteristicTypeEnum.CD
                                    Case "DF"
                                        .CharacteristicType = CharacteristicTypeEnum.CD
                                    ' diameter
                                    Case "R"
                                        .CharacteristicType = CharacteristicTypeEnum.DI
                                    Case "PR"
                                        .CharacteristicType = CharacteristicTypeEnum.DI
                                    Case "A"
                                        .CharacteristicType = CharacteristicTypeEnum.AN
                                    Case "PA"
                                        .CharacteristicType = CharacteristicTypeEnum.AN
                                    Case "RN"
                                        .CharacteristicType = CharacteristicTypeEnum.RD
                                    Case "FL"
                                        .CharacteristicType = CharacteristicTypeEnum.FL
                                    Case "ST"
                                        .CharacteristicType = CharacteristicTypeEnum.ST
                                        ' To avoid errors already at reading out PCD-CMD file: A TP PCD-CMD is now read out -> Bug #35256 
                                    Case "TP"
                                        .CharacteristicType = CharacteristicTypeEnum.TP
                                    Case Else
                                        .CharacteristicType = CharacteristicTypeEnum._M

                                End Select

                                ' Non-axis records take their features from this dimension itself
                                ' rather than from a header.
                                .Feat1 = gPcdDim.Feat1
                                .Feat2 = gPcdDim.Feat2
                                .Feat3 = gPcdDim.Feat3
                                ' overwrites predefined values for nominal precision and resolution (PCD no longer uses digits)
                                .K2022 = CStr(diplayPrecision)
                                ' Set last, so these precision and resolution values replace any
                                ' that were assigned to the record earlier.
                                .K2404 = fctFormatDoubleAsString(0.1 ^ diplayPrecision, diplayPrecision)

                            End With ' newDimension
                            ' Fill the UIDLAst field of the collection, once all valid data are there
                            newDimension.LastUID = collCharacteristicsData(collCharacteristicsData.Count - 1).UID
                            ' Add the new data element to the collection.
                            collCharacteristicsData.Add(newDimension)
                        Next iCounter

                    End If
                End If ' .IsDimension

            Next i
        End With ' PcdCmd.Internal Commands

    End Sub
End Class
