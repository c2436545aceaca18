Imports System.IO
Imports System.Reflection
Imports PcdWeldetro_ObjectLibrary
Imports WeldetroKeyConfig
Imports Xunit

''' <summary>Setup | Defined field contents, as the main window opens it.</summary>
Public Class DefinedFieldContentsTests
    Inherits Workspace

    ''' <summary>
    ''' Private instance members are reached through these flags: TextBox.WndProc and
    ''' DataGridView.ProcessDialogKey are not public.
    ''' </summary>
    Private Const NonPublic As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Opens the window from the Setup menu and runs the steps in it while it is shown.</summary>
    Private Sub InTheWindow(ByVal steps As Action(Of frmDefinedFieldContents))
        ' The steps run from a timer tick so that they execute while the Invoke call below is
        ' still waiting on the open window.
        Dim failure As Exception = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' Every 50 ms the tick looks for a visible instance of the window
                               ' and does nothing until one exists.
                               Dim f As frmDefinedFieldContents = Application.OpenForms.OfType(Of frmDefinedFieldContents).FirstOrDefault(Function(w) w.Visible)
                               If f Is Nothing Then Return
                               ' The timer is stopped before the steps, so they run once even
                               ' though they pump messages while later ticks would otherwise fire.
                               t.Stop()
                               Try
                                   steps(f)
                               Catch ex As Exception
                                   ' A failure is captured and the window closed so the Invoke
                                   ' call returns; an exception thrown inside the tick would reach
                                   ' the message loop instead of the test.
                                   failure = ex
                                   f.Close()
                               End Try
                           End Sub
        t.Start()
        Invoke(Main, "SetupPredefinedValuesMenuItem_Click", Nothing, EventArgs.Empty)
        t.Dispose()
        ' The full ToString, stack trace included, is rethrown as an xUnit failure after the
        ' window has closed.
        If failure IsNot Nothing Then Throw New Xunit.Sdk.XunitException(failure.ToString())
    End Sub

    ''' <summary>Types into a cell as the user does: the cell opens for editing, each key goes to the editor, then Enter.</summary>
    Private Shared Sub TypeInto(ByVal grid As DataGridView, ByVal row As Integer, ByVal column As String, ByVal text As String)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        For Each c As Char In text
            ' Each character is sent as WM_CHAR (0x102) with the character code as wParam, and the
            ' editing TextBox handles it as a keystroke.
            Dim args() As Object = {Message.Create(grid.EditingControl.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)}
            GetType(TextBox).GetMethod("WndProc", NonPublic).Invoke(grid.EditingControl, args)
        Next
        ' Enter through ProcessDialogKey ends the edit and commits the cell as the user's Enter
        ' key would.
        GetType(DataGridView).GetMethod("ProcessDialogKey", NonPublic).Invoke(grid, {Keys.Enter})
    End Sub

    Private Shared Function Shown(ByVal grid As DataGridView) As String()
        ' The new-row placeholder is skipped, and each row becomes "value=description"; an empty
        ' description gives, for example, "2=".
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Format("{0}={1}", r.Cells("colValue").Value, r.Cells("colDescription").Value)).ToArray()
    End Function

    Private Shared Function Saved(ByVal key As String) As String()
        ' Saved values are read per key and language from PredefinedValues/<key>.en-US.xml.
        Return CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(DataPath("PredefinedValues/" & key & ".en-US.xml")).Select(Function(v) String.Format("{0}={1}", v.Value, v.Description)).ToArray()
    End Function

    <Fact>
    Public Sub ValuesAddedEditedAndRemovedOnTwoKeysAreSavedWithOKAndShownAgain()
        Dim keys As CollectionKeyFields = CollectionKeyFields.XmlDeserializeKeyFields(DataPath("Settings/Default.qdascfg.xml"))
        ' Both keys are marked as having predefined values in the default configuration before the
        ' window opens, so both appear in its key list.
        keys.Search("K0012").PredefinedValue = True
        keys.Search("K1005").PredefinedValue = True
        keys.XMLSerializeKeyFields(DataPath("Settings/Default.qdascfg.xml"))
        ' the main window as the program starts it: the default instance, which the closing window shows again
        Main = CType(Program.GetType("WeldetroKeyConfig.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Object).frmMain
        Main.Show()
        Application.DoEvents()
        Dim list As ListBox = Nothing
        Dim grid As DataGridView = Nothing

        InTheWindow(Sub(f)
                        list = CType(Member(f, "listKeys"), ListBox)
                        grid = CType(Member(f, "dgvPredefinedValues"), DataGridView)
                        Assert.StartsWith("K0012", CStr(list.SelectedItem))
                        ' Trace: row 0 gets 1 and One, row 1 gets 2, then row 0's description
                        ' becomes First, giving "1=First" and "2=".
                        TypeInto(grid, 0, "colValue", "1")
                        TypeInto(grid, 0, "colDescription", "One")
                        TypeInto(grid, 1, "colValue", "2")
                        TypeInto(grid, 0, "colDescription", "First")
                        ' Switching to K1005 loads its own, still empty, value list into the grid.
                        list.SelectedIndex = list.Items.IndexOf(list.Items.Cast(Of String).First(Function(k) k.StartsWith("K1005")))
                        Assert.Empty(Shown(grid))
                        TypeInto(grid, 0, "colValue", "A")
                        TypeInto(grid, 1, "colValue", "B")
                        ' The current cell on row 0 makes the Remove menu entry delete value A,
                        ' leaving only B.
                        grid.CurrentCell = grid.Rows(0).Cells("colValue")
                        CType(Member(f, "RemoveToolStripMenuItem"), ToolStripMenuItem).PerformClick()
                        ' Going back to K0012 shows its edits were kept while the other key was
                        ' edited, before OK saves anything.
                        list.SelectedIndex = 0
                        Assert.Equal({"1=First", "2="}, Shown(grid))
                        ' OK writes both keys' lists, which the Saved checks below read back.
                        CType(Member(f, "btnOK"), Button).PerformClick()
                    End Sub)

        Assert.Equal({"1=First", "2="}, Saved("K0012"))
        Assert.Equal({"B="}, Saved("K1005"))
        InTheWindow(Sub(f)
                        Assert.Equal({"1=First", "2="}, Shown(grid))
                        ' On reopening, K0012 is shown first, and index 2 holds K1005 with its
                        ' single value.
                        list.SelectedIndex = 2
                        Assert.Equal({"B="}, Shown(grid))
                        f.Close()
                    End Sub)
    End Sub
End Class
