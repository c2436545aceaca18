' Connects to a running host application through COM and later lets it go. StartPcdmis first looks
' for the host's main window by class name, then obtains the PCDLRN.Application object, its active
' part program and its commands, stores each in the shared globals, and reads the default display
' precision. A missing piece or a runtime error shows one message box and returns False, and Main
' then ends the program. ReleasePcdmis clears those globals, and the callers check gPcdApp and
' gPcdPart for Nothing before doing any more work.
Imports System.Windows.Forms

Imports PCDLRN

Friend Module modPcdFunction

    Private Const ClaNa As String = "WilcoxAssociatesIncPC-DMISWndClass"

    <System.Runtime.InteropServices.DllImport("user32", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Function FindWindow( _
    ByVal lpClassName As String, _
    ByVal lpWindowName As String) As IntPtr
    End Function

    Public Function StartPcdmis() As Boolean
        StartPcdmis = False
        Dim errorMessage As String = ""

        ' On Error sends any runtime failure to ErrorExit; errorMessage is then still empty, so
        ' the box shows only the assembly name.
        On Error GoTo ErrorExit
        Dim wndHandle As IntPtr = FindWindow(ClaNa, Nothing)

        If wndHandle.Equals(IntPtr.Zero) Then
            errorMessage = gRM.GetString("sPcdmisMustRun")
            GoTo ErrorExit
        End If

        gPcdApp = DirectCast(GetObject("", "PCDLRN.Application"), PCDLRN.Application)
        gPcdPart = gPcdApp.ActivePartProgram

        If gPcdPart Is Nothing Then
            errorMessage = gRM.GetString("sNoPartProgramActive")
            gPcdActivePartName = ""
            GoTo ErrorExit
        Else
            gPcdActivePartName = gPcdPart.FullName
        End If

        gPcdCmds = gPcdPart.Commands
        If gPcdCmds Is Nothing Then
            errorMessage = gRM.GetString("sNoCommandAvailable")
            GoTo ErrorExit
        End If

        gPcdDisplayPrecisionDefault = GetDefaultDisplayPrecision(0)

        StartPcdmis = True
        On Error GoTo 0
        Exit Function

ErrorExit:
        MessageBox.Show(My.Application.Info.AssemblyName & vbNewLine & vbNewLine & errorMessage, "StartPcdmis", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Function

    Public Sub ReleasePcdmis()

        gPcdActivePartName = ""

        gWeldetroDataFileName = ""

        gPcdCommentCmd = Nothing
        gPcdModalCmd = Nothing
        gPcdCmd = Nothing
        gPcdCmds = Nothing

        gPcdPart = Nothing

        gPcdApp = Nothing

    End Sub

    Public Function GetDefaultDisplayPrecision(ByVal defaultValueByErrorAdd1 As Integer) As Integer

        Dim precision As Integer

        Try

            precision = gPcdApp.GetRegistryInt("Option", _
                               "DimensionDecimalPlaces", defaultValueByErrorAdd1)

            ' The stored value is reduced by one. Example: a stored value of 4 gives 3; if the
            ' call throws, precision is still 0 and -1 is returned.
            Return precision - 1
        Catch
            Return precision - 1
        End Try

    End Function

End Module
