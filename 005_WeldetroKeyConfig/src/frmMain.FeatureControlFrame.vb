' Turns one PCDLRN feature control frame command into characteristic entries and appends them to
' the collection passed in. ReadFCFCommand walks the command's feature list by index until the
' field read returns "False". For each index it builds a main entry. When the field-708 toggle is
' 2 (the .TP case) it also builds two component entries and an optional second segment with its
' own component pair. Any frame may also get an extra tolerance entry and a per-unit flatness
' entry. Every entry takes the next value of the shared intDimCounter and records in LastUID the
' UID of the entry last in the collection, so the order of Add calls shapes the output; TP entries
' also advance the shared iGroupNo_K2030, which their components copy into K2031. Option Compare
' Text makes the string comparisons here, including the "False" loop test and the "X"/"Y"/"Z"
' checks, case-insensitive.
Option Compare Text

Imports PcdWeldetro_ObjectLibrary
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the characteristics of a PCDLRN feature control frame command
    ''' </summary>
    Private Sub ReadFCFCommand(ByVal PcdCmd As PCDLRN.Command, _
                               ByVal collCharacteristicsData As CollectionCharacteristicsData)
        ' Any exception from the PCDLRN calls, the XML load or the collection is caught and passed
        ' on to the caller. Entries already added before the failure stay in
        ' collCharacteristicsData.
        Try
            '###############################################################################
            '# FCF UP TO 3 TOLERANCE ZONES
            If PcdCmd.GetToggleValue(CType(165, PCDLRN.ENUM_FIELD_TYPES), 1) = 3 Or _
               PcdCmd.GetToggleValue(CType(165, PCDLRN.ENUM_FIELD_TYPES), 1) = 1 Then

                ' Field index into the command's feature list, starting at 1. It is used with
                ' field type 657 for the loop test and for the feature names of the main,
                ' tolerance and per-unit entries, and it advances once per loop pass.
                Dim iK2005_Counter As Integer = 1
                ' The command ID is the PcdFeatureID of every entry built here and the first part
                ' of every PcdId, e.g. "FCF1" in "FCF1.CIR1.TP".
                Dim sKommando As String = PcdCmd.ID
                ' One precision value drives all number formatting in this method. It is also
                ' written to K2022 and used to derive K2404, so changing the global default
                ' changes every entry.
                Dim iParamAnzahlDefault As Integer = gPcdDisplayPrecisionDefault
                Dim objK2005DefinedFieldContents As CollectionDefinedFieldContents
                Dim pdclsDefinedFieldContent As classDefinedFieldContent
                Dim strPredefinedValuesPath As String


                '#################################################################################
                '# standard K2005 - Datras vorhanden -> defaultwert ?
                objK2005DefinedFieldContents = New Global.PcdWeldetro_ObjectLibrary.CollectionDefinedFieldContents
                ' Builds a language-specific file name from the configured folder. For example,
                ' folder C:\Data and gsLanguage "de" give C:\Data\K2005.de.xml.
                strPredefinedValuesPath = My.Settings.strPredefinedValuePath & "\" & "K2005" & "." & gsLanguage & ".xml"
                ' The deserialized collection replaces the one created just above. Later code
                ' reads its entry at index 2 for main, segment, tolerance and per-unit entries and
                ' its entry at index 1 for component entries, so the file has to supply both
                ' indexes.
                objK2005DefinedFieldContents = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strPredefinedValuesPath)


                ' Each pass handles one feature of the frame, read at the current index. The loop
                ' runs until the text of field 657 at that index equals "False" in any letter
                ' case, because of Option Compare Text.
                While CStr(PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), iK2005_Counter)) <> "False"

                    ' intDimCounter lives outside this method and is advanced once for every entry
                    ' created, so CmdCounter values grow in the order entries are built. The main
                    ' entry takes the first new value of each pass.
                    intDimCounter += 1

                    ' Four entries are prepared up front: the main entry (Line2), the two TP
                    ' component entries (Line1 and Line1_Componly) and the second-segment entry.
                    ' Only the main entry is always filled and added; the others are used only
                    ' inside the TP branch below.
                    Dim objCharacteristicsDataLine1 As classCharacteristicData = New classCharacteristicData
                    Dim objCharacteristicsDataLine1_Componly As classCharacteristicData = New classCharacteristicData
                    Dim objCharacteristicsDataSegment2 As classCharacteristicData = New classCharacteristicData
                    Dim objCharacteristicsDataLine2 As classCharacteristicData = New classCharacteristicData

                    ' Both parts of the command's unique ID are returned through these variables
                    ' by GetUniqueID.
                    Dim iUID_Byte1 As Integer
                    Dim iUID_Byte2 As Integer

                    With objCharacteristicsDataLine2
                        .CmdCounter = intDimCounter
                        PcdCmd.GetUniqueID(iUID_Byte1, iUID_Byte2)
                        ' The two parts are joined as decimal text with no separator, e.g. 12 and
                        ' 345 give "12345". Every component and segment entry copies this UID from
                        ' the main entry.
                        .UID = CStr(iUID_Byte1) & CStr(iUID_Byte2)
                        ' CmdType is "FCF_" plus the field-708 toggle value, e.g. "FCF_2". The
                        ' same toggle value also selects the PcdId suffix, the characteristic type
                        ' code and whether the TP branch runs.
                        .CmdType = "FCF_" & CStr(PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), 1))
                        ' The main entry reads the feature name at the loop index. The segment and
                        ' component entries read it at index 1, but their PcdIds are built from
                        ' this main entry's Feat1.
                        .Feat1 = CStr(PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), iK2005_Counter))
                        .Feat2 = ""
                        .Feat3 = ""
                        .PcdFeatureID = sKommando
                        ' K2005 is stored as "Value | Description" of the predefined entry at
                        ' index 2.
                        pdclsDefinedFieldContent = objK2005DefinedFieldContents(2)
                        .K2005 = pdclsDefinedFieldContent.Value & " | " & pdclsDefinedFieldContent.Description
                        ' The PcdId suffix follows the toggle value. For example, ID "FCF1",
                        ' feature "CIR1" and toggle 2 give "FCF1.CIR1.TP"; values outside 1 to 19
                        ' give ".UNKNOWN". PcdId must be set before the comment parsing below,
                        ' which receives it.
                        Select Case PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), 1)
                            Case 1 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".LOCATION"
                            Case 2 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".TP"
                            Case 3 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".DISTANCE"
                            Case 4 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".ANGLE"
                            Case 5 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".CONCENTRICITY"
                            Case 6 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".COAXIALITY"
                            Case 7 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".ROUNDNESS"
                            Case 8 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".CYLINDRICITY"
                            Case 9 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".STRAIGHTNESS"
                            Case 10 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".FLATNESS"
                            Case 11 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".PERPENDICULARITY"
                            Case 12 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".PARALLELISM"
                            Case 13 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".TOTAL_RUNOUT"
                            Case 14 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".RUNOUT"
                            Case 15 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".PROFILE_SURFACE"
                            Case 16 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".PROFILE_LINE"
                            Case 17 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".ANGULARITY"
                            Case 18 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".SYMMETRY"
                            Case 19 : .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".KEYIN"
                            Case Else
                                .PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".UNKNOWN"
                        End Select
                        ' K2002 is only taken from a comment command that came directly before
                        ' this one, as tracked by blnLastCmdWasComment and LastCommentString. A
                        ' blank parse result leaves K2002 as it was, and only the main entry of
                        ' each pass gets K2002.
                        If blnLastCmdWasComment = True Then
                            Dim strComment As String = ParseCommentStringForK2002(LastCommentString, .PcdId)
                            If strComment.Trim <> String.Empty Then .K2002 = strComment
                        End If

                        ' Each toggle value maps to a fixed characteristic type code. Toggles 5
                        ' and 6 share one code, and 19 shares its code with any unlisted value.
                        ' The second-segment block below uses the same table, so both tables have
                        ' to be changed together.
                        Select Case PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), 1)
                            Case 1 : .CharacteristicType = 18
                            Case 2 : .CharacteristicType = 44
                            Case 3 : .CharacteristicType = 5
                            Case 4 : .CharacteristicType = 0
                            Case 5 : .CharacteristicType = 7
                            Case 6 : .CharacteristicType = 7
                            Case 7 : .CharacteristicType = 34
                            Case 8 : .CharacteristicType = 8
                            Case 9 : .CharacteristicType = 39
                            Case 10 : .CharacteristicType = 12
                            Case 11 : .CharacteristicType = 26
                            Case 12 : .CharacteristicType = 24
                            Case 13 : .CharacteristicType = 46
                            Case 14 : .CharacteristicType = 36
                            Case 15 : .CharacteristicType = 28
                            Case 16 : .CharacteristicType = 27
                            Case 17 : .CharacteristicType = 1
                            Case 18 : .CharacteristicType = 40
                            Case 19 : .CharacteristicType = 50
                            Case Else
                                .CharacteristicType = 50
                        End Select

                        '#########################################################################
                        '# min Toleranz
                        If minTolShowNeg = 1 Then
                            ' With minTolShowNeg = 1 the lower tolerance from field 694 keeps its
                            ' sign as read; otherwise it is negated, e.g. 0.05 becomes -0.05. The
                            ' upper tolerance and nominal below are never negated.
                            .LTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(694, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                        Else
                            .LTol = fctFormatDoubleAsString(-1 * fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(694, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                        End If
                        .UTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(693, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                        .Nominal = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(687, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)

                        '# K2022
                        .K2022 = CStr(iParamAnzahlDefault)
                        ' K2404 is one step in the last shown decimal place. Precision 3 gives
                        ' 0.1^3, about 0.001, formatted with 3 decimals. Every entry built in this
                        ' method derives K2404 with this same formula.
                        .K2404 = fctFormatDoubleAsString(0.1 ^ iParamAnzahlDefault, iParamAnzahlDefault)

                        '# Einheiten -> wenn K2142 nicht in der Dictionary -> einsetzen
                        If gMyKeyList.Search("K2142").PredefinedValue = False Then
                            ' Units are filled only when the K2142 key in gMyKeyList is not marked
                            ' PredefinedValue. Toggle 1 of field 172 gives the localized inches
                            ' string, 2 the localized millimetre string, and any other value an
                            ' empty string.
                            Select Case PcdCmd.GetToggleValue(CType(172, PCDLRN.ENUM_FIELD_TYPES), 1)
                                Case 1 : .K2142 = gRM.GetString("sInches") ' "Zoll"
                                Case 2 : .K2142 = gRM.GetString("sMM") ' "mm"
                                Case Else : .K2142 = ""

                            End Select

                        End If
                        '#########################################################################
                        '# K2008 Gruppencode bei TP
                        If PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), 1) = 2 Then
                            ' Main entries with toggle 2 get group code K2008 = 2 and a new group
                            ' number from the shared iGroupNo_K2030. This increment has to come
                            ' before the components are built, because they copy the current
                            ' number into K2031. For example, if iGroupNo_K2030 was 4, this entry
                            ' gets K2030 "5" and its X/Y/Z components get K2031 "5".
                            .K2008 = 2
                            iGroupNo_K2030 += 1
                            .K2030 = CStr(iGroupNo_K2030)
                        End If

                        ' LastUID takes the UID of the entry currently last in the collection. The
                        ' collection therefore has to hold at least one entry before this method
                        ' is called, and the value depends on what was added just before.
                        .LastUID = collCharacteristicsData.Item(collCharacteristicsData.Count - 1).UID
                        .FromFCFCommand = True
                        ' The main entry is added before any component, segment or extra entry, so
                        ' it becomes the LastUID source for the next entry added.
                        collCharacteristicsData.Add(objCharacteristicsDataLine2)

                        Dim pdvData_K2010_L1 As Object
                        Dim pdvData_K2010_L1_ToggleText As Object
                        Dim pdvData_K2030_L1, pdvData_K2031_L2 As Object

                        pdvData_K2010_L1 = PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), 3)
                        pdvData_K2010_L1_ToggleText = PcdCmd.GetToggleValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), 3)
                        pdvData_K2030_L1 = PcdCmd.GetFieldValue(CType(173, PCDLRN.ENUM_FIELD_TYPES), 1)
                        pdvData_K2031_L2 = PcdCmd.GetToggleValue(CType(173, PCDLRN.ENUM_FIELD_TYPES), 1)

                    End With

                    '########################################################################
                    '# Komponenten bei TP
                    If PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), 1) = 2 Then

                        ' The two component entries take the next two counter values after the
                        ' main entry, e.g. main 10, first component 11, second component 12.
                        intDimCounter += 1
                        objCharacteristicsDataLine1.CmdCounter = intDimCounter
                        intDimCounter += 1
                        objCharacteristicsDataLine1_Componly.CmdCounter = intDimCounter


                        ' The component CmdType reads field 708 at the loop index. It is replaced
                        ' with "FCF_1" below when the component's axis label is X, Y or Z.
                        objCharacteristicsDataLine1.CmdType = "FCF_" & CStr(PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), iK2005_Counter))
                        objCharacteristicsDataLine1_Componly.CmdType = "FCF_" & CStr(PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), iK2005_Counter))

                        objCharacteristicsDataLine1.UID = objCharacteristicsDataLine2.UID
                        objCharacteristicsDataLine1_Componly.UID = objCharacteristicsDataLine2.UID

                        ' Each component PcdId ends with the trimmed axis label from field 690,
                        ' index 1 for the first component and index 2 for the second, e.g.
                        ' "FCF1.CIR1.X" and "FCF1.CIR1.Y".
                        objCharacteristicsDataLine1.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & "." & CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim
                        objCharacteristicsDataLine1_Componly.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & "." & CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim

                        objCharacteristicsDataLine1.Feat1 = CStr(PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), 1))
                        objCharacteristicsDataLine1_Componly.Feat1 = CStr(PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), 1))

                        objCharacteristicsDataLine1.PcdFeatureID = sKommando
                        objCharacteristicsDataLine1_Componly.PcdFeatureID = sKommando

                        ' The label is trimmed and upper-cased, so " x " also matches. Only X, Y
                        ' or Z components are relabelled "FCF_1" and linked through K2031 to the
                        ' group number just given to the main entry.
                        If CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim.ToUpper = "X" Or _
                           CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim.ToUpper = "Y" Or _
                           CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim.ToUpper = "Z" Then

                            objCharacteristicsDataLine1.CmdType = "FCF_1"
                            objCharacteristicsDataLine1.K2031 = CStr(iGroupNo_K2030)

                        End If
                        If CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim.ToUpper = "X" Or _
                           CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim.ToUpper = "Y" Or _
                           CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim.ToUpper = "Z" Then

                            objCharacteristicsDataLine1_Componly.CmdType = "FCF_1"
                            objCharacteristicsDataLine1_Componly.K2031 = CStr(iGroupNo_K2030)

                        End If

                        ' The nominals come from field 691 at indexes 1 and 2, in step with the
                        ' two axis labels read from field 690.
                        objCharacteristicsDataLine1.Nominal = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(691, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                        objCharacteristicsDataLine1_Componly.Nominal = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(691, PCDLRN.ENUM_FIELD_TYPES), 2))), iParamAnzahlDefault)

                        ' Component tolerances are symmetric halves of the field-693 value at
                        ' index 1: 0.2 gives LTol -0.1 and UTol 0.1. minTolShowNeg is not
                        ' consulted here, so LTol is always the negated half. Both component
                        ' entries use the same index-1 value.
                        objCharacteristicsDataLine1.LTol = fctFormatDoubleAsString(-1 * fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(693, PCDLRN.ENUM_FIELD_TYPES), 1))) / 2, iParamAnzahlDefault)
                        objCharacteristicsDataLine1.UTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(693, PCDLRN.ENUM_FIELD_TYPES), 1))) / 2, iParamAnzahlDefault)

                        objCharacteristicsDataLine1_Componly.LTol = fctFormatDoubleAsString((-1 * fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(693, PCDLRN.ENUM_FIELD_TYPES), 1))) / 2), iParamAnzahlDefault)
                        objCharacteristicsDataLine1_Componly.UTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(693, PCDLRN.ENUM_FIELD_TYPES), 1))) / 2, iParamAnzahlDefault)

                        ' The type code follows the trimmed axis label, and Option Compare Text
                        ' lets "x" match "X" here too. Any other label leaves CharacteristicType
                        ' at the value classCharacteristicData starts with.
                        Dim pdstrCompEval1 As String = CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim
                        Select Case pdstrCompEval1
                            Case "X" : objCharacteristicsDataLine1.CharacteristicType = 18
                            Case "Y" : objCharacteristicsDataLine1.CharacteristicType = 19
                            Case "Z" : objCharacteristicsDataLine1.CharacteristicType = 20
                        End Select

                        Dim pdstrCompEval2 As String = CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim
                        Select Case pdstrCompEval2
                            Case "X" : objCharacteristicsDataLine1_Componly.CharacteristicType = 18
                            Case "Y" : objCharacteristicsDataLine1_Componly.CharacteristicType = 19
                            Case "Z" : objCharacteristicsDataLine1_Componly.CharacteristicType = 20
                        End Select

                        '# Sowohl K2022 als Auch K2404 aus FCF übernehmen
                        objCharacteristicsDataLine1.K2022 = CStr(iParamAnzahlDefault)
                        ' K2022 and K2404 are derived from the same precision as the main entry,
                        ' so a component shows the same number of decimals.
                        objCharacteristicsDataLine1_Componly.K2022 = CStr(iParamAnzahlDefault)
                        objCharacteristicsDataLine1.K2404 = fctFormatDoubleAsString(0.1 ^ iParamAnzahlDefault, iParamAnzahlDefault)
                        objCharacteristicsDataLine1_Componly.K2404 = fctFormatDoubleAsString(0.1 ^ iParamAnzahlDefault, iParamAnzahlDefault)

                        '# Einheiten -> wenn K2142 nicht in der Dictionary -> einsetzen
                        If gMyKeyList.Search("K2142").PredefinedValue = False Then
                            ' The same unit rule as the main entry applies, and both components
                            ' always receive the same unit text.
                            Select Case PcdCmd.GetToggleValue(CType(172, PCDLRN.ENUM_FIELD_TYPES), 1)
                                Case 1 : objCharacteristicsDataLine1.K2142 = gRM.GetString("sInches") ' "Zoll"
                                    objCharacteristicsDataLine1_Componly.K2142 = gRM.GetString("sInches") ' "Zoll"
                                Case 2 : objCharacteristicsDataLine1.K2142 = gRM.GetString("sMM") '"mm"
                                    objCharacteristicsDataLine1_Componly.K2142 = gRM.GetString("sMM") '"mm"
                                Case Else
                                    objCharacteristicsDataLine1.K2142 = ""
                                    objCharacteristicsDataLine1_Componly.K2142 = ""
                            End Select
                        End If
                        '# ************************************************************************************
                        pdclsDefinedFieldContent = objK2005DefinedFieldContents(1)
                        ' Components take K2005 from the predefined entry at index 1, while the
                        ' main entry uses index 2.
                        objCharacteristicsDataLine1.K2005 = pdclsDefinedFieldContent.Value & " | " & pdclsDefinedFieldContent.Description
                        objCharacteristicsDataLine1_Componly.K2005 = pdclsDefinedFieldContent.Value & " | " & pdclsDefinedFieldContent.Description
                        '# ************************************************************************************

                        objCharacteristicsDataLine1.LastUID = collCharacteristicsData.Item(collCharacteristicsData.Count - 1).UID
                        objCharacteristicsDataLine1.FromFCFCommand = True
                        ' The first component is added before the second reads LastUID. As a
                        ' result, the second component's LastUID is the first component's UID, and
                        ' the first component's LastUID is the main entry's UID.
                        collCharacteristicsData.Add(objCharacteristicsDataLine1)

                        objCharacteristicsDataLine1_Componly.LastUID = collCharacteristicsData.Item(collCharacteristicsData.Count - 1).UID
                        objCharacteristicsDataLine1_Componly.FromFCFCommand = True
                        collCharacteristicsData.Add(objCharacteristicsDataLine1_Componly)

                        '########################################################################
                        '# zweites Segment
                        If CStr(PcdCmd.GetFieldValue(CType(730, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim <> "" Then
                            ' The segment takes the next counter value after the two components.
                            intDimCounter += 1
                            objCharacteristicsDataSegment2.CmdCounter = intDimCounter
                            ' From here, the field-730 toggle drives CmdType, the PcdId suffix,
                            ' the type code and the TP test for the segment, in place of the
                            ' field-708 toggle.
                            objCharacteristicsDataSegment2.CmdType = "FCF_" & CStr(PcdCmd.GetToggleValue(CType(730, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim
                            objCharacteristicsDataSegment2.UID = objCharacteristicsDataLine2.UID
                            objCharacteristicsDataSegment2.PcdFeatureID = sKommando

                            ' This is the same suffix table as the main entry, except that toggle
                            ' 2 yields ".TP2". That keeps the two TP entries of one frame apart,
                            ' e.g. "FCF1.CIR1.TP" and "FCF1.CIR1.TP2".
                            Select Case PcdCmd.GetToggleValue(CType(730, PCDLRN.ENUM_FIELD_TYPES), 1)
                                Case 1 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".LOCATION"
                                Case 2 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".TP2"
                                Case 3 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".DISTANCE"
                                Case 4 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".ANGLE"
                                Case 5 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".CONCENTRICITY"
                                Case 6 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".COAXIALITY"
                                Case 7 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".ROUNDNESS"
                                Case 8 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".CYLINDRICITY"
                                Case 9 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".STRAIGHTNESS"
                                Case 10 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".FLATNESS"
                                Case 11 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".PERPENDICULARITY"
                                Case 12 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".PARALLELISM"
                                Case 13 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".TOTAL_RUNOUT"
                                Case 14 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".RUNOUT"
                                Case 15 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".PROFILE_SURFACE"
                                Case 16 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".PROFILE_LINE"
                                Case 17 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".ANGULARITY"
                                Case 18 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".SYMMETRY"
                                Case 19 : objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".KEYIN"
                                Case Else
                                    objCharacteristicsDataSegment2.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".UNKNOWN"
                            End Select

                            ' This is the same toggle-to-code table as the main entry, applied to
                            ' the field-730 toggle.
                            Select Case PcdCmd.GetToggleValue(CType(730, PCDLRN.ENUM_FIELD_TYPES), 1)
                                Case 1 : objCharacteristicsDataSegment2.CharacteristicType = 18
                                Case 2 : objCharacteristicsDataSegment2.CharacteristicType = 44
                                Case 3 : objCharacteristicsDataSegment2.CharacteristicType = 5
                                Case 4 : objCharacteristicsDataSegment2.CharacteristicType = 0
                                Case 5 : objCharacteristicsDataSegment2.CharacteristicType = 7
                                Case 6 : objCharacteristicsDataSegment2.CharacteristicType = 7
                                Case 7 : objCharacteristicsDataSegment2.CharacteristicType = 34
                                Case 8 : objCharacteristicsDataSegment2.CharacteristicType = 8
                                Case 9 : objCharacteristicsDataSegment2.CharacteristicType = 39
                                Case 10 : objCharacteristicsDataSegment2.CharacteristicType = 12
                                Case 11 : objCharacteristicsDataSegment2.CharacteristicType = 26
                                Case 12 : objCharacteristicsDataSegment2.CharacteristicType = 24
                                Case 13 : objCharacteristicsDataSegment2.CharacteristicType = 46
                                Case 14 : objCharacteristicsDataSegment2.CharacteristicType = 36
                                Case 15 : objCharacteristicsDataSegment2.CharacteristicType = 28
                                Case 16 : objCharacteristicsDataSegment2.CharacteristicType = 27
                                Case 17 : objCharacteristicsDataSegment2.CharacteristicType = 1
                                Case 18 : objCharacteristicsDataSegment2.CharacteristicType = 40
                                Case 19 : objCharacteristicsDataSegment2.CharacteristicType = 50
                                Case Else
                                    objCharacteristicsDataSegment2.CharacteristicType = 50
                            End Select

                            objCharacteristicsDataSegment2.Feat1 = CStr(PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), 1))
                            ' The segment's upper tolerance, lower tolerance and nominal come from
                            ' fields 772, 773 and 770. The lower value is stored as read, with no
                            ' minTolShowNeg handling.
                            objCharacteristicsDataSegment2.UTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(772, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                            objCharacteristicsDataSegment2.LTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(773, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                            objCharacteristicsDataSegment2.Nominal = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(770, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)

                            '# K2022
                            objCharacteristicsDataSegment2.K2022 = CStr(iParamAnzahlDefault)
                            objCharacteristicsDataSegment2.K2404 = fctFormatDoubleAsString(0.1 ^ iParamAnzahlDefault, iParamAnzahlDefault)

                            ' Like the main entry, the segment takes K2005 from the predefined
                            ' entry at index 2.
                            pdclsDefinedFieldContent = objK2005DefinedFieldContents(2)
                            objCharacteristicsDataSegment2.K2005 = pdclsDefinedFieldContent.Value & " | " & pdclsDefinedFieldContent.Description

                            '# Einheiten -> wenn K2142 nicht in der Dictionary -> einsetzen
                            If gMyKeyList.Search("K2142").PredefinedValue = False Then
                                Select Case PcdCmd.GetToggleValue(CType(172, PCDLRN.ENUM_FIELD_TYPES), 1)
                                    Case 1 : objCharacteristicsDataSegment2.K2142 = gRM.GetString("sInches") ' "Zoll"
                                    Case 2 : objCharacteristicsDataSegment2.K2142 = gRM.GetString("sMM") '"mm"
                                    Case Else : objCharacteristicsDataSegment2.K2142 = ""
                                End Select
                            End If

                            '# K2008 Gruppencode bei TP
                            If PcdCmd.GetToggleValue(CType(730, PCDLRN.ENUM_FIELD_TYPES), 1) = 2 Then
                                ' A second segment with toggle 2 starts its own group by advancing
                                ' iGroupNo_K2030 again, e.g. from 5 to 6. Its components below
                                ' then link to 6 through K2031.
                                objCharacteristicsDataSegment2.K2008 = 2
                                iGroupNo_K2030 += 1
                                objCharacteristicsDataSegment2.K2030 = CStr(iGroupNo_K2030)
                            End If

                            ' At this point the last entry in the collection is the second
                            ' component, so its UID becomes the segment's LastUID.
                            objCharacteristicsDataSegment2.LastUID = collCharacteristicsData.Item(collCharacteristicsData.Count - 1).UID
                            objCharacteristicsDataSegment2.FromFCFCommand = True
                            collCharacteristicsData.Add(objCharacteristicsDataSegment2)

                            '# Komponenten des zweiten Segments bei TP
                            If PcdCmd.GetToggleValue(CType(730, PCDLRN.ENUM_FIELD_TYPES), 1) = 2 Then
                                Dim objCharacteristicsDataSeg2Line1 As New classCharacteristicData
                                Dim objCharacteristicsDataSeg2Line1_Componly As New classCharacteristicData

                                ' The segment's components take the next two counter values after
                                ' the segment entry.
                                intDimCounter += 1
                                objCharacteristicsDataSeg2Line1.CmdCounter = intDimCounter
                                intDimCounter += 1
                                objCharacteristicsDataSeg2Line1_Componly.CmdCounter = intDimCounter

                                ' As with the first pair, CmdType reads field 708 at the loop
                                ' index, and it is replaced with "FCF_1" for X/Y/Z labels.
                                objCharacteristicsDataSeg2Line1.CmdType = "FCF_" & CStr(PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), iK2005_Counter))
                                objCharacteristicsDataSeg2Line1_Componly.CmdType = "FCF_" & CStr(PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), iK2005_Counter))

                                objCharacteristicsDataSeg2Line1.UID = objCharacteristicsDataLine2.UID
                                objCharacteristicsDataSeg2Line1_Componly.UID = objCharacteristicsDataLine2.UID

                                ' The axis labels from field 690 are reused with "2" appended,
                                ' e.g. "FCF1.CIR1.X2". This keeps these PcdIds apart from the
                                ' first segment's components.
                                objCharacteristicsDataSeg2Line1.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & "." & CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim & "2"
                                objCharacteristicsDataSeg2Line1_Componly.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & "." & CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim & "2"

                                objCharacteristicsDataSeg2Line1.Feat1 = CStr(PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), 1))
                                objCharacteristicsDataSeg2Line1_Componly.Feat1 = CStr(PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), 1))

                                objCharacteristicsDataSeg2Line1.PcdFeatureID = sKommando
                                objCharacteristicsDataSeg2Line1_Componly.PcdFeatureID = sKommando

                                ' The X/Y/Z test works as for the first pair. Here iGroupNo_K2030
                                ' already holds the segment's group number, so K2031 links these
                                ' components to the segment rather than to the main entry.
                                If CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim.ToUpper = "X" Or _
                                   CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim.ToUpper = "Y" Or _
                                   CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim.ToUpper = "Z" Then

                                    objCharacteristicsDataSeg2Line1.CmdType = "FCF_1"
                                    objCharacteristicsDataSeg2Line1.K2031 = CStr(iGroupNo_K2030)

                                End If
                                If CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim.ToUpper = "X" Or _
                                   CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim.ToUpper = "Y" Or _
                                   CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim.ToUpper = "Z" Then

                                    objCharacteristicsDataSeg2Line1_Componly.CmdType = "FCF_1"
                                    objCharacteristicsDataSeg2Line1_Componly.K2031 = CStr(iGroupNo_K2030)

                                End If

                                ' The nominals reuse field 691 at indexes 1 and 2, the same values
                                ' given to the first segment's components.
                                objCharacteristicsDataSeg2Line1.Nominal = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(691, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                                objCharacteristicsDataSeg2Line1_Componly.Nominal = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(691, PCDLRN.ENUM_FIELD_TYPES), 2))), iParamAnzahlDefault)

                                ' The tolerances are plus and minus half the segment's field-772
                                ' value, e.g. 0.4 gives LTol -0.2 and UTol 0.2. Both entries use
                                ' the same value.
                                objCharacteristicsDataSeg2Line1.LTol = fctFormatDoubleAsString(-1 * fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(772, PCDLRN.ENUM_FIELD_TYPES), 1))) / 2, iParamAnzahlDefault)
                                objCharacteristicsDataSeg2Line1.UTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(772, PCDLRN.ENUM_FIELD_TYPES), 1))) / 2, iParamAnzahlDefault)

                                objCharacteristicsDataSeg2Line1_Componly.LTol = fctFormatDoubleAsString((-1 * fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(772, PCDLRN.ENUM_FIELD_TYPES), 1))) / 2), iParamAnzahlDefault)
                                objCharacteristicsDataSeg2Line1_Componly.UTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(772, PCDLRN.ENUM_FIELD_TYPES), 1))) / 2, iParamAnzahlDefault)

                                ' This is the same label-to-type mapping as the first pair: X, Y
                                ' and Z set a code, and any other label leaves the starting value.
                                Dim pdstrSeg2CompEval1 As String = CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 1)).Trim
                                Select Case pdstrSeg2CompEval1
                                    Case "X" : objCharacteristicsDataSeg2Line1.CharacteristicType = 18
                                    Case "Y" : objCharacteristicsDataSeg2Line1.CharacteristicType = 19
                                    Case "Z" : objCharacteristicsDataSeg2Line1.CharacteristicType = 20
                                End Select

                                Dim pdstrSeg2CompEval2 As String = CStr(PcdCmd.GetFieldValue(CType(690, PCDLRN.ENUM_FIELD_TYPES), 2)).Trim
                                Select Case pdstrSeg2CompEval2
                                    Case "X" : objCharacteristicsDataSeg2Line1_Componly.CharacteristicType = 18
                                    Case "Y" : objCharacteristicsDataSeg2Line1_Componly.CharacteristicType = 19
                                    Case "Z" : objCharacteristicsDataSeg2Line1_Componly.CharacteristicType = 20
                                End Select

                                '# Sowohl K2022 als Auch K2404 aus FCF übernehmen
                                objCharacteristicsDataSeg2Line1.K2022 = CStr(iParamAnzahlDefault)
                                objCharacteristicsDataSeg2Line1_Componly.K2022 = CStr(iParamAnzahlDefault)
                                ' K2404 uses the same 0.1^precision formula as every other entry.
                                objCharacteristicsDataSeg2Line1.K2404 = fctFormatDoubleAsString(0.1 ^ iParamAnzahlDefault, iParamAnzahlDefault)
                                objCharacteristicsDataSeg2Line1_Componly.K2404 = fctFormatDoubleAsString(0.1 ^ iParamAnzahlDefault, iParamAnzahlDefault)

                                '# Einheiten -> wenn K2142 nicht in der Dictionary -> einsetzen
                                If gMyKeyList.Search("K2142").PredefinedValue = False Then
                                    ' The same unit rule applies, with both entries receiving the
                                    ' same unit text.
                                    Select Case PcdCmd.GetToggleValue(CType(172, PCDLRN.ENUM_FIELD_TYPES), 1)
                                        Case 1 : objCharacteristicsDataSeg2Line1.K2142 = gRM.GetString("sInches") ' "Zoll"
                                            objCharacteristicsDataSeg2Line1_Componly.K2142 = gRM.GetString("sInches") ' "Zoll"
                                        Case 2 : objCharacteristicsDataSeg2Line1.K2142 = gRM.GetString("sMM") '"mm"
                                            objCharacteristicsDataSeg2Line1_Componly.K2142 = gRM.GetString("sMM") '"mm"
                                        Case Else
                                            objCharacteristicsDataSeg2Line1.K2142 = ""
                                            objCharacteristicsDataSeg2Line1_Componly.K2142 = ""
                                    End Select
                                End If

                                ' Like the first pair, these components take K2005 from the
                                ' predefined entry at index 1.
                                pdclsDefinedFieldContent = objK2005DefinedFieldContents(1)
                                objCharacteristicsDataSeg2Line1.K2005 = pdclsDefinedFieldContent.Value & " | " & pdclsDefinedFieldContent.Description
                                objCharacteristicsDataSeg2Line1_Componly.K2005 = pdclsDefinedFieldContent.Value & " | " & pdclsDefinedFieldContent.Description

                                objCharacteristicsDataSeg2Line1.LastUID = collCharacteristicsData.Item(collCharacteristicsData.Count - 1).UID
                                objCharacteristicsDataSeg2Line1.FromFCFCommand = True
                                ' The first segment component's LastUID is the segment entry's
                                ' UID, and it then becomes the LastUID of the second component.
                                collCharacteristicsData.Add(objCharacteristicsDataSeg2Line1)

                                objCharacteristicsDataSeg2Line1_Componly.LastUID = collCharacteristicsData.Item(collCharacteristicsData.Count - 1).UID
                                objCharacteristicsDataSeg2Line1_Componly.FromFCFCommand = True
                                collCharacteristicsData.Add(objCharacteristicsDataSeg2Line1_Componly)
                            End If
                        End If

                    End If

                    ' A non-zero field-866 toggle adds one more entry for the feature. It is added
                    ' after all TP entries, so its LastUID is the main entry's UID for non-TP
                    ' frames and the last component's UID for TP frames.
                    If PcdCmd.GetToggleValue(CType(866, PCDLRN.ENUM_FIELD_TYPES), 1) <> 0 Then
                        Dim objCharacteristicsData_Tol As New classCharacteristicData
                        intDimCounter += 1
                        objCharacteristicsData_Tol.CmdCounter = intDimCounter
                        ' The command's unique ID is read again and joined the same way as for the
                        ' main entry.
                        PcdCmd.GetUniqueID(iUID_Byte1, iUID_Byte2)
                        objCharacteristicsData_Tol.UID = CStr(iUID_Byte1) & CStr(iUID_Byte2)
                        objCharacteristicsData_Tol.CmdType = "FCF_3"

                        objCharacteristicsData_Tol.Feat1 = CStr(PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), iK2005_Counter))
                        objCharacteristicsData_Tol.Feat2 = ""
                        objCharacteristicsData_Tol.Feat3 = ""
                        objCharacteristicsData_Tol.PcdFeatureID = sKommando

                        pdclsDefinedFieldContent = objK2005DefinedFieldContents(2)
                        objCharacteristicsData_Tol.K2005 = pdclsDefinedFieldContent.Value & " | " & pdclsDefinedFieldContent.Description

                        ' Toggle 1 gives suffix ".D" and CmdType "FCF_21"; any other non-zero
                        ' toggle gives ".R" and "FCF_20". Either way, the "FCF_3" set above is
                        ' replaced.
                        If PcdCmd.GetToggleValue(CType(866, PCDLRN.ENUM_FIELD_TYPES), 1) = 1 Then
                            objCharacteristicsData_Tol.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".D"
                            objCharacteristicsData_Tol.CmdType = "FCF_21"
                        Else
                            objCharacteristicsData_Tol.PcdId = sKommando & "." & objCharacteristicsDataLine2.Feat1 & ".R"
                            objCharacteristicsData_Tol.CmdType = "FCF_20"
                        End If

                        ' This entry always gets type code 12, whatever frame type it belongs to.
                        objCharacteristicsData_Tol.CharacteristicType = 12

                        ' The lower tolerance from field 168 follows the same minTolShowNeg sign
                        ' rule as the main entry. Upper tolerance and nominal come from fields 167
                        ' and 166 and keep their sign.
                        If minTolShowNeg = 1 Then
                            objCharacteristicsData_Tol.LTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(168, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                        Else
                            objCharacteristicsData_Tol.LTol = fctFormatDoubleAsString(-1 * fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(168, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                        End If

                        objCharacteristicsData_Tol.UTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(167, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                        objCharacteristicsData_Tol.Nominal = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(166, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)

                        '# K2022
                        objCharacteristicsData_Tol.K2022 = CStr(iParamAnzahlDefault)
                        objCharacteristicsData_Tol.K2404 = fctFormatDoubleAsString(0.1 ^ iParamAnzahlDefault, iParamAnzahlDefault)

                        '# Einheiten -> wenn K2142 nicht in der Dictionary -> einsetzen
                        If gMyKeyList.Search("K2142").PredefinedValue = False Then
                            Select Case PcdCmd.GetToggleValue(CType(172, PCDLRN.ENUM_FIELD_TYPES), 1)
                                Case 1 : objCharacteristicsData_Tol.K2142 = gRM.GetString("sInches") ' "Zoll"
                                Case 2 : objCharacteristicsData_Tol.K2142 = gRM.GetString("sMM") '"mm"
                                Case Else : objCharacteristicsData_Tol.K2142 = ""
                            End Select
                        End If

                        objCharacteristicsData_Tol.LastUID = collCharacteristicsData.Item(collCharacteristicsData.Count - 1).UID
                        objCharacteristicsData_Tol.FromFCFCommand = True

                        collCharacteristicsData.Add(objCharacteristicsData_Tol)

                    End If

                    ' Toggle 10 of field 708 is the FLATNESS case in the suffix table. A per-unit
                    ' entry is added only when field 724 at index 0 reads "YES" in any letter
                    ' case.
                    If PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), 1) = 10 Then
                        Dim sEval As String = PcdCmd.GetFieldValue(CType(724, PCDLRN.ENUM_FIELD_TYPES), 0)
                        If sEval.ToUpper = "YES" Then
                            Dim objCharacteristicsData_UnitOnly As New classCharacteristicData
                            intDimCounter += 1
                            objCharacteristicsData_UnitOnly.CmdCounter = intDimCounter

                            PcdCmd.GetUniqueID(iUID_Byte1, iUID_Byte2)
                            objCharacteristicsData_UnitOnly.UID = CStr(iUID_Byte1) & CStr(iUID_Byte2)
                            objCharacteristicsData_UnitOnly.CmdType = "FCF_" & CStr(PcdCmd.GetToggleValue(CType(708, PCDLRN.ENUM_FIELD_TYPES), 1))

                            objCharacteristicsData_UnitOnly.Feat1 = CStr(PcdCmd.GetFieldValue(CType(657, PCDLRN.ENUM_FIELD_TYPES), iK2005_Counter))
                            objCharacteristicsData_UnitOnly.Feat2 = ""
                            objCharacteristicsData_UnitOnly.Feat3 = ""
                            objCharacteristicsData_UnitOnly.PcdFeatureID = sKommando

                            pdclsDefinedFieldContent = objK2005DefinedFieldContents(2)
                            objCharacteristicsData_UnitOnly.K2005 = pdclsDefinedFieldContent.Value & " | " & pdclsDefinedFieldContent.Description
                            ' The PcdId gets a fixed suffix, e.g. "FCF1.PLN1.PERUNIT.FLATNESS".
                            ' Type code 12 matches the code the flatness main entry receives.
                            objCharacteristicsData_UnitOnly.PcdId = sKommando & "." & objCharacteristicsData_UnitOnly.Feat1 & ".PERUNIT.FLATNESS"
                            objCharacteristicsData_UnitOnly.CharacteristicType = 12

                            ' The values come from fields 773, 772 and 770, the same fields the
                            ' second segment reads for lower tolerance, upper tolerance and
                            ' nominal. The lower value follows the usual minTolShowNeg sign rule.
                            If minTolShowNeg = 1 Then
                                objCharacteristicsData_UnitOnly.LTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(773, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                            Else
                                objCharacteristicsData_UnitOnly.LTol = fctFormatDoubleAsString(-1 * fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(773, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                            End If

                            objCharacteristicsData_UnitOnly.UTol = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(772, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)
                            objCharacteristicsData_UnitOnly.Nominal = fctFormatDoubleAsString(fctStringToDouble(CStr(PcdCmd.GetFieldValue(CType(770, PCDLRN.ENUM_FIELD_TYPES), 1))), iParamAnzahlDefault)

                            '# K2022
                            objCharacteristicsData_UnitOnly.K2022 = CStr(iParamAnzahlDefault)
                            objCharacteristicsData_UnitOnly.K2404 = fctFormatDoubleAsString(0.1 ^ iParamAnzahlDefault, iParamAnzahlDefault)

                            '# Einheiten -> wenn K2142 nicht in der Dictionary -> einsetzen
                            If gMyKeyList.Search("K2142").PredefinedValue = False Then
                                Select Case PcdCmd.GetToggleValue(CType(172, PCDLRN.ENUM_FIELD_TYPES), 1)
                                    Case 1 : objCharacteristicsData_UnitOnly.K2142 = gRM.GetString("sInches") ' "Zoll"
                                    Case 2 : objCharacteristicsData_UnitOnly.K2142 = gRM.GetString("sMM") '"mm"
                                    Case Else : objCharacteristicsData_UnitOnly.K2142 = ""
                                End Select
                            End If
                            ' LastUID is the tolerance entry's UID if one was added in this pass,
                            ' otherwise the main entry's UID.
                            objCharacteristicsData_UnitOnly.LastUID = collCharacteristicsData.Item(collCharacteristicsData.Count - 1).UID
                            objCharacteristicsData_UnitOnly.FromFCFCommand = True

                            collCharacteristicsData.Add(objCharacteristicsData_UnitOnly)

                        End If

                    End If

                    ' Moves to the next feature index. The loop stops only when field 657 at the
                    ' new index reads "False", so each index before that yields at least one main
                    ' entry.
                    iK2005_Counter += 1

                End While

            End If
            '###############################################################################

        Catch ex As Exception
            ' Passes the caught exception on to the caller unchanged in type, so the caller
            ' decides how a failed command is handled.
            Throw ex

        End Try

    End Sub

End Class
