' Keeps a recent-files list in a text file named RecentFiles.history, stored in the TemporaryFiles
' folder under the system visible data path. The file holds one path per line, with the newest
' entry last. Inserting creates the folder and file on first use. Otherwise it reads all lines,
' drops any earlier copy of the new name, appends the name and rewrites the whole file, so a
' reopened file moves to the end. Removing reads the list, deletes one entry and rewrites the
' file. Read and write failures are logged through gLogManager instead of being thrown. Option
' Compare Text makes = comparisons in this file case-insensitive.
Option Compare Text
Imports System.IO
Public Class FileHistoryManager

    Public Shared Sub InsertFileToRecentList(ByVal strFileName As String)
        Try
            ' neu ist es auch wichtig zu prüfen, ob es das verzeichnis gibt
            Dim RecentFileList As New ArrayList
            Dim aPath As String = PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & "\TemporaryFiles"
            ' überprüfe es jetzt
            If Directory.Exists(aPath) = False Then
                ' erzeuge das Verzeichnis 
                Directory.CreateDirectory(aPath)
            End If

            Dim aFile As String = aPath & "\RecentFiles.history"
            ' First use: the history holds only the new name, and the method returns before any
            ' read is tried.
            If IO.File.Exists(aFile) = False Then
                ' create
                ' die neue Datei gleich hinzufügen
                RecentFileList.Add(strFileName)
                ' datei dann schreiben ..
                WriteStringListToRecentFiles(RecentFileList)
                Exit Sub
            End If

            ' read the Recent files list
            Dim aStringList As ArrayList = ReadRecentFileToStringList(strFileName)
            ' When the read failed (Nothing), nothing is written and the new name is not recorded.
            If aStringList IsNot Nothing Then
                For i As Integer = 0 To aStringList.Count - 1
                    Dim afile2 As String = aStringList.Item(i)
                    ' Both sides are trimmed and upper-cased, so " C:\a.dfq " and "c:\A.DFQ" count
                    ' as the same file; the old entry is skipped and the name is re-added at the
                    ' end.
                    If afile2.Trim.ToUpper = strFileName.Trim.ToUpper Then
                        ' ignore
                    Else
                        RecentFileList.Add(afile2)
                    End If
                Next
                ' die neue Datei gleich hinzufügen
                RecentFileList.Add(strFileName)
                ' datei dann schreiben ..
                WriteStringListToRecentFiles(RecentFileList)
            End If
        Catch ex As Exception
            gLogManager.Print("EXCEPTION ERROR in InsertFileToRecentList: " & ex.Message)
        End Try
    End Sub

    Public Shared Sub RemoveFileFromList(ByVal FileName As String)
        ' The path argument is ignored by the reader, as above.
        Dim FileList As ArrayList = ReadRecentFileToStringList(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\RecentFiles.history")
        If FileList Is Nothing Then Exit Sub
        ' ArrayList.Remove uses String.Equals and is not affected by Option Compare Text, so only
        ' an exact, case-sensitive match is removed, and only its first occurrence.
        FileList.Remove(FileName)
        WriteStringListToRecentFiles(FileList)
    End Sub

    Private Shared Function ReadRecentFileToStringList(ByVal strFileName As String) As ArrayList
        Try
            Dim aSR As New StreamReader(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\RecentFiles.history")
            Dim aList As New ArrayList
            ' Peek returns -1 at end of file, which ends the loop after the last line.
            While aSR.Peek() >= 0
                aList.Add(aSR.ReadLine)
            End While
            aSR.Close()
            Return aList
        Catch ex As Exception
            gLogManager.Print("EXCEPTION ERROR in ReadRecentFileToStringList: " & ex.Message)
            ' Any exception yields Nothing, which both callers treat as "leave the history as it
            ' is".
            Return Nothing
        End Try
    End Function

    ' Schreiben 

    Private Shared Sub WriteStringListToRecentFiles(ByVal FileList As ArrayList)
        Try
            ' This StreamWriter constructor overwrites the file rather than appending, so the list
            ' passed in becomes the entire history.
            Dim objWriter As New System.IO.StreamWriter(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & "\TemporaryFiles\RecentFiles.history")
            For i As Integer = 0 To FileList.Count - 1
                objWriter.WriteLine(CStr(FileList.Item(i)))
            Next
            objWriter.Close()
        Catch ex As Exception
            gLogManager.Print("EXCEPTION ERROR in WriteStringListToRecentFiles: " & ex.Message)
        End Try
    End Sub


End Class
