' Connects to PC-DMIS through COM, either attaching to a running instance or creating a new one,
' then makes sure a part program is open, asking the user for a .prg file if none is active. On
' success it fills the shared globals that later code reads: application, point data, part
' program, its commands, the data file name and the display precision. gLogManager must be set
' before fctStartPCD runs, and fctDefaultDisplayPrecision needs gPcdApp to be set first.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Module modPcdFunction
    <DllImport("user32", CharSet:=CharSet.Auto)> _
    Private Function FindWindow(ByVal lpClassName As String, _
               ByVal lpWindowName As String) As IntPtr
    End Function
    Private Const ClaNa As String = "WilcoxAssociatesIncPC-DMISWndClass"
    ''' <summary>Try to start PC-DMIS
    ''' Set gPCDApp variable
    ''' Set GPCDPart variable</summary>
    ''' <returns>True if starting PC-DMIS is successful</returns>
    Public Function fctStartPCD() As Boolean
        fctStartPCD = False
        On Error GoTo PcdCreateError
        ' The window is looked up by class name only. IntPtr.Zero means no PC-DMIS window exists,
        ' so a new instance is created; otherwise GetObject attaches to the running one.
        Dim myHWnd As IntPtr = FindWindow(ClaNa, Nothing)
        Dim sMessage As String = ""
        If myHWnd.Equals(IntPtr.Zero) Then
            ''' CONNECT TO PC-DMIS
            gPcdApp = CreateObject("PCDLRN.Application")
            gPcdApp.WaitUntilReady(60)
        Else
            gPcdApp = GetObject(, "PCDLRN.Application")
            gLogManager.Print("PC-DMIS is loaded successfully!  Version = " & gPcdApp.VersionString & ", " & _
                              "Major Version = " & gPcdApp.MajorVersion.ToString & "," & _
                              "Minor Version = " & gPcdApp.MinorVersion.ToString)
        End If
        gPcdPoint = CreateObject("PCDLRN.PointData")
        If gPcdPoint Is Nothing Then
            sMessage = gRM.GetString("sModPcdFctMsg3")
            GoTo PcdCreateError
        End If
        gPcdApp.Visible = False
        gPcdPart = gPcdApp.ActivePartProgram
        If gPcdPart Is Nothing Then
            Dim fdlg As New System.Windows.Forms.OpenFileDialog
            Dim myDialogResult As System.Windows.Forms.DialogResult
            With fdlg
                .Title = gRM.GetString("sSelectPcdmisPP")
                .Multiselect = False
                .FileName = ""
                .CheckPathExists = True
                .DefaultExt = "*.prg"
                .Filter = gRM.GetString("sPcdmisPP") & " (*.prg)|*.prg|All files (*.*)|*.*"
                ' Cancel reopens the dialog, so the loop ends only when a file is chosen; the
                ' program is then opened on machine "CMM1".
                Do
                    myDialogResult = .ShowDialog
                Loop While myDialogResult = System.Windows.Forms.DialogResult.Cancel
                gPcdApp.PartPrograms.Open(.FileName, "CMM1")
            End With
            gPcdPart = gPcdApp.ActivePartProgram
        End If
        If gPcdPart Is Nothing = False Then
            gPcdActivePartName = gPcdPart.FullName
            ' Drops the last four characters, assuming ".prg": C:\p\part.prg gives
            ' C:\p\part.WeldetroData.xml.
            gWeldetroDataFileName = gPcdActivePartName.Substring(0, gPcdActivePartName.Length - 4) & ".WeldetroData.xml"
            gPcdCmds = gPcdPart.Commands
            ' 4 is the fallback used when the registry has no value, which gives a precision of 3.
            gPcdDisplayPrecisionDefault = fctDefaultDisplayPrecision(4)
        End If
        gPcdApp.Visible = True
        fctStartPCD = True
        On Error GoTo 0
        Exit Function
' Both runtime errors and the missing PointData jump here, and the function returns False.
' sMessage has text only when it was set before the jump.
PcdCreateError:
        MessageBox.Show(sMessage, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        gLogManager.Print("[Exception Error] Error Message: " & sMessage)
    End Function
    Public Function fctDefaultDisplayPrecision(ByVal DefaultValueByErrorAdd1 As Integer) As Integer
        'Gets the display precision from the Registry
        Dim iDimNumDecimalPlaces As Integer
        Try
            ' A stored value of 5 gives 4. If the call throws, iDimNumDecimalPlaces is still 0, so
            ' the result is -1.
            iDimNumDecimalPlaces = gPcdApp.GetRegistryInt("Option", "DimensionDecimalPlaces", DefaultValueByErrorAdd1)
            'iDimNumDecimalPlaces is one higher due to fromat shows also the first value before delimitter
            fctDefaultDisplayPrecision = iDimNumDecimalPlaces - 1
        Catch ex As Exception
            fctDefaultDisplayPrecision = iDimNumDecimalPlaces - 1
        End Try
    End Function

End Module
