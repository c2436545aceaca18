' Keeps a few per-version settings in the Windows registry: a licensing flag read from the
' machine-wide hive, and a culture string under the current user's Options subkey. Every method
' builds its subkey path from the Major and Minor parts of the running application's version, so
' builds that differ only in build or revision share one subkey. InitializeRegistryKey creates the
' Options subkey and seeds CultureString. SetCultureString only opens that subkey, so it fails
' until the subkey exists. All methods catch exceptions and return a fallback instead of throwing.
Option Compare Text
Imports Microsoft.Win32
Imports System.Globalization
Public Class RegistryManager

    ''' <summary>
    ''' Prüft im Registry von PC-DMIS? Q-DAS ob LMS verwendet wird.
    ''' </summary>
    ''' <returns>Boolean.Truw = Lizensierung über LMS erfolgt.</returns>
    ''' <remarks></remarks>
    Public Shared Function UseLMSLicensing() As Boolean

        ' Any failure lands in the Catch and yields False. A missing Licensing subkey is one such
        ' failure, because OpenSubKey then gives Nothing and GetValue throws. So the flag is on
        ' only when the stored value converts to the string 1.
        Try
            Dim MyVersion As String = String.Format("{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
            Dim myRegistryKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Hexagon\PC-DMIS Q-DAS\" & MyVersion & "\Licensing")
            Dim UseLms As String = CStr(myRegistryKey.GetValue("UseLMSLicensing"))
            If UseLms = "1" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
#If DEBUG Then
            Dim ErrorMessage As String = ex.Message
#End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Initializes the registry entry. If registry exists there is nothing to do
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' This function is only used in the 'Function Execute'. BSL only used under Windows/Installation analog to LMS.vb. under unix the bsl files will be send directly to PCDK
    ''' </remarks>
    Public Shared Function InitializeRegistryKey() As Boolean

        Dim myRegistryKey As RegistryKey = Nothing
        Try
            ' Registry

            Dim MyVersion As String = String.Format("{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
            ' Opened writable because CultureString may be written below; a missing subkey is
            ' created rather than treated as an error.
            myRegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Hexagon\PC-DMIS Q-DAS\" & MyVersion & "\Options", True)

            If IsNothing(myRegistryKey) Then
                myRegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Hexagon\PC-DMIS Q-DAS\" & MyVersion & "\Options")
            End If

            Dim MyRegStr As Object = myRegistryKey.GetValue("CultureString")
            ' An existing CultureString is never overwritten, so a value stored by
            ' SetCultureString survives later calls; only a missing value is seeded.
            If IsNothing(MyRegStr) Then

                ' The installed UI culture's English name is matched by substring in the order
                ' listed, and the first hit wins. German (Austria) gives de-DE, any Chinese
                ' variant gives zh-CHS, and an unlisted language gives en-US. Contains is an
                ' ordinal, case-sensitive match that Option Compare Text does not change.
                Dim myString As String = CultureInfo.InstalledUICulture.EnglishName
                Dim myStringSetting As String = "en-US"
                If myString.Contains("English") Then
                    myStringSetting = "en-US"
                ElseIf myString.Contains("German") Then
                    myStringSetting = "de-DE"
                ElseIf myString.Contains("Russian") Then
                    myStringSetting = "ru-RU"
                ElseIf myString.Contains("Chinese") Then
                    myStringSetting = "zh-CHS"
                ElseIf myString.Contains("Spanish") Then
                    myStringSetting = "es-ES"
                ElseIf myString.Contains("Portuguese") Then
                    myStringSetting = "pt-PT"
                ElseIf myString.Contains("Turkish") Then
                    myStringSetting = "tr-TR"
                Else
                    myStringSetting = "en-US"
                End If

                myRegistryKey.SetValue("CultureString", myStringSetting)
            End If

            Return True
        Catch ex As Exception
#If DEBUG Then
            Dim ErrorMessage As String = ex.Message
#End If
            Return False
        Finally
            ' Closing in Finally runs on both paths. Any exception, such as denied write access,
            ' returns False.
            If myRegistryKey IsNot Nothing Then
                myRegistryKey.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns the value for the CultureString in registry
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCultureString() As String

        Dim Result As String

        ' Falls back to en-US only when an exception is raised. One example is a missing Options
        ' subkey, which leaves GetValue called on Nothing. Calling InitializeRegistryKey first
        ' makes both the subkey and the value exist.
        Try
            ' Registry

            Dim MyVersion As String = String.Format("{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
            Dim myRegistryKey As RegistryKey
            myRegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Hexagon\PC-DMIS Q-DAS\" & MyVersion & "\Options")

            Result = CStr(myRegistryKey.GetValue("CultureString"))

        Catch ex As Exception
#If DEBUG Then
            Dim ErrorMessage As String = ex.Message
#End If
            Result = "en-US"
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Sets the value for the CultureString in registry
    ''' </summary>
    ''' <param name="cultureString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetCultureString(ByVal cultureString As Object) As Boolean

        Try
            ' Registry

            Dim MyVersion As String = String.Format("{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
            Dim myRegistryKey As RegistryKey
            ' Opened writable but not created, so if InitializeRegistryKey has not run, SetValue
            ' is called on Nothing and False is returned. The registry value kind follows the
            ' runtime type of cultureString, so a String is stored as a string value.
            myRegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Hexagon\PC-DMIS Q-DAS\" & MyVersion & "\Options", True)
            myRegistryKey.SetValue("CultureString", cultureString)
            Return True
        Catch ex As Exception
#If DEBUG Then
            Dim ErrorMessage As String = ex.Message
#End If
            Return False
        End Try

    End Function

End Class
