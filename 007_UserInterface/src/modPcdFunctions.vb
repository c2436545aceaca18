Module modPcdFunctions

    ' ***** PCDLRN application and documents object *****
    Friend PcdApp As PCDLRN.Application
    Friend PcdParts As PCDLRN.PartPrograms
    Friend PcdPart As PCDLRN.PartProgram

    ' ***** MHT Plane M setting ******
    Friend gPcdDimOutputOption As PCDLRN.ENUM_DIM_OUTPUTTYPE

    ''' <summary>
    ''' FindWindow looks only for this window class, with any title, to tell whether PC-DMIS is
    ''' already running.
    ''' </summary>
    Private Const ClaNa = "WilcoxAssociatesIncPC-DMISWndClass" ' PCDMIS class name
    <System.Runtime.InteropServices.DllImport("user32", CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
    Private Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    ''' <summary>
    ''' Returns False on any exception. PcdParts is only set when True is returned.
    ''' </summary>
    Function fctStartPCD() As Boolean

        Dim myWindow As IntPtr

        Try

            ' Assign object name for PCDMIS CAD 2016 (for all versions from Q-DAS UI "2.4.0.2")
            myWindow = FindWindow(ClaNa, vbNullString)

            ' With no window a new instance is started. Otherwise the running instance is reused
            ' and its open part programs are closed.
            If myWindow.Equals(IntPtr.Zero) Then
                PcdApp = CreateObject("PCDLRN.Application")
                PcdApp.WaitUntilReady(60) 'Give PCDMIS time to start up.
            Else
                PcdApp = GetObject(, "PCDLRN.Application")
                PcdApp.PartPrograms.CloseAll()
            End If

            If My.Settings.blnPcdVisible = True Then
                PcdApp.Visible = True
            Else
                PcdApp.Visible = False
            End If

            'QUESTME:  Is this PCDMIS app. valid?
            If PcdApp Is Nothing Then
                Return False
            End If

            PcdParts = PcdApp.PartPrograms

            Return True 'Yes

        Catch
            Return False

        End Try

    End Function

    Sub ReleasePCD()

        Try

            'QUESTME:  Is this PCDMIS parts valid?
            If PcdApp Is Nothing Then
                Exit Sub 'No
            End If

            If PcdParts IsNot Nothing Then PcdParts.CloseAll() 'Close all open parts in PCDMIS.
            ' Quits PC-DMIS even when fctStartPCD attached to an instance it did not start.
            PcdApp.Quit() 'Release allocated PCDMIS resources and Windows resources.

            PcdPart = Nothing 'Destroy reference to "PcdPart" object.
            PcdParts = Nothing 'Destroy reference to "PcdApp.Parts" object.
            PcdApp = Nothing 'Destroy reference to "PcdApp" object.

        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub

End Module
