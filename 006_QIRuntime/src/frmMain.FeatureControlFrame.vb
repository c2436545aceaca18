' Turns one feature control frame command from the PCDLRN object model into characteristic records
' of type classCharacteristicData, one or more per feature row, and passes each to
' AddValuesToWeldetroDataList. ReadFeatureControlFrameCommand walks the command's rows from index
' 1 until the feature name field reads "False". For each row it builds a main record and,
' depending on toggles, datum-component records, third-row records, a per-unit record and a key-in
' record. Before each record it increments the shared counter intDimCounter, so numbering
' continues across calls. Every value depends on form-level state: minTolShowNeg,
' intDecimalPlaces, gWeldetroDataList, gPcdCmds and gRM.
Imports PCDLRN
Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
    Inherits Form

    '@ ReadFeatureControlFrameCommand
    '===============================================================================
    '
    ' Purpose:
    '
    '   Get all data from the PCDLRN Dimension Command of TYPE "FEAT_FCF" those
    '   defines the Feature Control Frame of a GD&T measurement
    '
    '===============================================================================

    Private Sub ReadFeatureControlFrameCommand(ByVal pcdCmd As Command)

        ' Everything below sits in one Try, so any exception ends the whole row loop. This
        ' includes exceptions from the PCDLRN field getters, from ConvertStringToDouble or from a
        ' gPcdCmds lookup. Records already added for earlier rows stay wherever
        ' AddValuesToWeldetroDataList put them.
        Try

            'Feature Control Frame Data
            Dim primaryClass As classCharacteristicData
            ' secondaryClass and datumClass are filled only when the geometry toggle is
            ' differential location. They are then filled from the first and second datum names.
            ' In every other case they are created each row and never used.
            Dim secondaryClass As classCharacteristicData
            Dim datumClass As classCharacteristicData
            Dim unitFlatValectorClass As classCharacteristicData 'Holds the third row of data when specified in the PCD command
            ' These two mirror secondaryClass and datumClass for the third-row tolerance. They are
            ' filled only when that row's own toggle is also differential location, and their
            ' identifiers get "2" appended so they do not collide with the first pair.
            Dim unitFlatFeator2Class As classCharacteristicData
            Dim unitFlatDatumClass As classCharacteristicData
            ' One-based row index into the per-row fields such as the feature name, tolerances and
            ' actual value. It starts at 1 before the loop and is incremented only at the very end
            ' of each pass.
            Dim intIndexCount As Integer


            ' Only commands whose command-type toggle is Dimension or Location are read. Any other
            ' command type skips the whole body and returns without touching intDimCounter or the
            ' data list. Or evaluates both sides, so the toggle is fetched twice.
            If ((pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcCOMMAND_TYPE, 1) = ENUM_FCF_COMMAND.iFCF_Dimension) Or (pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcCOMMAND_TYPE, 1) = ENUM_FCF_COMMAND.iFCF_Location)) Then
                intIndexCount = 1
                ' The loop ends when the feature name at the current row converts to the text
                ' "False", which is what CStr produces for a Boolean False. A command with three
                ' feature rows runs the body for rows 1, 2 and 3 and stops when it reads row 4.
                Do While CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL, intIndexCount)) <> "False"
                    ' intDimCounter is not declared in this method, so its value carries over from
                    ' earlier commands. Every record built below is preceded by its own increment,
                    ' so one row may advance it by one up to seven.
                    intDimCounter += 1                              'integer conter of the pcd dimension commands

                    ' New instances are created on every pass so no field value from the previous
                    ' row's records can leak into this row's records. This holds even for the
                    ' optional records that get filled only under some toggles.
                    primaryClass = New classCharacteristicData
                    secondaryClass = New classCharacteristicData
                    datumClass = New classCharacteristicData
                    unitFlatValectorClass = New classCharacteristicData
                    unitFlatFeator2Class = New classCharacteristicData
                    unitFlatDatumClass = New classCharacteristicData

                    'building up the Index of the class

                    With primaryClass
                        .CmdCounter = intDimCounter
                        ' Concatenating the numeric toggle with "FCF_" writes the enum's number as
                        ' digits, not its name. Every record from this command, except the
                        ' third-row one, gets the same CmdType because all of them read the
                        ' geometry toggle at index 1.
                        .CmdType = "FCF_" & pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1)
                        .Feat1 = pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL, intIndexCount)
                        .Feat2 = ""
                        .Feat3 = ""
                        ' building the PCD ID based on the type of the GD&T Feature the PCDCMDS variable is only holding the MAIN Commands
                        Select Case pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1)
                            Case ENUM_FCF_COMMAND.iFCF_Location
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".LOCATION"
                            Case ENUM_FCF_COMMAND.iFCF_DiffLocation
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".TP"
                            Case ENUM_FCF_COMMAND.iFCF_Dimension
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".DISTANCE"
                            Case ENUM_FCF_COMMAND.iFCF_Angle
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".ANGLE"
                            Case ENUM_FCF_COMMAND.iFCF_Concentricity
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".CONCENTRICITY"
                            Case ENUM_FCF_COMMAND.iFCF_Coaxiality
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".COAXIALITY"
                            Case ENUM_FCF_COMMAND.iFCF_Roundness
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".ROUNDNESS"
                            Case ENUM_FCF_COMMAND.iFCF_Cylindricity
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".CYLINDRICITY"
                            Case ENUM_FCF_COMMAND.iFCF_Line_2D
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".STRAIGHTNESS"
                            Case ENUM_FCF_COMMAND.iFCF_Plane
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".FLATNESS"
                            Case ENUM_FCF_COMMAND.iFCF_Perp_Position
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".PERPENDICULARITY"
                            Case ENUM_FCF_COMMAND.iFCF_Parallel_Position
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".PARALLELISM"
                            Case ENUM_FCF_COMMAND.iFCF_Runout_TotalRunout
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".TOTAL_RUNOUT"
                            Case ENUM_FCF_COMMAND.iFCF_Runout
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".RUNOUT"
                            Case ENUM_FCF_COMMAND.iFCF_3D_2D
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".PROFILE_SURFACE"
                            Case ENUM_FCF_COMMAND.iFCF_2D_2D
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".PROFILE_LINE"
                            Case ENUM_FCF_COMMAND.iFCF_Angularity
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".ANGULARITY"
                            Case ENUM_FCF_COMMAND.iFCF_Symmetry
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".SYMMETRY"
                            Case ENUM_FCF_COMMAND.iFCF_KeyIn
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".KEYIN"
                            Case Else
                                .PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".UNKNOWN"
                        End Select


                        ' With minTolShowNeg equal to 1 the minus tolerance is stored exactly as
                        ' PCDLRN gives it. With any other value it is negated. A minus-tolerance
                        ' field of 0.05 becomes 0.05 in the first case and -0.05 in the second,
                        ' then goes through FormatDoubleAsString with intDecimalPlaces.
                        If minTolShowNeg = 1 Then
                            .K2112 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMINTOL, intIndexCount)), intDecimalPlaces) 'rev 2.06 'Minus Tol
                        Else
                            .K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMINTOL, intIndexCount)), intDecimalPlaces) 'rev 2.06 'Minus Tol

                        End If
                        ' The plus tolerance, the nominal value and the actual characteristic
                        ' value are all read at the current row and go through the same two
                        ' helpers. A field that ConvertStringToDouble cannot parse therefore
                        ' affects this record only through what that helper returns.
                        .K2113 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, intIndexCount)), intDecimalPlaces) 'rev 2.06 'Plus Tol
                        .K2101 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL_VALUE, intIndexCount)), intDecimalPlaces)
                        .K0001 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcCHARACTERISTIC, intIndexCount)), intDecimalPlaces)
                        ' The attribute rule, repeated for every record below, has three outcomes.
                        ' A marked command that is not skipped gets "0". A marked skipped command,
                        ' or any unmarked command, gets "255" when InterfaceSettings.Attribute is
                        ' A_255, and "256" otherwise.
                        If pcdCmd.Marked = True Then
                            If pcdCmd.Skipped = True Then
                                If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                    .K0002 = "255"
                                Else
                                    .K0002 = "256"
                                End If
                            Else
                                .K0002 = "0"
                            End If
                        Else
                            If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                .K0002 = "255"
                            Else
                                .K0002 = "256"
                            End If
                        End If
                    End With

                    ' Only marked commands reach the data list. For an unmarked command the record
                    ' is fully built, including its attribute, and then dropped when the variable
                    ' is reassigned on the next pass.
                    If pcdCmd.Marked = True Then
                        ' A False return means the data list rejected the record. The user gets a
                        ' status-bar text and an error dialog, then Application.Exit is called.
                        ' Application.Exit only asks the message loops to close, so this method
                        ' keeps running and still builds and adds the remaining records of the
                        ' row.
                        If AddValuesToWeldetroDataList(primaryClass) = False Then
                            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                            ' This dialog reads the resource keys sImprovementOfWeldetroFile and
                            ' sAbortOfPartProgram, while the later dialogs read
                            ' sImproveWeldetroXMLFile and sSuggestAbort, so both pairs must exist in
                            ' gRM.
                            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sImprovementOfWeldetroFile") & " " & vbCrLf & gRM.GetString("sAbortOfPartProgram"), "ReadFeatureControlFrameCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            System.Windows.Forms.Application.Exit()
                        End If
                    End If

                    ' Differential location produces two extra records per row, one for each datum
                    ' name. The datum names are read at index 1 and index 2 of the datum names
                    ' field, not at the current row.
                    If pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1) = ENUM_FCF_COMMAND.iFCF_DiffLocation Then
                        intDimCounter += 1                              'integer conter of the pcd dimension commands
                        secondaryClass.CmdCounter = intDimCounter
                        secondaryClass.CmdType = "FCF_" & pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1)
                        secondaryClass.Feat1 = pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL, intIndexCount)
                        secondaryClass.Feat2 = ""
                        secondaryClass.Feat3 = ""
                        ' The trimmed first datum name becomes the last identifier segment.
                        ' Command "FCF1", feature "CIR1" and datum name " X " give "FCF1.CIR1.X".
                        secondaryClass.PcdId = pcdCmd.ID & "." & secondaryClass.Feat1 & "." & CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_DATNAMES, 1)).Trim 'use Datum as characteristic identifier

                        ' The tolerance is split evenly around the nominal. The max tolerance at
                        ' row 1 is halved and the minus side takes the sign rule. A max tolerance
                        ' of 0.2 gives -0.1 and 0.1, or 0.1 and 0.1 when minTolShowNeg is 1. Row 1
                        ' is read here whatever the current row is.
                        If minTolShowNeg = 1 Then
                            secondaryClass.K2112 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, 1)) / 2, intDecimalPlaces) 'rev 2.06 'Minus Tol
                        Else
                            secondaryClass.K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, 1)) / 2, intDecimalPlaces) 'rev 2.06 'Minus Tol
                        End If

                        secondaryClass.K2113 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, 1)) / 2, intDecimalPlaces) 'rev 2.06 'Plus Tol
                        ' The nominal is not taken from this command but from the feature command
                        ' found in gPcdCmds under Feat1. The datum name, trimmed and upper-cased,
                        ' picks its X, Y or Z field, so "x" and " X" behave the same. Any other
                        ' name reads that feature's Angle field.
                        Select Case CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_DATNAMES, 1)).Trim.ToUpper
                            Case "X"
                                secondaryClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(secondaryClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_X, 1)), intDecimalPlaces)
                            Case "Y"
                                secondaryClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(secondaryClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Y, 1)), intDecimalPlaces)
                            Case "Z"
                                secondaryClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(secondaryClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Z, 1)), intDecimalPlaces)
                            Case Else
                                secondaryClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(secondaryClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Angle, 1)), intDecimalPlaces)
                        End Select
                        ' The actual value for the first datum component is read at index 1 of the
                        ' second characteristic field. The datum record below reads index 2 of the
                        ' same field.
                        secondaryClass.K0001 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcCHARACTERISTIC2, 1)), intDecimalPlaces)
                        If pcdCmd.Marked = True Then
                            If pcdCmd.Skipped = True Then
                                If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                    secondaryClass.K0002 = "255"
                                Else
                                    secondaryClass.K0002 = "256"
                                End If
                            Else
                                secondaryClass.K0002 = "0"
                            End If
                        Else
                            If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                secondaryClass.K0002 = "255"
                            Else
                                secondaryClass.K0002 = "256"
                            End If
                        End If

                        ' The same add-or-abort handling as for the main record. The record is
                        ' added only for a marked command, and a rejected add shows the dialog and
                        ' requests application exit without leaving this method.
                        If pcdCmd.Marked = True Then
                            If AddValuesToWeldetroDataList(secondaryClass) = False Then
                                SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                                MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sImproveWeldetroXMLFile") & vbCrLf & gRM.GetString("sSuggestAbort"), "ReadFeatureControlFrameCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                System.Windows.Forms.Application.Exit()
                            End If
                        End If

                        ' The second datum record follows the first, with different read
                        ' positions. It uses datum name index 2 for both the identifier suffix and
                        ' the coordinate choice. It also halves the max tolerance at the current
                        ' row instead of row 1.
                        intDimCounter += 1
                        datumClass.CmdCounter = intDimCounter
                        datumClass.CmdType = "FCF_" & pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1)
                        datumClass.Feat1 = pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL, intIndexCount)
                        datumClass.Feat2 = ""
                        datumClass.Feat3 = ""
                        ' With datum names X and Y, the two records of this pair get identifiers
                        ' ending ".X" and ".Y". Two equal datum names would produce two records
                        ' with the same identifier.
                        datumClass.PcdId = pcdCmd.ID & "." & datumClass.Feat1 & "." & CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_DATNAMES, 2)).Trim 'use Datum as characteristic identifier

                        If minTolShowNeg = 1 Then
                            datumClass.K2112 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, intIndexCount)) / 2, intDecimalPlaces) 'rev 2.06 'Minus Tol
                        Else
                            datumClass.K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, intIndexCount)) / 2, intDecimalPlaces) 'rev 2.06 'Minus Tol
                        End If

                        datumClass.K2113 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, intIndexCount)) / 2, intDecimalPlaces) 'rev 2.06 'Plus Tol
                        ' The coordinate lookup again goes through gPcdCmds by feature name, so
                        ' the referenced feature command must be in that collection for the
                        ' nominal to be read.
                        Select Case CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_DATNAMES, 2)).Trim.ToUpper 'Changed to use Datnames
                            Case "X"
                                datumClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(datumClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_X, 1)), intDecimalPlaces)
                            Case "Y"
                                datumClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(datumClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Y, 1)), intDecimalPlaces)
                            Case "Z"
                                datumClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(datumClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Z, 1)), intDecimalPlaces)
                            Case Else
                                datumClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(datumClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Angle, 1)), intDecimalPlaces)
                        End Select

                        ' The actual value for the second datum component comes from index 2 of
                        ' the second characteristic field, matching the datum name at index 2.
                        datumClass.K0001 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcCHARACTERISTIC2, 2)), intDecimalPlaces) 'rev 2.06
                        If pcdCmd.Marked = True Then
                            If pcdCmd.Skipped = True Then
                                If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                    datumClass.K0002 = "255"
                                Else
                                    datumClass.K0002 = "256"
                                End If
                            Else
                                datumClass.K0002 = "0"
                            End If
                        Else
                            If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                datumClass.K0002 = "255"
                            Else
                                datumClass.K0002 = "256"
                            End If
                        End If
                        If pcdCmd.Marked = True Then
                            If AddValuesToWeldetroDataList(datumClass) = False Then
                                SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                                MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sImproveWeldetroXMLFile") & vbCrLf & gRM.GetString("sSuggestAbort"), "ReadFeatureControlFrameCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                System.Windows.Forms.Application.Exit()
                            End If

                        End If

                        ' A third tolerance row exists only when the trimmed third-row tolerance
                        ' field at index 1 is not empty. It is checked only inside the
                        ' differential location branch, so other geometry types never produce a
                        ' third-row record.
                        If CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcFEAT2TOL, 1)).Trim <> "" Then  'Rev 2.2.5
                            intDimCounter += 1                              'integer conter of the pcd dimension commands
                            unitFlatValectorClass.CmdCounter = intDimCounter
                            ' Unlike every other record, the type text comes from the third-row
                            ' toggle, trimmed, rather than the geometry toggle. The feature name
                            ' is read at row 1, while the identifier below uses the current row's
                            ' feature name held in primaryClass.
                            unitFlatValectorClass.CmdType = "FCF_" & CStr(pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcFEAT2TOL, 1)).Trim
                            unitFlatValectorClass.Feat1 = pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL, 1)

                            ' Same suffix table as the main record, except that differential
                            ' location maps to ".TP2" instead of ".TP". That way the main and
                            ' third-row records of one row do not share the identifier
                            ' "ID.FEATURE.TP".
                            Select Case pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcFEAT2TOL, 1)
                                Case ENUM_FCF_COMMAND.iFCF_Location

                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".LOCATION"
                                Case ENUM_FCF_COMMAND.iFCF_DiffLocation
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".TP2"
                                Case ENUM_FCF_COMMAND.iFCF_Dimension
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".DISTANCE"
                                Case ENUM_FCF_COMMAND.iFCF_Angle
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".ANGLE"
                                Case ENUM_FCF_COMMAND.iFCF_Concentricity
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".CONCENTRICITY"
                                Case ENUM_FCF_COMMAND.iFCF_Coaxiality
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".COAXIALITY"
                                Case ENUM_FCF_COMMAND.iFCF_Roundness
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".ROUNDNESS"
                                Case ENUM_FCF_COMMAND.iFCF_Cylindricity
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".CYLINDRICITY"
                                Case ENUM_FCF_COMMAND.iFCF_Line_2D
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".STRAIGHTNESS"
                                Case ENUM_FCF_COMMAND.iFCF_Plane
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".FLATNESS"
                                Case ENUM_FCF_COMMAND.iFCF_Perp_Position
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".PERPENDICULARITY"
                                Case ENUM_FCF_COMMAND.iFCF_Parallel_Position
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".PARALLELISM"
                                Case ENUM_FCF_COMMAND.iFCF_Runout_TotalRunout
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".TOTAL_RUNOUT"
                                Case ENUM_FCF_COMMAND.iFCF_Runout
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".RUNOUT"
                                Case ENUM_FCF_COMMAND.iFCF_3D_2D
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".PROFILE_SURFACE"
                                Case ENUM_FCF_COMMAND.iFCF_2D_2D
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".PROFILE_LINE"
                                Case ENUM_FCF_COMMAND.iFCF_Angularity
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".ANGULARITY"
                                Case ENUM_FCF_COMMAND.iFCF_Symmetry
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".SYMMETRY"
                                Case ENUM_FCF_COMMAND.iFCF_KeyIn
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".KEYIN"
                                Case Else
                                    unitFlatValectorClass.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".UNKNOWN"
                            End Select


                            ' Minus tolerance, plus tolerance, nominal and actual all come from
                            ' the dedicated third-row fields at the current row. The same
                            ' minTolShowNeg sign rule applies to the minus side.
                            If minTolShowNeg = 1 Then
                                unitFlatValectorClass.K2112 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcFEAT2TOL_Minus, intIndexCount)), intDecimalPlaces) 'rev 2.06 'Minus Tol
                            Else
                                unitFlatValectorClass.K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcFEAT2TOL_Minus, intIndexCount)), intDecimalPlaces) 'rev 2.06 'Minus Tol
                            End If
                            unitFlatValectorClass.K2113 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcFEAT2TOL_Plus, intIndexCount)), intDecimalPlaces)
                            unitFlatValectorClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcFEAT2TOL_NOM, intIndexCount)), intDecimalPlaces)
                            unitFlatValectorClass.K0001 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcFEAT2TOL_Act, intIndexCount)), intDecimalPlaces)
                            If pcdCmd.Marked = True Then
                                If pcdCmd.Skipped = True Then
                                    If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                        unitFlatValectorClass.K0002 = "255"
                                    Else
                                        unitFlatValectorClass.K0002 = "256"
                                    End If
                                Else
                                    unitFlatValectorClass.K0002 = "0"
                                End If
                            Else
                                If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                    unitFlatValectorClass.K0002 = "255"
                                Else
                                    unitFlatValectorClass.K0002 = "256"
                                End If
                            End If

                            ' The third-row record is added under the same marked-only rule and
                            ' the same abort handling as the records before it.
                            If pcdCmd.Marked = True Then
                                If AddValuesToWeldetroDataList(unitFlatValectorClass) = False Then
                                    SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                                    MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sImproveWeldetroXMLFile") & vbCrLf & gRM.GetString("sSuggestAbort"), "ReadFeatureControlFrameCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    System.Windows.Forms.Application.Exit()
                                End If
                            End If

                            ' When the third-row toggle is itself differential location, another
                            ' pair of datum-component records is built. It repeats the secondary
                            ' and datum logic with "2" appended to each identifier.
                            If pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcFEAT2TOL, 1) = ENUM_FCF_COMMAND.iFCF_DiffLocation Then
                                intDimCounter += 1
                                unitFlatFeator2Class.CmdCounter = intDimCounter
                                unitFlatFeator2Class.CmdType = "FCF_" & pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1)
                                unitFlatFeator2Class.Feat1 = pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL, intIndexCount)
                                unitFlatFeator2Class.Feat2 = ""
                                unitFlatFeator2Class.Feat3 = ""
                                ' Datum name " Y " gives an identifier such as "FCF1.CIR1.Y2". The
                                ' suffix keeps it apart from the "FCF1.CIR1.Y" record built
                                ' earlier in the same pass.
                                unitFlatFeator2Class.PcdId = pcdCmd.ID & "." & unitFlatFeator2Class.Feat1 & "." & CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_DATNAMES, 1)).Trim & "2" 'use Datum as characteristic identifier

                                ' As for secondaryClass, the max tolerance at row 1 is halved into
                                ' a symmetric pair. The nominal and actual come from the same
                                ' sources as the first datum record. Apart from the identifier
                                ' suffix, this record carries the same values as secondaryClass.
                                If minTolShowNeg = 1 Then
                                    unitFlatFeator2Class.K2112 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, 1)) / 2, intDecimalPlaces) 'rev 2.06 'Minus Tol
                                Else
                                    unitFlatFeator2Class.K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, 1)) / 2, intDecimalPlaces) 'rev 2.06 'Minus Tol
                                End If
                                unitFlatFeator2Class.K2113 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, 1)) / 2, intDecimalPlaces) 'rev 2.06 'Plus Tol

                                Select Case CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_DATNAMES, 1)).Trim.ToUpper
                                    Case "X"
                                        unitFlatFeator2Class.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(unitFlatFeator2Class.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_X, 1)), intDecimalPlaces)
                                    Case "Y"
                                        unitFlatFeator2Class.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(unitFlatFeator2Class.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Y, 1)), intDecimalPlaces)
                                    Case "Z"
                                        unitFlatFeator2Class.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(unitFlatFeator2Class.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Z, 1)), intDecimalPlaces)
                                    Case Else
                                        unitFlatFeator2Class.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(unitFlatFeator2Class.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Angle, 1)), intDecimalPlaces)
                                End Select

                                unitFlatFeator2Class.K0001 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcCHARACTERISTIC2, 1)), intDecimalPlaces)
                                If pcdCmd.Marked = True Then
                                    If pcdCmd.Skipped = True Then
                                        If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                            unitFlatFeator2Class.K0002 = "255"
                                        Else
                                            unitFlatFeator2Class.K0002 = "256"
                                        End If
                                    Else
                                        unitFlatFeator2Class.K0002 = "0"
                                    End If
                                Else
                                    If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                        unitFlatFeator2Class.K0002 = "255"
                                    Else
                                        unitFlatFeator2Class.K0002 = "256"
                                    End If
                                End If

                                If pcdCmd.Marked = True Then
                                    If AddValuesToWeldetroDataList(unitFlatFeator2Class) = False Then
                                        SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                                        MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sImproveWeldetroXMLFile") & vbCrLf & gRM.GetString("sSuggestAbort"), "ReadFeatureControlFrameCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        System.Windows.Forms.Application.Exit()
                                    End If

                                End If

                                ' The last record of the third-row pair, the counterpart of
                                ' datumClass. It uses datum name index 2, the max tolerance at the
                                ' current row and the second characteristic field at index 2.
                                intDimCounter += 1
                                unitFlatDatumClass.CmdCounter = intDimCounter
                                unitFlatDatumClass.CmdType = "FCF_" & pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1)
                                unitFlatDatumClass.Feat1 = pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL, intIndexCount)
                                unitFlatDatumClass.Feat2 = ""
                                unitFlatDatumClass.Feat3 = ""
                                ' Datum name index 2 plus "2" gives, for example, "FCF1.CIR1.Z2".
                                unitFlatDatumClass.PcdId = pcdCmd.ID & "." & unitFlatDatumClass.Feat1 & "." & CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_DATNAMES, 2)).Trim & "2" 'use Datum as characteristic identifier

                                If minTolShowNeg = 1 Then
                                    unitFlatDatumClass.K2112 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, intIndexCount)) / 2, intDecimalPlaces) 'rev 2.06 'Minus Tol
                                Else
                                    unitFlatDatumClass.K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, intIndexCount)) / 2, intDecimalPlaces) 'rev 2.06 'Minus Tol
                                End If
                                unitFlatDatumClass.K2113 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, intIndexCount)) / 2, intDecimalPlaces) 'rev 2.06 'Plus Tol
                                Select Case CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_DATNAMES, 2)).Trim.ToUpper
                                    Case "X"
                                        unitFlatDatumClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(unitFlatDatumClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_X, 1)), intDecimalPlaces)
                                    Case "Y"
                                        unitFlatDatumClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(unitFlatDatumClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Y, 1)), intDecimalPlaces)
                                    Case "Z"
                                        unitFlatDatumClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(unitFlatDatumClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Z, 1)), intDecimalPlaces)
                                    Case Else
                                        unitFlatDatumClass.K2101 = FormatDoubleAsString(ConvertStringToDouble(gPcdCmds.Item(unitFlatDatumClass.Feat1).GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Angle, 1)), intDecimalPlaces)
                                End Select
                                ' The actual value is read at the same position as for datumClass,
                                ' so both records of that datum report the same measured value.
                                unitFlatDatumClass.K0001 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcCHARACTERISTIC2, 2)), intDecimalPlaces) 'rev 2.06
                                If pcdCmd.Marked = True Then
                                    If pcdCmd.Skipped = True Then
                                        If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                            unitFlatDatumClass.K0002 = "255"
                                        Else
                                            unitFlatDatumClass.K0002 = "256"
                                        End If
                                    Else
                                        unitFlatDatumClass.K0002 = "0"
                                    End If
                                Else
                                    If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                        unitFlatDatumClass.K0002 = "255"
                                    Else
                                        unitFlatDatumClass.K0002 = "256"
                                    End If
                                End If
                                If pcdCmd.Marked = True Then
                                    If AddValuesToWeldetroDataList(unitFlatDatumClass) = False Then
                                        SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                                        MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sImproveWeldetroXMLFile") & vbCrLf & gRM.GetString("sSuggestAbort"), "ReadFeatureControlFrameCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        System.Windows.Forms.Application.Exit()
                                    End If
                                End If
                            End If
                        End If

                    End If

                    ' A bound-units toggle of 0 produces nothing, since the Then branch is empty.
                    ' Any non-zero value builds one per-unit record for this row, whatever the
                    ' geometry type.
                    If pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcPROFILE_BNDUNITS, 1) = 0 Then
                    Else
                        Dim unitFlatnessTol As classCharacteristicData

                        unitFlatnessTol = New classCharacteristicData
                        intDimCounter += 1
                        unitFlatnessTol.CmdType = "FCF_" & pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1)
                        unitFlatnessTol.Feat1 = pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL, intIndexCount)
                        unitFlatnessTol.Feat2 = ""
                        unitFlatnessTol.Feat3 = ""
                        ' The identifier set here is replaced right below. A toggle of 1 gives a
                        ' ".D" suffix and any other non-zero value gives ".R", so "FCF1.CIR1.D" is
                        ' the identifier that reaches the list for toggle 1.
                        unitFlatnessTol.PcdId = pcdCmd.ID & "." & unitFlatnessTol.Feat1 & ".PERUNIT.FLATNESS"

                        If pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcPROFILE_BNDUNITS, 1) = 1 Then
                            unitFlatnessTol.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".D"
                        Else
                            unitFlatnessTol.PcdId = pcdCmd.ID & "." & primaryClass.Feat1 & ".R"
                        End If

                        ' Values come from fixed positions rather than the current row. The minus
                        ' side is the bound tolerance at index 2, with the sign rule. The plus
                        ' side is the second bound tolerance at index 2, the nominal is the Angle
                        ' field at index 2, and the actual is the profile actual at index 1. Every
                        ' row that reaches this branch therefore writes the same numbers.
                        If minTolShowNeg = 1 Then
                            unitFlatnessTol.K2112 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_PROFILE_BNDTOL, 2)), intDecimalPlaces) 'rev 2.06 'Minus Tol
                        Else
                            unitFlatnessTol.K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_PROFILE_BNDTOL, 2)), intDecimalPlaces) 'rev 2.06 'Minus Tol
                        End If

                        unitFlatnessTol.K2113 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_PROFILE_BNDTOL_2, 2)), intDecimalPlaces) 'rev 2.06 'Plus Tol 'rev2.2.1b
                        unitFlatnessTol.K2101 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Angle, 2)), intDecimalPlaces)
                        unitFlatnessTol.K0001 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_PROFILE_ACTTOL, 1)), intDecimalPlaces)
                        If pcdCmd.Marked = True Then
                            If pcdCmd.Skipped = True Then
                                If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                    unitFlatnessTol.K0002 = "255"
                                Else
                                    unitFlatnessTol.K0002 = "256"
                                End If
                            Else
                                unitFlatnessTol.K0002 = "0"
                            End If
                        Else
                            If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                unitFlatnessTol.K0002 = "255"
                            Else
                                unitFlatnessTol.K0002 = "256"
                            End If
                        End If
                        If pcdCmd.Marked = True Then
                            If AddValuesToWeldetroDataList(unitFlatnessTol) = False Then
                                SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                                MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sImproveWeldetroXMLFile") & vbCrLf & gRM.GetString("sSuggestAbort"), "ReadFeatureControlFrameCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                System.Windows.Forms.Application.Exit()
                            End If
                        End If
                    End If

                    ' Flatness commands get one more record when the key-in conversion field, read
                    ' at index 0, equals "YES" in any letter case. The value is cast to String
                    ' before ToUpper, so the comparison is on text.
                    If pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1) = ENUM_FCF_COMMAND.iFCF_Plane Then
                        Dim keyinext As String = CType(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_Keyin_Convert_to_Profile, 0), String)
                        If keyinext.ToUpper = "YES" Then

                            Dim unitKeyintol As classCharacteristicData

                            unitKeyintol = New classCharacteristicData
                            intDimCounter += 1                              'integer conter of the pcd dimension commands
                            unitKeyintol.CmdType = "FCF_" & pcdCmd.GetToggleValue(ENUM_FIELD_TYPES.iFIELD_fcGEO_TYPE, 1)
                            unitKeyintol.Feat1 = pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL, intIndexCount)
                            unitKeyintol.Feat2 = ""
                            unitKeyintol.Feat3 = ""
                            ' The identifier always ends ".PERUNIT.FLATNESS". This branch never
                            ' changes it.
                            unitKeyintol.PcdId = pcdCmd.ID & "." & unitKeyintol.Feat1 & ".PERUNIT.FLATNESS"

                            ' All four values come from index 2 of the ordinary tolerance, nominal
                            ' and characteristic fields, not from the current row. A command with
                            ' several feature rows therefore repeats the same numbers for each
                            ' row.
                            If minTolShowNeg = 1 Then
                                unitKeyintol.K2112 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMINTOL, 2)), intDecimalPlaces) 'rev 2.06 'Minus Tol
                            Else
                                unitKeyintol.K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMINTOL, 2)), intDecimalPlaces) 'rev 2.06 'Minus Tol
                            End If

                            unitKeyintol.K2113 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcMAXTOL, 2)), intDecimalPlaces) 'rev 2.06 'Plus Tol 'rev2.2.1b
                            unitKeyintol.K2101 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcNOMINAL_VALUE, 2)), intDecimalPlaces)
                            unitKeyintol.K0001 = FormatDoubleAsString(ConvertStringToDouble(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.iFIELD_fcCHARACTERISTIC, 2)), intDecimalPlaces)
                            If pcdCmd.Marked = True Then
                                If pcdCmd.Skipped = True Then
                                    If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                        unitKeyintol.K0002 = "255"
                                    Else
                                        unitKeyintol.K0002 = "256"
                                    End If
                                Else
                                    unitKeyintol.K0002 = "0"
                                End If
                            Else
                                If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                    unitKeyintol.K0002 = "255"
                                Else
                                    unitKeyintol.K0002 = "256"
                                End If
                            End If
                            ' Same marked-only add and abort path as every other record of the
                            ' row.
                            If pcdCmd.Marked = True Then
                                If AddValuesToWeldetroDataList(unitKeyintol) = False Then
                                    SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                                    MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sImproveWeldetroXMLFile") & vbCrLf & gRM.GetString("sSuggestAbort"), "ReadFeatureControlFrameCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    System.Windows.Forms.Application.Exit()
                                End If

                            End If
                        End If
                    End If

                    ' Moving to the next row only after all optional records are handled fixes the
                    ' order in which one row's records reach the list. The order is main, first
                    ' datum, second datum, third row, third-row datum pair, per-unit, then key-in.
                    intIndexCount += 1
                Loop
            End If

        Catch ex As Exception
            ' The exception message goes to the status bar and to a dialog titled with the method
            ' name. The bare Throw then rethrows the same exception with its original stack trace,
            ' so the caller still sees the failure.
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " + ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "ReadFeatureControlFrameCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw 'new rev 2.3.0 - Writes actual error messages to the log
        End Try

    End Sub
End Class
