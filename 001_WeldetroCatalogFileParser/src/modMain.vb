' Entry point that chooses between the window and a silent import based on the number of
' command-line arguments. Exactly two arguments are read as catalog file and destination folder,
' and the import runs without showing the form. Any other count, including none, opens FormMain.
Option Strict On
Option Explicit On


Module modMain

    Friend MyMainForm As FormMain
    ''' <summary>
    ''' Shared by both forms of startup for every message string, loaded from the "&lt;assembly
    ''' name&gt;.strings" resources embedded in this assembly.
    ''' </summary>
    Friend gResourceManager As New System.Resources.ResourceManager(My.Application.Info.AssemblyName & ".strings", System.Reflection.Assembly.GetExecutingAssembly())

    <STAThread()> _
    Public Sub Main()
        ' Only a count of exactly two runs headless; one or three arguments still open the window.
        If My.Application.CommandLineArgs.Count <> 2 Then
            MyMainForm = New FormMain
            Application.EnableVisualStyles()
            Application.DoEvents()
            Application.Run(MyMainForm)
        Else
            Dim strCatalogFile As String
            Dim strDestination As String
            '---
            strCatalogFile = My.Application.CommandLineArgs.Item(0)
            strDestination = My.Application.CommandLineArgs.Item(1)
            If System.IO.File.Exists(strCatalogFile) = False Then
                MessageBox.Show(gResourceManager.GetString("CatalogNotExist"), gResourceManager.GetString("CatalogFileParser"))
                Exit Sub
            End If
            If System.IO.Directory.Exists(strDestination) = False Then System.IO.Directory.CreateDirectory(strDestination)
            '---
            Try
                ' A successful import shows nothing and Main simply returns; unlike the form, an
                ' exception here displays its own message.
                If classWeldetroMainCatalog.fctImportWeldetroCatalog(strCatalogFile, strDestination) = False Then
                    MessageBox.Show(gResourceManager.GetString("FailedToParse"), gResourceManager.GetString("CatalogFileParser"))
                    Exit Sub
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, gResourceManager.GetString("sError"))
                Exit Sub
            End Try
        End If
    End Sub

End Module
