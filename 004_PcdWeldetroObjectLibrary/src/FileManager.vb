Option Compare Text
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
''' <summary>
''' Shared helpers for the shared data folder and for splitting paths. None of them create files
''' or folders.
''' </summary>
Public Class FileManager
Private Declare Function SHGetFolderPath Lib "shell32.dll" Alias "SHGetFolderPath" (ByVal hwndOwner As IntPtr, _
                                                ByVal nFolder As Integer, _
                                                ByVal hToken As IntPtr, _
                                                ByVal dwFlags As Integer, _
                                                ByVal pszPath As System.Text.StringBuilder) As Integer

Private Const CSIDL_COMMON_DOCUMENTS As Integer = &H2E&
Private Const CSIDL_FLAG_CREATE As Integer = &H8000&

''' <summary>
''' Gets the system visible directory path for the WELDETRO interface
''' </summary>
''' <returns>The system visible data path</returns>
Public Shared Function GetSystemVisibleDataPath() As String

    Dim strPath As String = String.Empty
    Dim AllDocPath As New System.Text.StringBuilder(256)
    ' The return code is ignored. If the call fails, the builder stays empty and the result
    ' starts with a backslash. Flags of 0 ask for the current path without creating the
    ' folder.
    SHGetFolderPath(IntPtr.Zero, CSIDL_COMMON_DOCUMENTS, IntPtr.Zero, 0, AllDocPath)


    Dim verInfo As FileVersionInfo
    verInfo = FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location)

    ' One folder per major.minor of this assembly's product version, so product version 4.2.x
    ' gives a path ending in "4.2". Builds that differ only in later version parts share the
    ' same folder.
    strPath = AllDocPath.ToString & "\ExampleCorp\WELDETRO_INTERFACE\" & verInfo.ProductMajorPart.ToString & "." & verInfo.ProductMinorPart.ToString

    Return strPath
End Function

''' <summary>
''' Obtains the path from a file name
''' </summary>
''' <param name="FileName">The File Name</param>
''' <returns>The path of the file</returns>
Public Shared Function GetPath(ByVal FileName As String) As String
    Dim FileInfo As FileInfo
    Dim DirectoryName As String

    ' A Nothing argument throws NullReferenceException at Trim. A blank or whitespace-only
    ' name returns empty.
    If FileName.Trim = String.Empty Then
        Return String.Empty
    End If

    ' Only parses the path, so the file need not exist. A relative name resolves against the
    ' current directory, and a root such as "C:\" gives Nothing.
    FileInfo = New FileInfo(FileName)

    DirectoryName = FileInfo.DirectoryName

    Return DirectoryName
End Function

''' <summary>
''' Gets the file name from an entire path
''' </summary>
''' <param name="FullFileName">The full path file name</param>
''' <returns>The file name</returns>
Public Shared Function GetFileName(ByVal FullFileName As String) As String
    Dim FileInf As FileInfo
    Dim FName As String

    If FullFileName.Trim = String.Empty Then
        Return String.Empty
    End If
    ' Same null and blank rules as GetPath. "C:\data\run.txt" gives "run.txt", and a path
    ' ending in a separator gives an empty name.
    FileInf = New FileInfo(FullFileName)

    FName = FileInf.Name

    Return FName

End Function

End Class
