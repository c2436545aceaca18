' Helper functions on the main form. One returns the value paired with a given ID in a
' comma-separated list of "ID/value" entries. One reads a registry flag under the running PC-DMIS
' version key to decide whether temperature compensation runs in Celsius rather than Kelvin. Two
' convert Celsius to Fahrenheit, either as a temperature or as a temperature difference.
Option Compare Text
Option Strict Off
Option Explicit On

Imports PCDLRN
Imports PcdWeldetro_ObjectLibrary
Imports Microsoft.Win32


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"
#Region "to find the VersionString of PCDMIS"
#End Region
#End Region

#Region "Functions"

    Private Function ParseCommentStringForK2002(ByVal CommentString As String, _
                                                ByVal PcdID As String) As String

        ParseCommentStringForK2002 = String.Empty

        Dim commentArray As String() = CommentString.Split(",")
        Dim arrELement As Integer
        ' Entries are scanned in order and the first ID match wins, ignoring case and spaces; for
        ' example, "A/1, b / 2" with PcdID "B" returns "2".
        For arrELement = 0 To commentArray.Length - 1
            Dim strEach As String = commentArray(arrELement)
            Dim strSplit As String() = strEach.Trim.Split("/")
            Dim strFirst As Object = strSplit(0).Trim.ToUpper
            If (strFirst = PcdID.ToUpper) Then
                ' A matching entry with no slash still stops the search, leaving an empty result.
                If (strSplit.Length > 1) Then ParseCommentStringForK2002 = strSplit(1).Trim
                Exit For
            End If
        Next
    End Function
#Region " get the KEY_TEMPCOMP "
    ''' <summary>
    ''' Returns if the Temperature compensation not to be executed into the Kelvin degree
    ''' </summary>
    ''' <returns>True: not into Kelvin, otherwise false</returns>
    Private Function IsTempCompCelsius() As Boolean
        Dim regKey As RegistryKey
        Dim strVersionString As String = String.Empty
        If (Not (modGlobalDeclarations.gPcdApp Is Nothing)) Then
            strVersionString = gPcdApp.VersionString
        End If
        ' With no version there is no registry path, so Celsius is assumed.
        If (String.IsNullOrEmpty(strVersionString)) Then
            Return True
        End If
        Dim intTempCompCelsius As Integer = 1
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\WOW6432Node\Hexagon\PC-DMIS\" + _
                                                       strVersionString + "\USER_TempComp")
        If (Not (regKey Is Nothing)) Then
            ' A missing key or value counts as 1 (Celsius); any other stored number means Kelvin.
            intTempCompCelsius = regKey.GetValue("TempCompCelsius", 1)
            regKey.Close()
        End If
        Return (intTempCompCelsius = 1)
    End Function
#End Region
#Region "temperature"
    Private Function ConvertTemperatureFromCelsiusToFahrenheit(ByVal temperatureInCelsius As Double) As Double
        ' 20 °C gives 20 × 1.8 + 32 = 68 °F.
        Return temperatureInCelsius * 1.8 + 32
    End Function

    ''' <summary>
    ''' Use this for temperature units
    ''' </summary>
    Private Function ConvertUnitTemperatureFromCelsiusToFahrenheit(ByVal temperatureInCelsius As Double) As Double
        ' No +32 offset for units or differences: 10 °C becomes 18 °F.
        Return temperatureInCelsius * 1.8
    End Function
#End Region

#End Region
End Class
