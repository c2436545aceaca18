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

        ' Under Mono, Application.Exit called in Load disposes the form before Run has shown it, and
        ' Run then fails on the disposed form. The program has ended its work by then.
        Try
            Application.Run(MyFormMain)
        Catch ex As ObjectDisposedException
        End Try

    End Sub

End Module
