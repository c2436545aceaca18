' Maps PC-DMIS command types to entries in two predefined-value lists, and connects the form to a
' PC-DMIS automation session. fctSelectTypeOfLimit and fctGetK2009Value follow the same steps:
' load a language-specific XML list (K2120 or K2009) from the predefined-value folder, turn the
' command type into a key through a fixed table, and return the first matching entry as "Value |
' Description". A command type arrives as a string, either a numeric PCDLRN.OBTYPE code or an
' "FCF_n" label, and each form has its own table. InitializePcdmisObjects fills the shared gPcd*
' globals from the active part program and reports each failure in a message box.
Option Compare Text

Imports System.Windows.Forms.ListView
Imports System.Resources
Imports System.IO
Imports System.ComponentModel
Imports WeldetroKeyConfig.modGlobalDeclarations
Imports WeldetroKeyConfig.modPcdFunction
Imports WeldetroKeyConfig.clsWeldetroTools
Imports PcdWeldetro_ObjectLibrary
Imports PcdWeldetro_ObjectLibrary.CollectionWeldetroPcdCommands

Partial Public Class frmMain
    Inherits Form

#Region "PcdmisDeclarations"
#End Region

#Region "PcdmisCodes"
    ''' <summary>
    ''' Return the limit type entry (K2120) for the given command type.
    ''' </summary>
    Public Function fctSelectTypeOfLimit(cmdType As String) As String
        ' strType is a String, but the case branches assign Integer literals, so it holds "1" or
        ' "2" by implicit conversion, and that text becomes the Search key.
        Dim strType As String
        Dim strQDefinedFieldContentFile As String
        Dim objDefinedFieldContent As classDefinedFieldContent
        ' The empty collection created here is replaced by the deserialized one, so it only
        ' ensures the variable is never Nothing before that assignment.
        Dim collDefinedFieldContents As CollectionDefinedFieldContents = New CollectionDefinedFieldContents

        'Get the path and filename from where the xml defined field contents should be read.
        strQDefinedFieldContentFile = My.Settings.strPredefinedValuePath & "\K2120." & gsLanguage & ".xml"
        'Read the list of xml defined field contents from the file with given path and filename
        ' all defined field contents into the collection.
        collDefinedFieldContents = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strQDefinedFieldContentFile)

        ' Contains is an ordinal, case-sensitive .NET call that Option Compare Text does not
        ' affect, so only an uppercase "FCF_" prefix reaches the label table. Every other string
        ' goes to the numeric conversion and must hold a number.
        If Not cmdType.Contains("FCF_") Then

            ' The string is converted to its number and compared with OBTYPE codes written as
            ' integers. For example, "1112" matches Case 1112 and gives key "2", while "1007"
            ' gives key "1".
            Select Case CType(cmdType, PCDLRN.OBTYPE)
                Case 1108, 1109
                    strType = 1

                Case 1106, 1107
                    strType = 1

                Case 1007
                    strType = 1

                Case 1112
                    strType = 2

                Case 1117
                    strType = 2

                Case 1101
                    strType = 2

                Case 1114
                    strType = 2

                Case 1111
                    strType = 2

                Case 1116
                    strType = 2

                Case 1005
                    strType = 1

                Case 1102
                    strType = 2

                Case 1018
                    strType = 2

                Case 1017
                    strType = 1

                Case 1113
                    strType = 1

                Case 1012
                    strType = 1

                Case 1010
                    strType = 1

                Case 1104
                    strType = 2

                Case 1013
                    strType = 1

                Case 1103
                    strType = 2

                Case 1009
                    strType = 1

                Case 1105
                    strType = 1

                Case 1118
                    strType = 1

                Case 1006
                    strType = 1

                Case 1019
                    strType = 2

                Case 1016
                    strType = 1

                Case 1014
                    strType = 1

                Case 1015
                    strType = 1

                Case 1100
                    strType = 2

                Case 1020
                    strType = 2

                Case 1115
                    strType = 2

                Case 1008
                    strType = 1

                Case 1110
                    strType = 2

                Case 1214
                    strType = 1

                Case 1215
                    strType = 1

                Case 1216
                    strType = 1

                Case 1205
                    strType = 1

                Case 1206
                    strType = 1

                Case 1209
                    strType = 2

                Case 1217
                    strType = 2

                Case 1210
                    strType = 1

                Case 1212
                    strType = 1

                Case 1208
                    strType = 1

                Case 1207
                    strType = 1

                Case 1218
                    strType = 2

                Case 1219
                    strType = 2

                Case 1211
                    strType = 1

                Case 1213
                    strType = 1

                Case 1202
                    strType = 1

                Case 1203
                    strType = 1

                Case 1204
                    strType = 1

                Case 1002
                    strType = 1

                Case 1003
                    strType = 1

                Case 1004
                    strType = 1

                ' Codes not listed fall back to key 1, the same key most listed codes use.
                Case Else
                    strType = 1
            End Select
        Else
            ' Under Option Compare Text these comparisons ignore case, and each Case compares the
            ' whole string, so "FCF_1" never matches "FCF_10".
            Select Case cmdType
                Case "FCF_1"
                    strType = 1

                Case "FCF_2"
                    strType = 2

                Case "FCF_3"
                    strType = 1

                Case "FCF_4"
                    strType = 1

                Case "FCF_5"
                    strType = 2

                Case "FCF_6"
                    strType = 2

                Case "FCF_7"
                    strType = 2

                Case "FCF_8"
                    strType = 2

                Case "FCF_9"
                    strType = 2

                Case "FCF_10"
                    strType = 2

                Case "FCF_11"
                    strType = 2

                Case "FCF_12"
                    strType = 2

                Case "FCF_13"
                    strType = 2

                Case "FCF_14"
                    strType = 2

                Case "FCF_15"
                    strType = 2

                Case "FCF_16"
                    strType = 2

                Case "FCF_17"
                    strType = 2

                Case "FCF_18"
                    strType = 2

                Case "FCF_19"
                    strType = 1

                ' Labels not listed here get key 1. This includes FCF_20 and FCF_21, which
                ' fctGetK2009Value does map.
                Case Else
                    strType = 1
            End Select
        End If

        ' Takes the first item Search returns for the key. The K2120 file must hold a match for
        ' both "1" and "2", because indexing an empty result raises an exception instead of
        ' returning Nothing.
        objDefinedFieldContent = collDefinedFieldContents.Search(strType)(0)
        ' strType is reused for the display text, built from the entry's own Value and
        ' Description, for example key "2" becomes that entry's value, " | ", and its description.
        strType = objDefinedFieldContent.Value.ToString & " | " & objDefinedFieldContent.Description

        Return strType
    End Function

    ''' <summary>
    ''' Initialize the pcdmis objects.
    ''' </summary>
    Public Function InitializePcdmisObjects() As Boolean
        ' The readiness check runs before any COM call. If it fails, an information message built
        ' from resource strings is shown and False is returned with no global changed.
        If Not IsPartProgramReadyToRead() Then
            MessageBox.Show(gRM.GetString("sPcdmisOpenOK"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' Late-binds to the PCDLRN.Application COM class and then makes the application window
        ' visible.
        gPcdApp = GetObject("", "PCDLRN.Application")
        gPcdApp.Visible = True
        ' If no part program is active, the error path leaves gPcdApp assigned and gPcdPart set to
        ' Nothing. The name, commands and precision globals keep whatever values they held before.
        gPcdPart = gPcdApp.ActivePartProgram
        If gPcdPart IsNot Nothing Then
            'Keep the full name of the active part program
            gPcdActivePartName = gPcdPart.FullName
            ' The command collection and the default display precision are only read when a part
            ' program exists. The precision comes from fctDefaultDisplayPrecision with the
            ' argument 4.
            gPcdCmds = gPcdPart.Commands
            gPcdDisplayPrecisionDefault = fctDefaultDisplayPrecision(4)
        Else
            MessageBox.Show(gRM.GetString("sFailToGetPartProgram"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' A True result means the application, part program, name, commands and precision globals
        ' were all set during this call.
        Return True
    End Function

    ''' <summary>
    ''' Returns the K2009 entry for a command type as "Value | Description". It loads, converts and
    ''' looks up in the same way as fctSelectTypeOfLimit, but uses a table of three-digit keys with
    ''' "0" as the fallback.
    ''' </summary>
    Public Function fctGetK2009Value(strCmdType As String) As String
        Dim strResult As String
        Dim strQDefinedFieldContentFile As String
        Dim objDefinedFieldContent As classDefinedFieldContent
        Dim collDefinedFieldContents As CollectionDefinedFieldContents = New CollectionDefinedFieldContents

        'Get the path and filename from where the xml defined field contents should be read.
        strQDefinedFieldContentFile = My.Settings.strPredefinedValuePath & "\K2009." & gsLanguage & ".xml"
        'Read the list of xml defined field contents from the file with given path and filename
        ' all defined field contents into the collection.
        collDefinedFieldContents = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strQDefinedFieldContentFile)

        ' Routing matches fctSelectTypeOfLimit: only an uppercase "FCF_" prefix takes the label
        ' table, and anything else must convert to a number.
        If Not strCmdType.Contains("FCF_") Then
            Select Case CType(strCmdType, PCDLRN.OBTYPE)
                ' Several codes share one key. 1109 and 1108 both give "203", and 1107 and 1106
                ' both give "200".
                Case 1109
                    strResult = "203"

                Case 1107
                    strResult = "200"

                Case 1108
                    strResult = "203"

                Case 1106
                    strResult = "200"

                Case 1007
                    strResult = "206"

                Case 1112
                    strResult = "106"

                Case 1117
                    strResult = "112"

                Case 1101
                    strResult = "102"

                Case 1114
                    strResult = "663"

                Case 1111
                    strResult = "110"

                Case 1116
                    strResult = "103"

                Case 1005
                    strResult = "202"

                Case 1102
                    strResult = "101"

                Case 1018
                    strResult = "101"

                ' Many codes map to "0", which is also the fallback in both tables, so the K2009
                ' file needs an entry for "0".
                Case 1017
                    strResult = "0"

                Case 1113
                    strResult = "0"

                Case 1012
                    strResult = "0"

                Case 1010
                    strResult = "0"

                Case 1104
                    strResult = "108"

                Case 1013
                    strResult = "0"

                Case 1103
                    strResult = "107"

                Case 1009
                    strResult = "0"

                Case 1118
                    strResult = "104"

                Case 1105
                    strResult = "105"

                Case 1006
                    strResult = "201"

                Case 1019
                    strResult = "102"

                Case 1016
                    strResult = "0"

                Case 1014
                    strResult = "0"

                Case 1015
                    strResult = "0"

                Case 1100
                    strResult = "100"

                Case 1020
                    strResult = "100"

                Case 1115
                    strResult = "111"

                Case 1008
                    strResult = "0"

                Case 1110
                    strResult = "113"

                Case 1214
                    strResult = "202"

                Case 1215
                    strResult = "202"

                Case 1216
                    strResult = "202"

                Case 1205
                    strResult = "202"

                Case 1206
                    strResult = "202"

                Case 1209
                    strResult = "109"

                Case 1217
                    strResult = "101"

                Case 1210
                    strResult = "0"

                Case 1212
                    strResult = "0"

                Case 1208
                    strResult = "117"

                Case 1207
                    strResult = "117"

                Case 1218
                    strResult = "102"

                Case 1219
                    strResult = "100"

                Case 1211
                    strResult = "0"

                Case 1213
                    strResult = "0"

                Case 1202
                    strResult = "117"

                Case 1203
                    strResult = "117"

                Case 1204
                    strResult = "117"

                Case 1002
                    strResult = "117"

                Case 1003
                    strResult = "117"

                Case 1004
                    strResult = "117"

                ' Codes 405 to 408 are the only cases whose key depends on state. When
                ' isTemperatureUnitCelsius is True the key is "250", otherwise "251", so the same
                ' command type can give different results if the flag changes between calls.
                Case 405
                    If (isTemperatureUnitCelsius = True) Then
                        strResult = "250"
                    Else
                        strResult = "251"
                    End If

                Case 406
                    If (isTemperatureUnitCelsius = True) Then
                        strResult = "250"
                    Else
                        strResult = "251"
                    End If

                Case 407
                    If (isTemperatureUnitCelsius = True) Then
                        strResult = "250"
                    Else
                        strResult = "251"
                    End If

                Case 408
                    If (isTemperatureUnitCelsius = True) Then
                        strResult = "250"
                    Else
                        strResult = "251"
                    End If

                ' Any numeric code not listed, including ones that are not OBTYPE members, ends
                ' here with key "0".
                Case Else
                    strResult = "0"
            End Select
        Else
            Select Case strCmdType
                Case "FCF_1"
                    strResult = "117"

                Case "FCF_2"
                    strResult = "109"

                Case "FCF_3"
                    strResult = "200"

                Case "FCF_4"
                    strResult = "203"

                Case "FCF_5"
                    strResult = "110"

                Case "FCF_6"
                    strResult = "663"

                Case "FCF_7"
                    strResult = "102"

                Case "FCF_8"
                    strResult = "103"

                Case "FCF_9"
                    strResult = "100"

                Case "FCF_10"
                    strResult = "101"

                Case "FCF_11"
                    strResult = "107"

                Case "FCF_12"
                    strResult = "108"

                Case "FCF_13"
                    strResult = "113"

                Case "FCF_14"
                    strResult = "112"

                Case "FCF_15"
                    strResult = "105"

                Case "FCF_16"
                    strResult = "104"

                Case "FCF_17"
                    strResult = "106"

                Case "FCF_18"
                    strResult = "111"

                Case "FCF_19"
                    strResult = "0"

                ' FCF_20 and FCF_21 appear only in this table; fctSelectTypeOfLimit sends them to
                ' its fallback.
                Case "FCF_20"
                    strResult = "201"

                Case "FCF_21"
                    strResult = "202"

                ' Labels past FCF_21, or unknown ones, take key "0" like unlisted numeric codes.
                Case Else
                    strResult = "0"
            End Select
        End If


        ' Same lookup rule as the limit function: the first Search result is used, and an empty
        ' result raises an exception. Tracing "FCF_6" gives key "663", then the first entry found
        ' for "663", then that entry's value, " | ", and its description.
        objDefinedFieldContent = collDefinedFieldContents.Search(strResult)(0)
        strResult = objDefinedFieldContent.Value.ToString & " | " & objDefinedFieldContent.Description

        Return strResult
    End Function
#End Region
End Class
