' Declares the main form's shared state: designer components, toolbar controls, an error provider,
' and private fields for cell event data, edit values, comment counters, group and axis indices, a
' find/replace form and an error counter. It also imports the Win32 FindWindow function. Dispose
' releases the designer container before base disposal.
Imports System.Drawing
Imports System.Diagnostics
Imports System.IO
Imports PcdWeldetro_ObjectLibrary
Imports WeldetroKeyConfig.modCommon
Imports Microsoft.VisualBasic.Strings
Imports WeldetroKeyConfig.FormCheckDuplicationOptions
Imports WeldetroKeyConfig.SourceObjFieldForK2000


<System.ComponentModel.DesignerCategory("Code")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is Nothing when the designer added no components, so it is checked before
        ' disposal.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is true.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CatalogNameToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents CatalogNameToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents KFieldConfigurationToolStripLabel1 As System.Windows.Forms.ToolStripLabel

#Region " Declarations "

    Private myMouseLocation As DataGridViewCellEventArgs

    Private intDimCounter As Integer
    Private iGroupNo_K2030 As Integer
    Const iGroupType_K2008_ForTruePos As Integer = 2
    Private iAxisCounter As Integer
    ''' <summary>
    ''' The array is declared without bounds and stays Nothing until it is ReDim'd.
    ''' </summary>
    Private iIndexOfPosAxis() As Integer
    Private myCurCharacteristicsCollection As CollectionCharacteristicsData
    Private myScreenNo As Integer

    Private myValueBeforeEdit As String
    Private myValueAfterEdit As String
    Dim blnLastCmdWasComment As Boolean
    Dim intCommentCounter As Integer
    Dim intCommentLineCounter As Integer

    '21.03.08
    Dim Sh As Object 'Object of a Sheet
    Dim Key As String 'Key for collection of Sheet

    Dim intDimensionType As Integer  'type of dimension (Roundness, Online etc.)
    Dim minTolShowNeg As Integer
    Dim collFileNumber() As String


    Dim m_FindReplaceForm As FormFindReplace

    Dim m_ErrorCounter As ErrorCounter

#End Region


#Region "FindWindow"
    ''' <summary>
    ''' With CharSet.Auto, the strings marshal as Unicode on current Windows. FindWindow returns
    ''' IntPtr.Zero when no window matches.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Shared Function FindWindow(ByVal lpClassName As String, _
        ByVal lpWindowName As String) As IntPtr
    End Function
#End Region


End Class
