Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports PcdWeldetro_ObjectLibrary
Imports WeldetroKeyConfig
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The configurator as its start leaves it: a data folder of its own (HOME points the shell32
''' stand-in at it) filled from the shipped folders, the globals the splash sets, the host stand-in
''' "running" a part program (PCDLRN_PART_PROGRAM) and the main window shown under Xvfb.
''' </summary>
Public MustInherit Class Workspace
    Implements IDisposable

    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    Protected Shared ReadOnly Program As Assembly = GetType(frmMain).Assembly
    Private ReadOnly oldHome As String = System.Environment.GetEnvironmentVariable("HOME")
    Private ReadOnly oldPartProgram As String = System.Environment.GetEnvironmentVariable("PCDLRN_PART_PROGRAM")
    Protected ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "keyconfigjobs-" & Guid.NewGuid().ToString("N"))
    Protected Main As frmMain

    Protected Sub New()
        System.Environment.SetEnvironmentVariable("HOME", Path.Combine(Root, "home"))
        Dim shipped As String = Path.GetDirectoryName(Program.Location)
        For Each folder As String In {"Settings", "PredefinedValues", "Catalogs"}
            Directory.CreateDirectory(DataPath(folder))
            For Each f As String In Directory.GetFiles(Path.Combine(shipped, folder))
                File.Copy(f, DataPath(folder & "/" & Path.GetFileName(f)))
            Next
        Next
        SetGlobal("gRM", New ResourceManager("WeldetroKeyConfig.strings", Program))
        SetGlobal("gsLanguage", "en-US")
        SetGlobal("gMyKeyList", New CollectionKeyFields)
        SetGlobal("gWeldetroDataFileName", String.Empty)
        Settings.DefaultCatalogFile = DataPath("Catalogs/Catalog Example.dfd")
        Settings.CurrentCatalogFile = Settings.DefaultCatalogFile
        Settings.ParsedCatalogXMLFilesPath = DataPath("Catalogs")
        Settings.strPredefinedValuePath = DataPath("PredefinedValues")
        Settings.strLastWeldetroConfigFileName = "Default.qdascfg.xml"
        Settings.bCheckDuplicationsForK2001AfterEdit = True
    End Sub

    ''' <summary>Copies a part program of the test data into this workspace and makes it the host's open program.</summary>
    Protected Function OpenInHost(ByVal name As String, Optional ByVal folder As String = "parts", Optional ByVal asName As String = "BRACKET.prg") As String
        Dim target As String = Path.Combine(Root, folder, asName)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", name), target, True)
        System.Environment.SetEnvironmentVariable("PCDLRN_PART_PROGRAM", target)
        Return target
    End Function

    ''' <summary>Shows the main window (Load and VisibleChanged set up the grids) and runs File|New.</summary>
    Protected Sub StartAndNew(ByVal partProgram As String)
        OpenInHost(partProgram)
        Main = New frmMain()
        Main.Show()
        Application.DoEvents()
        Invoke(Main, "NewFileMenuItem_Click", Nothing, EventArgs.Empty)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Answers the next message boxes the program shows, in order; the texts they showed are
    ''' collected in Messages. A box nobody expected is cancelled and fails the test, so no test
    ''' waits on one.
    ''' </summary>
    Protected Sub Answer(ParamArray answers() As DialogResult)
        For Each a As DialogResult In answers
            pending.Enqueue(a)
        Next
    End Sub

    Private ReadOnly pending As New Queue(Of DialogResult)
    Private ReadOnly unexpected As New List(Of String)
    Private WithEvents boxes As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub AnswerBoxes() Handles boxes.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Dim text As String = CStr(Member(f, "msgbox_text"))
                Messages.Add(text)
                If pending.Count = 0 Then unexpected.Add(text)
                f.DialogResult = If(pending.Count > 0, pending.Dequeue(), DialogResult.Cancel)
            ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                If chosen IsNot Nothing Then
                    Pick(f)
                Else
                    unexpected.Add(f.Text)
                    f.DialogResult = DialogResult.Cancel
                End If
            End If
        Next
    End Sub

    Protected ReadOnly Messages As New List(Of String)

    ''' <summary>The file name the last file dialog offered before Choose changed it.</summary>
    Protected Offered As String

    ''' <summary>Picks the given path in the next file or folder dialog the program shows, then OK.</summary>
    Protected Sub Choose(ByVal path As String)
        chosen = path
    End Sub

    Private chosen As String

    Private Sub Pick(ByVal f As Form)
        Dim dialog As Object = Member(f, "owner")
        If TypeOf dialog Is FolderBrowserDialog Then
            CType(dialog, FolderBrowserDialog).SelectedPath = chosen
            f.DialogResult = DialogResult.OK
        Else
            Offered = CType(dialog, FileDialog).FileName
            ' A file dialog takes the name typed into it when its Save or Open button is pressed.
            Dim all As New List(Of Control) From {f}
            For i As Integer = 0 To Integer.MaxValue
                If i >= all.Count Then Exit For
                all.AddRange(all(i).Controls.Cast(Of Control))
            Next
            all.OfType(Of ComboBox).First(Function(c) c.Text = Offered).Text = chosen
            all.OfType(Of Button).First(Function(b) b.Text.Contains("Save") OrElse b.Text.Contains("Open")).PerformClick()
        End If
        chosen = Nothing
    End Sub

    Protected Shared Function DataPath(ByVal name As String) As String
        Return FileManager.GetSystemVisibleDataPath().Replace("\"c, "/"c) & "/" & name
    End Function

    Protected Shared ReadOnly Property Settings As Object
        Get
            Return Program.GetType("WeldetroKeyConfig.My.MySettings").GetProperty("Default", Any).GetValue(Nothing)
        End Get
    End Property

    Protected Shared Function GetGlobal(ByVal name As String) As Object
        Return Program.GetType("WeldetroKeyConfig.modGlobalDeclarations").GetField(name, Any).GetValue(Nothing)
    End Function

    Protected Shared Sub SetGlobal(ByVal name As String, ByVal value As Object)
        Program.GetType("WeldetroKeyConfig.modGlobalDeclarations").GetField(name, Any).SetValue(Nothing, value)
    End Sub

    ''' <summary>Calls a private method of the window, as its own menu and button handlers do.</summary>
    Protected Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Try
            Return target.GetType().GetMethod(name, Any).Invoke(target, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Throw
        End Try
    End Function

    ''' <summary>Reads a private field or a WithEvents control of a window.</summary>
    Protected Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = target.GetType().GetProperty(name, Any)
        If p IsNot Nothing Then Return p.GetValue(target)
        Return target.GetType().GetField(name, Any).GetValue(target)
    End Function

    Protected Shared Sub SetMember(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Any).SetValue(target, value)
    End Sub

    Protected ReadOnly Property Characteristics As DataGridView
        Get
            Return CType(Member(Main, "dgvCharacteristicsData"), DataGridView)
        End Get
    End Property

    ''' <summary>The characteristic row whose PcdId is the given one.</summary>
    Protected Function Row(ByVal pcdId As String) As DataGridViewRow
        For Each r As DataGridViewRow In Characteristics.Rows
            If CStr(r.Cells("PcdId").Value) = pcdId Then Return r
        Next
        Return Nothing
    End Function

    Protected Function PartValue(ByVal key As String) As String
        For Each r As DataGridViewRow In CType(Member(Main, "dgvPartData"), DataGridView).Rows
            If CStr(r.Cells(0).Value) = key Then Return CStr(r.Cells(1).Value)
        Next
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        boxes.Dispose()
        ' Disposing does not close the window, so no save question comes up.
        If Main IsNot Nothing Then Main.Dispose()
        Dim log As LogManager = CType(GetGlobal("gLogManager"), LogManager)
        If log IsNot Nothing Then log.Close()
        ' The host stand-in keeps its open programs for the whole process: end it for the next tests.
        If GetGlobal("gPcdApp") IsNot Nothing Then CType(GetGlobal("gPcdApp"), PCDLRN.Application).Quit()
        SetGlobal("gPcdApp", Nothing)
        System.Environment.SetEnvironmentVariable("PCDLRN_PART_PROGRAM", oldPartProgram)
        System.Environment.SetEnvironmentVariable("HOME", oldHome)
        Try
            Directory.Delete(Root, True)
        Catch ex As IOException
        End Try
        If unexpected.Count > 0 Then Throw New Xunit.Sdk.XunitException("Unexpected message: " & String.Join(" | ", unexpected))
    End Sub
End Class
