' Copies the value of one PC-DMIS trace-field command into the Weldetro data that the form shares
' with its other parts. The tag name and value are read from the command. A WELDETRO tag with
' value E marks the run as completed and successful. A FILENAME tag records the file name. Tags
' beginning K1, K2 or K0 go to the part data or to the first characteristics record. A K tag is
' written only when KeyFieldSettings knows it and gives its source as TRACE. Any error is shown on
' the PC-DMIS status bar and in a message box, then rethrown to the caller.
Option Strict On
Option Explicit On
Imports PCDLRN
Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
    Inherits Form

#Region "Global Variables"
#End Region

#Region "Command Handlers"
    ''' <summary>
    ''' Runs once per trace command and returns nothing; its result is the side effect on the flags,
    ''' gWeldetroFullFileNameFromTrace or gWeldetroDataList. Each call handles one tag only, so a
    ''' value can be overwritten by a later trace command with the same tag. An empty tag name
    ''' matches no branch and changes nothing.
    ''' </summary>
    Private Sub ReadTraceFieldCommand(ByVal pcdCmd As PCDLRN.Command)
        ' Filled by the prefix block that matches, if any. Each block does its own Search, so no
        ' stale lookup carries over from one block to the next.
        Dim keyFieldData As classKeyField
        Dim strTraceField As String
        Dim strTraceValue As String

        ' The whole body is wrapped so that any failure is reported to the operator before it goes
        ' back to the caller. This includes a failing lookup or a missing first characteristics
        ' record.
        Try
            ' The tag name is compared case-sensitively below, except for FILENAME. A tag typed as
            ' "weldetro" or "k1001" is not recognised.
            strTraceField = pcdCmd.GetText(PCDLRN.ENUM_FIELD_TYPES.F_TEXT, 0)
            ' Index 0 is used for both the text and the value fields, so only the first entry of
            ' each field is read.
            strTraceValue = pcdCmd.GetText(PCDLRN.ENUM_FIELD_TYPES.F_VALUE, 0)

            ' The WELDETRO tag is a control marker, not a key field. Only the value "E" counts, and it
            ' sets both flags together. Any other value is ignored and leaves earlier flags as
            ' they were.
            If strTraceField = "WELDETRO" Then
                ' The value is compared exactly: "e" or "E " does not set the flags.
                Select Case strTraceValue
                    Case "E" '--- successful execution
                        ' Both flags are only ever set to True here. Resetting them for a new run
                        ' has to happen elsewhere.
                        bExecutionIsCompleted = True
                        bSuccessfulExecution = True
                    Case Else
                        '--- nothing to do
                End Select
            Else
                ' UCase makes this check case-insensitive, unlike every other tag test in this
                ' method. After the file name is stored, execution falls through to the K-prefix
                ' checks, but these cannot match a name that starts with F.
                If UCase(strTraceField) = "FILENAME" Then
                    gWeldetroFullFileNameFromTrace = strTraceValue
                End If

                '/// get setting values for this trace text tag
                If strTraceField.StartsWith("K1", StringComparison.Ordinal) Then
                    ' Only a tag listed in KeyFieldSettings can be stored. If Search returns
                    ' Nothing, nothing is written and control falls through to the K2 and K0
                    ' checks, which cannot match a K1 tag.
                    keyFieldData = gWeldetroDataList.KeyFieldSettings.Search(strTraceField)

                    '--- check whether this trace text tag is set for "trace"-command or dialog box
                    If Not keyFieldData Is Nothing Then
                        ' The comparison is exact and case-sensitive. A key field whose WhereFrom
                        ' is anything other than "TRACE" is skipped here, even though the tag name
                        ' is valid.
                        If keyFieldData.WhereFrom = "TRACE" Then
                            ' Only the K1 tags listed below have a target property. A tag such as
                            ' "K1006" that passes the settings check matches no Case, so nothing
                            ' is stored, yet the Exit Sub below still runs.
                            Select Case strTraceField
                                Case "K1001"
                                    ' Example: a tag "K1001" with value "ABC", listed with
                                    ' WhereFrom "TRACE", sets PartData.K1001 to "ABC" and the
                                    ' method then returns. The value is always stored as the raw
                                    ' string from the command, with no trimming or conversion.
                                    gWeldetroDataList.PartData.K1001 = strTraceValue
                                Case "K1002"
                                    gWeldetroDataList.PartData.K1002 = strTraceValue
                                Case "K1003"
                                    gWeldetroDataList.PartData.K1003 = strTraceValue
                                Case "K1004"
                                    gWeldetroDataList.PartData.K1004 = strTraceValue
                                Case "K1005"
                                    gWeldetroDataList.PartData.K1005 = strTraceValue
                                Case "K1007"
                                    gWeldetroDataList.PartData.K1007 = strTraceValue
                                Case "K1022"
                                    gWeldetroDataList.PartData.K1022 = strTraceValue
                                Case "K1041"
                                    gWeldetroDataList.PartData.K1041 = strTraceValue
                                Case "K1042"
                                    gWeldetroDataList.PartData.K1042 = strTraceValue
                                Case "K1053"
                                    gWeldetroDataList.PartData.K1053 = strTraceValue
                                Case "K1081"
                                    gWeldetroDataList.PartData.K1081 = strTraceValue
                                Case "K1082"
                                    gWeldetroDataList.PartData.K1082 = strTraceValue
                                Case "K1085"
                                    gWeldetroDataList.PartData.K1085 = strTraceValue
                                Case "K1086"
                                    gWeldetroDataList.PartData.K1086 = strTraceValue
                                Case "K1087"
                                    gWeldetroDataList.PartData.K1087 = strTraceValue
                                Case "K1100"
                                    gWeldetroDataList.PartData.K1100 = strTraceValue
                                Case "K1101"
                                    gWeldetroDataList.PartData.K1101 = strTraceValue
                                Case "K1103"
                                    gWeldetroDataList.PartData.K1103 = strTraceValue
                                Case "K1201"
                                    gWeldetroDataList.PartData.K1201 = strTraceValue
                                Case "K1202"
                                    gWeldetroDataList.PartData.K1202 = strTraceValue
                                Case "K1203"
                                    gWeldetroDataList.PartData.K1203 = strTraceValue
                                Case "K1206"
                                    gWeldetroDataList.PartData.K1206 = strTraceValue
                                Case "K1209"
                                    gWeldetroDataList.PartData.K1209 = strTraceValue
                                Case "K1231"
                                    gWeldetroDataList.PartData.K1231 = strTraceValue
                                Case "K1232"
                                    gWeldetroDataList.PartData.K1232 = strTraceValue
                                Case "K1303"
                                    gWeldetroDataList.PartData.K1303 = strTraceValue
                                Case "K1343"
                                    gWeldetroDataList.PartData.K1343 = strTraceValue
                                Case "K1344"
                                    gWeldetroDataList.PartData.K1344 = strTraceValue
                                Case "K1802"
                                    gWeldetroDataList.PartData.K1802 = strTraceValue
                                Case "K1900"
                                    gWeldetroDataList.PartData.K1900 = strTraceValue
                            End Select
                            ' This return skips the K2 and K0 blocks. Those blocks could not match
                            ' a K1 tag anyway, so it only saves their prefix tests.
                            Exit Sub
                        End If
                    End If
                End If

                If strTraceField.StartsWith("K2", StringComparison.Ordinal) Then
                    ' This is the same lookup and TRACE rule as for K1 tags. The target here,
                    ' though, is the characteristics data rather than the part data.
                    keyFieldData = gWeldetroDataList.KeyFieldSettings.Search(strTraceField)

                    '--- check whether this trace text tag is set for "trace"-command or dialog box
                    If Not keyFieldData Is Nothing Then
                        If keyFieldData.WhereFrom = "TRACE" Then
                            ' Unlisted K2 tags that pass the settings check are silently ignored,
                            ' as in the K1 block.
                            Select Case strTraceField
                                Case "K2001"
                                    ' Every K2 value goes into the entry at index 0 only, so a
                                    ' trace command cannot address any later characteristic. If
                                    ' the collection has no entry at index 0, the resulting
                                    ' exception is handled by the Catch below.
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2001 = strTraceValue
                                Case "K2002"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2002 = strTraceValue
                                Case "K2003"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2003 = strTraceValue
                                Case "K2004"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2004 = strTraceValue
                                Case "K2005"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2005 = strTraceValue
                                Case "K2006"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2006 = strTraceValue
                                Case "K2007"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2007 = strTraceValue
                                Case "K2009"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2009 = strTraceValue
                                Case "K2015"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2015 = strTraceValue
                                Case "K2016"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2016 = strTraceValue
                                Case "K2043"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2043 = strTraceValue
                                Case "K2060"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2060 = strTraceValue
                                Case "K2061"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2061 = strTraceValue
                                Case "K2092"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2092 = strTraceValue
                                Case "K2093"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2093 = strTraceValue
                                Case "K2202"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2202 = strTraceValue
                                Case "K2205"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2205 = strTraceValue
                                Case "K2211"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2211 = strTraceValue
                                Case "K2212"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2212 = strTraceValue
                                Case "K2213"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2213 = strTraceValue
                                Case "K2220"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2220 = strTraceValue
                                Case "K2221"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2221 = strTraceValue
                                Case "K2222"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2222 = strTraceValue
                                Case "K2301"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2301 = strTraceValue
                                Case "K2302"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2302 = strTraceValue
                                Case "K2303"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2303 = strTraceValue
                                Case "K2311"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2311 = strTraceValue
                                Case "K2312"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2312 = strTraceValue
                                Case "K2320"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2320 = strTraceValue
                                Case "K2401"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2401 = strTraceValue
                                Case "K2402"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2402 = strTraceValue
                                Case "K2403"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2403 = strTraceValue
                                Case "K2404"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2404 = strTraceValue
                                Case "K2406"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2406 = strTraceValue
                                Case "K2407"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2407 = strTraceValue
                                Case "K2408"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2408 = strTraceValue
                                Case "K2409"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2409 = strTraceValue
                                Case "K2410"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2410 = strTraceValue
                                Case "K2411"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2411 = strTraceValue
                                Case "K2415"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2415 = strTraceValue
                                Case "K2440"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2440 = strTraceValue
                                Case "K2505"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2505 = strTraceValue
                                Case "K2506"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2506 = strTraceValue
                                Case "K2630"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2630 = strTraceValue
                                Case "K2900"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K2900 = strTraceValue
                            End Select
                            ' This returns early after a K2 tag has been handled, whether or not a
                            ' Case matched.
                            Exit Sub
                        End If
                    End If
                End If

                ' K0 tags are checked last. Like K2 tags, they write to the first characteristics
                ' entry, not to the part data.
                If strTraceField.StartsWith("K0", StringComparison.Ordinal) Then
                    keyFieldData = gWeldetroDataList.KeyFieldSettings.Search(strTraceField)

                    '--- check whether this trace text tag is set for "trace"-command or dialog box
                    If Not keyFieldData Is Nothing Then
                        If keyFieldData.WhereFrom = "TRACE" Then
                            ' Only the K0 numbers listed below are stored. Other K0 tags that pass
                            ' the settings check change nothing.
                            Select Case strTraceField
                                Case "K0005"
                                    ' Same rule as the K2 block: only the entry at index 0 is
                                    ' updated, and the value is kept as the plain string read from
                                    ' the command.
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0005 = strTraceValue
                                Case "K0006"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0006 = strTraceValue
                                Case "K0007"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0007 = strTraceValue
                                Case "K0008"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0008 = strTraceValue
                                Case "K0009"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0009 = strTraceValue
                                Case "K0010"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0010 = strTraceValue
                                Case "K0011"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0011 = strTraceValue
                                Case "K0012"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0012 = strTraceValue
                                Case "K0013"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0013 = strTraceValue
                                Case "K0014"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0014 = strTraceValue
                                Case "K0015"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0015 = strTraceValue
                                Case "K0016"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0016 = strTraceValue
                                Case "K0017"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0017 = strTraceValue
                                Case "K0020"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0020 = strTraceValue
                                Case "K0021"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0021 = strTraceValue
                                Case "K0053"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0053 = strTraceValue
                                Case "K0054"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0054 = strTraceValue
                                Case "K0055"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0055 = strTraceValue
                                Case "K0056"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0056 = strTraceValue
                                Case "K0057"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0057 = strTraceValue
                                Case "K0058"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0058 = strTraceValue
                                Case "K0059"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0059 = strTraceValue
                                Case "K0060"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0060 = strTraceValue
                                Case "K0061"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0061 = strTraceValue
                                Case "K0062"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0062 = strTraceValue
                                Case "K0063"
                                    gWeldetroDataList.CharacteristicsData.Item(0).K0063 = strTraceValue
                            End Select
                            ' This is the last branch, so this return and falling off the end of
                            ' the method give the same result.
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The status bar message comes first, so the error text reaches PC-DMIS even before
            ' the operator closes the dialog below.
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " + ex.Message)
            ' MessageBox.Show is modal. The rethrow below does not happen until the operator
            ' clicks OK, and the calling command handler waits until then.
            MessageBox.Show(My.Application.Info.AssemblyName + vbCrLf + vbCrLf + ex.Message, "ReadTraceFieldCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A bare Throw passes on the original exception with its stack trace. The caller still
            ' sees the failure even though it has already been reported here.
            Throw
        End Try
    End Sub
#End Region

End Class
