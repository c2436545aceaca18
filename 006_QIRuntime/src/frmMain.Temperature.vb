' Reads which temperature unit the PC-DMIS compensation setting uses, converts Celsius readings to
' Fahrenheit, and turns one temperature-axis command into a characteristic record.
' ReadTemperatureAxisCommand draws on form-wide state: the output option, the running counter
' intDimCounter, the current dimension ID, the isTemperatureUnitCelsius and minTolShowNeg flags,
' the decimal places, the optional log writer and the shared gWeldetroDataList. The flag
' isTemperatureUnitCelsius picks between raw values and the two conversion helpers. Marked
' commands are appended to the shared list, and a rejected record ends the application.
Option Explicit On

Imports PcdWeldetro_ObjectLibrary
Imports PCDLRN
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Private member area "
    '********************************************************************************
    'global variables
    '********************************************************************************
    '

#End Region 'Private member area

#Region " Methoden "

#Region " Temperature Methods "

    '-------------------------------------------------------------------------------
    '"private function IsTempCompCelsius"
    '-------------------------------------------------------------------------------
    '- Gets the temperature unit from PC-DMIS registry for Temperature Compensation
    '- Returns False if Fahrenheit is picked otherwise True
    '- Returns True if temperature unit is not set or accessible
    '-------------------------------------------------------------------------------
    Private Function IsTempCompCelsius() As Boolean
        ' The version string stays empty when no application object is attached, so the early
        ' return below also covers a missing gPcdApp.
        Dim pcdmisVersion As String = String.Empty
        If gPcdApp IsNot Nothing Then
            pcdmisVersion = CType(gPcdApp, IApplication).VersionString
        End If
        ' With no version the registry path cannot be built, so Celsius is assumed.
        If String.IsNullOrEmpty(pcdmisVersion) Then
            Return True
        End If

        'The temperature control default to Celsius.  If the user changes it
        'then PC-DMIS will update the registry with New Value
        Dim tempComp As Integer = 1
        ' The key is opened read-only under the 32-bit view of HKEY_LOCAL_MACHINE, with the
        ' version string as one segment of the path.
        Dim pcdmisRegKey As RegistryKey

        'Set the value if it exists
        pcdmisRegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\WOW6432Node\Hexagon\PC-DMIS\" & pcdmisVersion & "\USER_TempComp")
        ' A missing key leaves tempComp at 1, so the result is Celsius.
        If pcdmisRegKey IsNot Nothing Then
            ' A missing value also falls back to 1. For example, a stored 0 gives False
            ' (Fahrenheit), and 1 gives True.
            tempComp = CInt(pcdmisRegKey.GetValue("TempCompCelsius", 1))
            pcdmisRegKey.Close()
        End If
        'Return True (Celsius) only if the correct value is returned

        Return tempComp = 1
    End Function


    '-------------------------------------------------------------------------------
    '"private function ConvertTemperatureFromCelsiusToFahrenheit"
    '-------------------------------------------------------------------------------
    '
    '  - should always return the Fahrenheit value
    '-------------------------------------------------------------------------------
    Private Function ConvertTemperatureFromCelsiusToFahrenheit(ByVal temperatureInCelsius As Double) As Double

        Dim temperatureInFahrenheit As Double

        ' Absolute conversion with the 32-degree offset, for example 20 °C * 1.8 + 32 = 68 °F.
        temperatureInFahrenheit = temperatureInCelsius * 1.8 + 32

        Return temperatureInFahrenheit
    End Function

    '-------------------------------------------------------------------------------
    '"private function ConvertUnitTemperatureFromCelsiusToFahrenheit"
    '-------------------------------------------------------------------------------
    '
    '  - should only convert the unit temperature to Fahrenheit
    '-------------------------------------------------------------------------------
    Private Function ConvertUnitTemperatureFromCelsiusToFahrenheit(ByVal temperatureInCelsius As Double) As Double

        Dim temperatureInFahrenheit As Double

        ' Scales a temperature difference without the offset, because tolerances are widths and
        ' not absolute points. For example, a 0.5 °C tolerance becomes 0.9 °F, not 32.9.
        temperatureInFahrenheit = temperatureInCelsius * 1.8

        Return temperatureInFahrenheit
    End Function

    '-------------------------------------------------------------------------------
    '"private sub ReadTemperatureAxisCommand"
    '-------------------------------------------------------------------------------
    '
    '  - reads the temperature axis
    '-------------------------------------------------------------------------------
    Private Sub ReadTemperatureAxisCommand(ByVal pcdCmd As Command)
        Try

            ' Records are built only when the output option includes statistics, so intDimCounter
            ' counts just those commands.
            If gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_BOTH_TO_REPORT_AND_STATS Or gPcdDimOutputOption = ENUM_DIM_OUTPUTTYPE.DIM_STATS_WITHOUT_REPORT Then
                intDimCounter = intDimCounter + 1
                Dim pcdChrData As New classCharacteristicData
                With pcdChrData
                    .CmdCounter = intDimCounter

                    ' GetUniqueID fills the shared intUidHigh and intUidLo by reference. The two
                    ' parts are joined as text, so a high part of 12 and a low part of 345 give
                    ' "12345".
                    pcdCmd.GetUniqueID(intUidHigh, intUidLo) 'Hier wird die UniqueID abgefragt
                    .UID = CStr(intUidHigh) & CStr(intUidLo) 'Hier wird die UniqueID ausgegeben

                    .CmdType = CInt(pcdCmd.Type) 'Hier wird die Befehlsart ausgegeben

                    ' The feature ID is upper-cased, while PcdID below keeps the original case of
                    ' gPcdDimId.
                    .PcdFeatureID = gPcdDimId.ToUpper

                    ' Any command type other than the four axis types leaves PcdID unset.
                    Select Case pcdCmd.Type
                        'Achtung Achtung Achtung,
                        'diese brauchen wir für spätere Rechnungen und dürfen nicht angepasst werden!
                        Case OBTYPE.DMT_COMMAND_TEMPERATURE_X
                            .PcdID = gPcdDimId & ".X"
                        Case OBTYPE.DMT_COMMAND_TEMPERATURE_Y
                            .PcdID = gPcdDimId & ".Y"
                        Case OBTYPE.DMT_COMMAND_TEMPERATURE_Z
                            .PcdID = gPcdDimId & ".Z"
                        Case OBTYPE.DMT_COMMAND_TEMPERATURE_M
                            .PcdID = gPcdDimId & ".M"
                    End Select

                    .Feat1 = ""
                    .Feat2 = ""
                    .Feat3 = ""

                    ' The log is optional and is flushed after each command, so the entries
                    ' survive if the run later ends through Application.Exit.
                    If logWriter IsNot Nothing Then
                        logWriter.WriteLine("Current CmdType = " & pcdCmd.Type.ToString())
                        logWriter.WriteLine("Current PcdId = " & .PcdID)
                        logWriter.Flush()
                    End If

                    If isTemperatureUnitCelsius Then

                        ' When minTolShowNeg is 1 the minus tolerance is passed through unchanged.
                        ' Otherwise it is negated, so a field value of 0.2 is written as -0.2.
                        If minTolShowNeg = 1 Then
                            .K2112 = FormatDoubleAsString(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_MINUS_TOLERANCE), intDecimalPlaces) 'MinTol
                        Else
                            .K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(CStr(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_MINUS_TOLERANCE))), intDecimalPlaces) 'MinTol
                        End If
                        .K2113 = FormatDoubleAsString(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_PLUS_TOLERANCE), intDecimalPlaces) 'MaxTol
                        .K2101 = FormatDoubleAsString(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_NOMINAL), intDecimalPlaces) 'Nominal
                        .K0001 = FormatDoubleAsString(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_MEASURED_VALUE), intDecimalPlaces) 'ActualValuea

                    Else 'Convert to unit temperature Fahrenheit

                        ' Tolerances use the offset-free conversion while the nominal and actual
                        ' values use the absolute one. For example, a minus tolerance of 0.2
                        ' becomes 0.36, or -0.36 when negated, and a nominal of 20 becomes 68.
                        If minTolShowNeg = 1 Then
                            .K2112 = FormatDoubleAsString(ConvertUnitTemperatureFromCelsiusToFahrenheit(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_MINUS_TOLERANCE)), intDecimalPlaces) 'MinTol
                        Else
                            .K2112 = FormatDoubleAsString(-1 * ConvertStringToDouble(CStr(ConvertUnitTemperatureFromCelsiusToFahrenheit(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_MINUS_TOLERANCE)))), intDecimalPlaces) 'MinTol
                        End If
                        .K2113 = FormatDoubleAsString(ConvertUnitTemperatureFromCelsiusToFahrenheit(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_PLUS_TOLERANCE)), intDecimalPlaces) 'MaxTol
                        .K2101 = FormatDoubleAsString(ConvertTemperatureFromCelsiusToFahrenheit(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_NOMINAL)), intDecimalPlaces) 'Nominal
                        .K0001 = FormatDoubleAsString(ConvertTemperatureFromCelsiusToFahrenheit(pcdCmd.GetFieldValue(ENUM_FIELD_TYPES.FIELD_MEASURED_VALUE)), intDecimalPlaces) 'ActualValuea

                    End If

                    ' A marked command that ran gets attribute 0, and a marked but skipped command
                    ' gets 255 or 256 depending on the interface Attribute setting.
                    If pcdCmd.Marked = True Then
                        'B) - A physical measured feature that PC-DMIS reports as 'Skipped' should be exported with the q-das class 2/3 value of 255 (BestFit) OR 256 (Free)
                        If pcdCmd.Skipped = True Then
                            If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                                .K0002 = CStr(CInt(255))
                            Else
                                .K0002 = CStr(CInt(256))
                            End If
                        Else
                            .K0002 = CStr(CInt(0))
                        End If
                    Else
                        ' Unmarked commands get the same 255 or 256 choice. However, the record is
                        ' added to the list only for marked commands below.
                        If gWeldetroDataList.InterfaceSettings.Attribute = classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
                            .K0002 = CStr(CInt(255))
                        Else
                            .K0002 = CStr(CInt(256))
                        End If
                    End If
                End With
                '-------------------------------------------------------------------------------

                If pcdCmd.Marked = True Then
                    ' A false result from AddValuesToWeldetroDataList is treated as fatal. The
                    ' message goes to the status bar and a dialog, and then Application.Exit ends
                    ' the application.
                    If Not AddValuesToWeldetroDataList(pcdChrData) Then
                        SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & "Improvement of the Q-DAS XML file is required, Abort of the measurement routine is suggested.")
                        MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sImproveWeldetroXMLFile") & " " & vbCrLf & gRM.GetString("sSuggestAbort"), "ReadTemperatureAxisCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        System.Windows.Forms.Application.Exit()
                    End If
                End If

            End If

        Catch ex As Exception
            ' Exceptions are reported but not rethrown, so the caller goes on with the next
            ' command. The record may then be partly built or missing from the list.
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "ReadTemperatureAxisCommand", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region 'Temperature Methods


#End Region ' Methoden
End Class
