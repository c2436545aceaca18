Option Strict Off
Option Explicit On

Module modMain

    <STAThread()> _
    Sub Main()

        ' PC-DMIS must be connected before the form exists. End stops the process without showing
        ' any window.
        If Not StartPcdmis() Then
            End
        End If

        MyFormMain = New frmMain

        Application.EnableVisualStyles()
        Application.DoEvents()

        Application.Run(MyFormMain)

    End Sub

End Module
