' Two form callbacks turn a PCDLRN measurement command into a classCharacteristicData record and
' pass it to AddValuesToWeldetroDataList. Both do work only when the shared gPcdDimOutputOption is
' DIM_BOTH_TO_REPORT_AND_STATS or DIM_STATS_WITHOUT_REPORT. ReadOtherLegacyDimensionCommand sets
' that option from the command itself and reads the ID and feature names from its fields.
' ReadLocationAxisCommand instead reads the option, gPcdDimId and gPcdFeat1 to gPcdFeat3 from
' shared form state. Each record holds tolerance, nominal, measured and comment values formatted
' to intDecimalPlaces, plus a K0002 attribute taken from the Marked and Skipped flags. Only marked
' commands are stored, and a rejected store shows an error and asks the application to exit.
Imports PCDLRN
Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#End Region

#Region " PCdmis Callback Functions "

    ''' <summary>
    ''' Extracts the data relative to the acquisition of a location in a particular axis.
    ''' </summary>
    Private Sub ReadLocationAxisCommand(ByVal pcdCmd As PCDLRN.Command)
        ' Any exception in the body is reported to the status bar and a message box, then
        ' rethrown.
        Try

            ' logWriter is optional, so every write is guarded against Nothing.
            If logWriter IsNot Nothing Then
                logWriter.WriteLine("Calling ReadLocationAxisCommand()...")
            End If

            ' The output option is not read from pcdCmd here; it holds whatever value was last
            ' assigned to the shared field, for example by ReadOtherLegacyDimensionCommand. With
            ' DIM_REPORT_WITHOUT_STATS or DIM_NO_OUTPUT nothing is counted or recorded.
            If gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_BOTH_TO_REPORT_AND_STATS Or gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_STATS_WITHOUT_REPORT Then

                ' D1, D2 and D3 average-circle commands leave before intDimCounter is incremented,
                ' so they add no record and are not counted.
                If pcdCmd.Type = ENUM_COMMANDS.AVG_CIR_D1_COMMAND Or pcdCmd.Type = ENUM_COMMANDS.AVG_CIR_D2_COMMAND Or pcdCmd.Type = ENUM_COMMANDS.AVG_CIR_D3_COMMAND Then
                    Exit Sub
                End If

                ' The counter rises for every command that passes the filters, whether or not it
                ' is later marked and stored.
                intDimCounter += 1

                Dim myCharacteristicData As New classCharacteristicData
                With myCharacteristicData

                    '-> Kopfdaten ermitteln

                    .CmdType = CStr(pcdCmd.Type)

                    ' The identifier is the shared dimension ID plus a suffix chosen by command
                    ' type. For example, gPcdDimId "LOC1" with LOCATION_X_COMMAND gives "LOC1.X".
                    ' AVG_CIR_T_COMMAND maps to ".DF" rather than ".T", and any unlisted type gets
                    ' ".UnKnown".
                    Select Case pcdCmd.Type
                        Case ENUM_COMMANDS.LOCATION_X_COMMAND
                            .PcdId = gPcdDimId & ".X"
                        Case ENUM_COMMANDS.LOCATION_Y_COMMAND
                            .PcdId = gPcdDimId & ".Y"
                        Case ENUM_COMMANDS.LOCATION_Z_COMMAND
                            .PcdId = gPcdDimId & ".Z"
                        Case ENUM_COMMANDS.LOCATION_D_COMMAND
                            .PcdId = gPcdDimId & ".D"
                        Case ENUM_COMMANDS.LOCATION_R_COMMAND
                            .PcdId = gPcdDimId & ".R"
                        Case ENUM_COMMANDS.LOCATION_A_COMMAND
                            .PcdId = gPcdDimId & ".A"
                        Case ENUM_COMMANDS.LOCATION_L_COMMAND
                            .PcdId = gPcdDimId & ".L"
                        Case ENUM_COMMANDS.LOCATION_H_COMMAND
                            .PcdId = gPcdDimId & ".H"
                        Case ENUM_COMMANDS.LOCATION_V_COMMAND
                            .PcdId = gPcdDimId & ".V"
                        Case ENUM_COMMANDS.LOCATION_PR_COMMAND
                            .PcdId = gPcdDimId & ".PR"
                        Case ENUM_COMMANDS.LOCATION_PA_COMMAND
                            .PcdId = gPcdDimId & ".PA"
                        Case ENUM_COMMANDS.LOCATION_PD_COMMAND
                            .PcdId = gPcdDimId & ".PD"
                        Case ENUM_COMMANDS.LOCATION_FL_COMMAND
                            .PcdId = gPcdDimId & ".FL"
                        Case ENUM_COMMANDS.LOCATION_T_COMMAND
                            .PcdId = gPcdDimId & ".T"
                        Case ENUM_COMMANDS.LOCATION_RN_COMMAND
                            .PcdId = gPcdDimId & ".RN"
                        Case ENUM_COMMANDS.LOCATION_RS_COMMAND
                            .PcdId = gPcdDimId & ".RS"
                        Case ENUM_COMMANDS.LOCATION_RT_COMMAND
                            .PcdId = gPcdDimId & ".RT"
                        Case ENUM_COMMANDS.LOCATION_S_COMMAND
                            .PcdId = gPcdDimId & ".S"
                        Case ENUM_COMMANDS.LOCATION_ST_COMMAND
                            .PcdId = gPcdDimId & ".ST"

                        Case ENUM_COMMANDS.TOTAL_RUNOUT_MASTER_COMMAND
                            .PcdId = gPcdDimId & ".TOTAL RUNOUT"

                        Case ENUM_COMMANDS.AVG_CIR_X_COMMAND
                            .PcdId = gPcdDimId & ".X"
                        Case ENUM_COMMANDS.AVG_CIR_Y_COMMAND
                            .PcdId = gPcdDimId & ".Y"
                        Case ENUM_COMMANDS.AVG_CIR_Z_COMMAND
                            .PcdId = gPcdDimId & ".Z"
                        Case ENUM_COMMANDS.AVG_CIR_T_COMMAND
                            .PcdId = gPcdDimId & ".DF"
                        Case ENUM_COMMANDS.AVG_CIR_TP_COMMAND
                            .PcdId = gPcdDimId & ".TP"
                        Case ENUM_COMMANDS.AVG_CIR_PR_COMMAND
                            .PcdId = gPcdDimId & ".PR"
                        Case ENUM_COMMANDS.AVG_CIR_PA_COMMAND
                            .PcdId = gPcdDimId & ".PA"
                        Case ENUM_COMMANDS.AVG_CIR_FL_COMMAND
                            .PcdId = gPcdDimId & ".FL"
                        Case ENUM_COMMANDS.AVG_CIR_RN_COMMAND
                            .PcdId = gPcdDimId & ".RN"
                        Case ENUM_COMMANDS.AVG_CIR_D1_COMMAND
                            .PcdId = gPcdDimId & ".D1"
                        Case ENUM_COMMANDS.AVG_CIR_D2_COMMAND
                            .PcdId = gPcdDimId & ".D2"
                        Case ENUM_COMMANDS.AVG_CIR_D3_COMMAND
                            .PcdId = gPcdDimId & ".D3"
                        Case ENUM_COMMANDS.AVG_CIR_DD_COMMAND
                            .PcdId = gPcdDimId & ".DD"
                        Case ENUM_COMMANDS.AVG_CIR_LD_COMMAND
                            .PcdId = gPcdDimId & ".LD"
                        Case ENUM_COMMANDS.AVG_CIR_LF_COMMAND
                            .PcdId = gPcdDimId & ".LF"
                        Case ENUM_COMMANDS.AVG_CIR_ST_COMMAND
                            .PcdId = gPcdDimId & ".ST"
                        Case ENUM_COMMANDS.AVG_CIR_WD_COMMAND
                            .PcdId = gPcdDimId & ".WD"
                        Case ENUM_COMMANDS.AVG_CIR_WF_COMMAND
                            .PcdId = gPcdDimId & ".WF"

                        Case Else
                            .PcdId = gPcdDimId & ".UnKnown"
                    End Select

                    ' Feature names come from shared fields here, while
                    ' ReadOtherLegacyDimensionCommand reads them from the command's device field
                    ' properties.
                    .Feat1 = gPcdFeat1
                    .Feat2 = gPcdFeat2
                    .Feat3 = gPcdFeat3

                    ' Flushing after each command keeps the log current even if the run ends
                    ' abruptly.
                    If logWriter IsNot Nothing Then
                        logWriter.WriteLine("Current CmdType = " & pcdCmd.Type.ToString)
                        logWriter.WriteLine("Current PcdId = " & .PcdId)
                        logWriter.Flush()
                    End If

                    ' The outer tolerance is used unchanged when minTolShowNeg is 1 and negated
                    ' otherwise. For example, a field value of 0.05 with minTolShowNeg 0 gives
                    ' -0.05, formatted to intDecimalPlaces.
                    If minTolShowNeg = 1 Then
                        .K2112 = FormatDoubleAsString(ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.OUTER_TOLERANCE_FIELD))), intDecimalPlaces)
                    Else
                        .K2112 = FormatDoubleAsString(-1.0R * ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.OUTER_TOLERANCE_FIELD))), intDecimalPlaces)
                    End If
                    ' Nominal and measured values go through the same path: field text is
                    ' converted to Double and then formatted back to a string with
                    ' intDecimalPlaces.
                    .K2113 = FormatDoubleAsString(ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.NOMINAL_FIELD))), intDecimalPlaces)
                    .K2101 = FormatDoubleAsString(ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.MEASURED_FIELD))), intDecimalPlaces)

                    ' For AVG_CIR_TP_COMMAND the K0001 value comes from the user note field. Every
                    ' other type reads the comment field, and the text is converted and formatted
                    ' as a number.
                    If pcdCmd.Type = ENUM_COMMANDS.AVG_CIR_TP_COMMAND Then
                        .K0001 = FormatDoubleAsString(ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.USER_NOTE_STRING_FIELD))), intDecimalPlaces)
                    Else
                        .K0001 = FormatDoubleAsString(ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.COMMENT_STRING_FIELD))), intDecimalPlaces)
                    End If

                    ' A marked command that is not skipped gets attribute "0". A skipped or
                    ' unmarked command gets "255" under the A_255 setting and "256" under any
                    ' other setting.
                    If pcdCmd.Marked Then
                        If pcdCmd.Skipped Then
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

                ' Only marked commands are stored. An unmarked command's record, including its 255
                ' or 256 attribute, is built and then discarded.
                If pcdCmd.Marked Then
                    ' A False result from the store is treated as fatal. The status bar and a
                    ' modal message box report it, then Application.Exit requests shutdown, and
                    ' this method still returns normally afterwards.
                    If Not AddValuesToWeldetroDataList(myCharacteristicData) Then
                        SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                        MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & _
                                        gRM.GetString("sImproveWeldetroXMLFile") & " " & vbCrLf & _
                                        gRM.GetString("sSuggestAbort"), "ReadLocationAxisCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        System.Windows.Forms.Application.Exit()
                    End If
                End If

            End If

        Catch ex As Exception
            ' Throw without an argument keeps the original stack trace for the caller after the
            ' user has seen the message.
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "ReadLocationAxisCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Extract those measurement results that are not handled by the more specialized callback functions.
    ''' </summary>
    Private Sub ReadOtherLegacyDimensionCommand(ByVal pcdCmd As PCDLRN.Command)
        Try
            ' This method decides the shared output option from the command's own text. "BOTH",
            ' "STATS", "REPORT" and "NONE" map to their options, and any other text, including
            ' different casing, falls back to DIM_BOTH_TO_REPORT_AND_STATS. The value stays in
            ' gPcdDimOutputOption after this method ends, where ReadLocationAxisCommand reads it.
            Dim myFieldString As String = pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.GEOMETRY_FIELD_PROPERTIES_FIELD).ToString
            If myFieldString = "BOTH" Then
                gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_BOTH_TO_REPORT_AND_STATS
            ElseIf myFieldString = "STATS" Then
                gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_STATS_WITHOUT_REPORT
            ElseIf myFieldString = "REPORT" Then
                gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_REPORT_WITHOUT_STATS
            ElseIf myFieldString = "NONE" Then
                gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_NO_OUTPUT
            Else
                gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_BOTH_TO_REPORT_AND_STATS
            End If

            ' For example, "REPORT" gives DIM_REPORT_WITHOUT_STATS, so the counter is unchanged
            ' and no record is built.
            If gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_BOTH_TO_REPORT_AND_STATS Or gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_STATS_WITHOUT_REPORT Then
                intDimCounter += 1

                Dim myCharacteristicData As New classCharacteristicData
                With myCharacteristicData

                    '-> Kopfdaten ermitteln
                    .CmdType = CStr(pcdCmd.Type)
                    ' The identifier joins the command ID and whatever text the features
                    ' assignment field holds. For example, ID "DIM5" with field text "X" gives
                    ' "DIM5.X".
                    .PcdId = pcdCmd.ID & "." & pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.GEOMETRY_FEATURES_ASSIGNMENT_FIELD)

                    ' Feature names are read from indices 1 to 3 of the device field properties
                    ' field, not from the shared gPcdFeat fields used by ReadLocationAxisCommand.
                    .Feat1 = CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.DEVICE_FIELD_PROPERTIES_FIELD, 1))
                    .Feat2 = CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.DEVICE_FIELD_PROPERTIES_FIELD, 2))
                    .Feat3 = CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.DEVICE_FIELD_PROPERTIES_FIELD, 3))

                    ' The sign rule matches ReadLocationAxisCommand: the tolerance is negated
                    ' unless minTolShowNeg is 1.
                    If minTolShowNeg = 1 Then
                        .K2112 = FormatDoubleAsString(ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.OUTER_TOLERANCE_FIELD))), intDecimalPlaces)
                    Else
                        .K2112 = FormatDoubleAsString(-1.0R * ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.OUTER_TOLERANCE_FIELD))), intDecimalPlaces)
                    End If

                    .K2113 = FormatDoubleAsString(ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.NOMINAL_FIELD))), intDecimalPlaces)
                    .K2101 = FormatDoubleAsString(ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.MEASURED_FIELD))), intDecimalPlaces)

                    ' Unlike ReadLocationAxisCommand, there is no special case for the user note
                    ' field here; K0001 always comes from the comment field.
                    .K0001 = FormatDoubleAsString(ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.COMMENT_STRING_FIELD))), intDecimalPlaces)

                    ' A marked command that was not skipped gets attribute "0". A skipped or
                    ' unmarked command gets "255" or "256", depending on the interface Attribute
                    ' setting.
                    If pcdCmd.Marked Then
                        If pcdCmd.Skipped Then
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

                ' As in ReadLocationAxisCommand, only marked commands reach the store, and a
                ' rejected record leads to an error message and an exit request.
                If pcdCmd.Marked Then
                    If Not AddValuesToWeldetroDataList(myCharacteristicData) Then
                        SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                        MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & _
                                        gRM.GetString("sImproveWeldetroXMLFile") & " " & vbCrLf & _
                                        gRM.GetString("sSuggestAbort"), "ReadOtherLegacyDimensionCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        System.Windows.Forms.Application.Exit()
                    End If
                End If

            End If

        Catch ex As Exception
            ' The exception is shown to the user and then rethrown unchanged, so the caller still
            ' sees the failure.
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "ReadOtherLegacyDimensionCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try

    End Sub


#End Region

End Class
