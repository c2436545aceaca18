Imports PcdWeldetro_ObjectLibrary
Imports WeldetroKeyConfig
Imports Xunit

''' <summary>The K-field configuration editor (Setup | K-Field Configuration).</summary>
<Collection("Configurator windows")>
Public Class KFieldSetupTests
    Inherits Configurator

    ''' <summary>
    ''' Every test reaches rows and columns through this grid, so renaming the grid breaks all of
    ''' them at once.
    ''' </summary>
    Private Shared Function Grid(ByVal f As frmKFieldSetup) As DataGridView
        Return Control(Of DataGridView)(f, "dgvKFieldList")
    End Function

    ''' <summary>
    ''' Scans the rows in order and returns the first whose colKey text equals key, or Nothing when
    ''' no row matches. Callers that chain straight into Cells would then throw a
    ''' NullReferenceException, which is why the K0063 check below uses Assert.NotNull instead.
    ''' </summary>
    Private Shared Function Row(ByVal f As frmKFieldSetup, ByVal key As String) As DataGridViewRow
        For Each r As DataGridViewRow In Grid(f).Rows
            If CStr(r.Cells("colKey").Value) = key Then Return r
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Passes a fresh editor through Shown before returning it. The tests read grid rows straight
    ''' away, so the rows must already be filled by then.
    ''' </summary>
    Private Function NewConfiguration() As frmKFieldSetup
        Return Shown(New frmKFieldSetup())
    End Function

    <Fact>
    Public Sub SaveWritesTheKeyConfigurationAndOpenReadsItBackWithoutRewritingIt()
        Dim f As frmKFieldSetup = NewConfiguration()
        Row(f, "K0006").Cells("colCustomFieldName").Value = "Reference text"
        Row(f, "K0006").Cells("colPersistence").Value = True
        Row(f, "K1005").Cells("colStatus").Value = True
        SetMember(f, "myXMLFileName", "Mine.qdascfg.xml")
        Control(Of ToolStripMenuItem)(f, "menuSave").PerformClick()

        Dim file As String = DataPath("Settings/Mine.qdascfg.xml")
        ' Reads the file back with the deserializer instead of the form. This checks what actually
        ' reached disk, not what the grid still shows.
        Dim saved As CollectionKeyFields = CollectionKeyFields.XmlDeserializeKeyFields(file)
        Assert.Equal("Reference text", saved.Search("K0006").CustomFieldName)
        Assert.True(saved.Search("K0006").Persistence)
        Assert.True(saved.Search("K1005").Status)
        ' Saving also records the name as the last configuration. The editors opened later in this
        ' test load that file, as the K0006 values on the reopened form show.
        Assert.Equal("Mine.qdascfg.xml", Settings.strLastWeldetroConfigFileName)

        ' A file that lacks a supported key is shown with the key added, and stays as it is on disk.
        saved.Remove(saved.Search("K0063"))
        saved.XMLSerializeKeyFields(file)
        Dim before As String = IO.File.ReadAllText(file)
        Dim reopened As frmKFieldSetup = NewConfiguration()
        Assert.Equal("Reference text", Row(reopened, "K0006").Cells("colCustomFieldName").Value)
        Assert.Equal(True, Row(reopened, "K0006").Cells("colPersistence").Value)
        Assert.NotNull(Row(reopened, "K0063"))
        Assert.Equal(before, IO.File.ReadAllText(file))
        ' The key added in memory on load is not treated as a user change, so the form does not
        ' count as modified.
        Assert.False(CBool(Member(reopened, "myDirtyFlag")))
    End Sub

    <Fact>
    Public Sub SaveIsRefusedWhileARowTickedActiveHasNoWhereFromAndTakesItOnceFilled()
        Dim messages As New List(Of String)
        ' The save shows a modal message box, which would block PerformClick. This 50 ms Windows
        ' Forms timer keeps ticking inside that box's message loop; on each tick it records the
        ' box text and closes the box with OK.
        Dim boxes As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler boxes.Tick, Sub()
                                   ' ToList takes a snapshot first, because closing a box changes
                                   ' Application.OpenForms while it is being walked.
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(w) w.GetType().Name = "MessageBoxForm" AndAlso w.Visible).ToList()
                                       messages.Add(CStr(Member(box, "msgbox_text")))
                                       box.DialogResult = DialogResult.OK
                                   Next
                               End Sub
        Dim file As String = DataPath("Settings/Mine.qdascfg.xml")
        ' A throwaway editor supplies the supported key list. With K1005 inactive and its source
        ' emptied, this becomes the file the next editor opens.
        Dim keys As CollectionKeyFields = CType(Member(NewConfiguration(), "supportedKeyFieldList"), CollectionKeyFields)
        keys.Search("K1005").Status = False
        keys.Search("K1005").WhereFrom = ""
        keys.XMLSerializeKeyFields(file)
        Settings.strLastWeldetroConfigFileName = "Mine.qdascfg.xml"
        Dim f As frmKFieldSetup = NewConfiguration()

        Row(f, "K1005").Cells("colStatus").Value = True
        Control(Of ToolStripMenuItem)(f, "menuSave").PerformClick()
        ' Exactly one message is shown, the localized sOperatorMessage2 text. The file on disk
        ' still has K1005 inactive, so the refused save wrote nothing.
        Assert.Equal({CStr(GetGlobal("gRM").GetString("sOperatorMessage2"))}, messages)
        Assert.False(CollectionKeyFields.XmlDeserializeKeyFields(file).Search("K1005").Status)

        Row(f, "K1005").Cells("colWhereFrom").Value = "WELDETRO_CFG"
        Control(Of ToolStripMenuItem)(f, "menuSave").PerformClick()
        ' The timer is disposed before the final checks so it stops polling the open forms.
        boxes.Dispose()
        Assert.Single(messages)
        Assert.True(CollectionKeyFields.XmlDeserializeKeyFields(file).Search("K1005").Status)
        Assert.Equal("WELDETRO_CFG", CollectionKeyFields.XmlDeserializeKeyFields(file).Search("K1005").WhereFrom)
    End Sub

    <Fact>
    Public Sub WhereFromChoicesFollowTheKey()
        Dim f As frmKFieldSetup = NewConfiguration()
        ' Returns the choices offered in the WhereFrom combo cell of the given key's row.
        Dim items = Function(key As String) CType(Row(f, key).Cells("colWhereFrom"), DataGridViewComboBoxCell).Items.Cast(Of String)()
        ' A user key offers the interface and configuration sources, not the host's header, dimension or system.
        Assert.Contains("UI_1", items("K0006"))
        Assert.Contains("WELDETRO_CFG", items("K0006"))
        Assert.DoesNotContain("PCD_HEADER", items("K0006"))
        Assert.DoesNotContain("PCD_DIM", items("K0006"))
        Assert.DoesNotContain("SYST", items("K0006"))
        ' Part header keys may come from the part program header; the serial number only from the system.
        Assert.Contains("PCD_HEADER", items("K1001"))
        Assert.Contains("SYST", items("K2008"))
        Assert.DoesNotContain("UI_1", items("K2008"))
        Assert.True(Row(f, "K2008").Cells("colWhereFrom").ReadOnly)
        ' The fixed keys keep their source, locked.
        Assert.Equal("PCD_DIM", Row(f, "K0001").Cells("colWhereFrom").Value)
        Assert.True(Row(f, "K0001").Cells("colWhereFrom").ReadOnly)
        Assert.Equal("SYST", Row(f, "K0100").Cells("colWhereFrom").Value)
        ' Persistence is open only to the interface sources.
        Assert.False(Row(f, "K0006").Cells("colPersistence").ReadOnly)
        Assert.True(Row(f, "K1005").Cells("colPersistence").ReadOnly)
    End Sub

    <Fact>
    Public Sub WhereFromColumnMenuSetsAllAllEmptyAndAllMarked()
        Dim f As frmKFieldSetup = NewConfiguration()
        Dim col As Integer = Grid(f).Columns("colWhereFrom").Index
        Dim menu As ContextMenuStrip = Grid(f).Columns("colWhereFrom").ContextMenuStrip
        ' The column menu has exactly three entries: for all, for all empty, and for all marked.
        Assert.Equal(3, menu.Items.Count)
        ' Empties K0009 so that "for all empty" has a cell to fill.
        Row(f, "K0009").Cells(col).Value = ""

        ' "For all empty" takes the value under the mouse into the empty cells only.
        SetMember(f, "myMouseLocation", New DataGridViewCellEventArgs(col, Row(f, "K0006").Index))
        Control(Of ToolStripMenuItem)(f, "dgvContextMenuWhereFrom_ValueForAllEmpty").PerformClick()
        Assert.Equal("UI_1", Row(f, "K0009").Cells(col).Value)
        Assert.Equal("WELDETRO_CFG", Row(f, "K1005").Cells(col).Value)

        ' "For all marked" changes the selected rows only.
        Grid(f).ClearSelection()
        Row(f, "K1005").Selected = True
        Control(Of ToolStripMenuItem)(f, "dgvContextMenuWhereFrom_ValueForAllMarked").PerformClick()
        Assert.Equal("UI_1", Row(f, "K1005").Cells(col).Value)
        Assert.Equal("WELDETRO_CFG", Row(f, "K1007").Cells(col).Value)

        ' "For all" changes every editable cell, and no locked one.
        SetMember(f, "myMouseLocation", New DataGridViewCellEventArgs(col, Row(f, "K1007").Index))
        Control(Of ToolStripMenuItem)(f, "dgvContextMenuWhereFrom_ValueForAll").PerformClick()
        Assert.Equal("WELDETRO_CFG", Row(f, "K0006").Cells(col).Value)
        Assert.Equal("PCD_DIM", Row(f, "K0001").Cells(col).Value)
    End Sub

    <Fact>
    Public Sub MaxLengthEditIsMarkedAndResetForMarkedRows()
        Dim f As frmKFieldSetup = NewConfiguration()
        Dim cell As DataGridViewCell = Row(f, "K0006").Cells("colMaxLength")
        ' The current cell and the mouse location together tell the Edit menu which cell to open.
        ' EditingControl exists only if editing really started.
        Grid(f).CurrentCell = cell
        SetMember(f, "myMouseLocation", New DataGridViewCellEventArgs(cell.ColumnIndex, cell.RowIndex))
        Control(Of ToolStripMenuItem)(f, "EditToolStripMenuItem").PerformClick()
        Grid(f).EditingControl.Text = "99"
        Grid(f).EndEdit()
        Assert.Equal("99", cell.Value)
        ' An edited max length is shown bold and locked again once the edit ends.
        Assert.True(cell.Style.Font.Bold)
        Assert.True(cell.ReadOnly)

        Grid(f).ClearSelection()
        Row(f, "K0006").Selected = True
        ' Resetting the marked K0006 row brings the cell back to 14 and removes the bold font.
        Control(Of ToolStripMenuItem)(f, "ResetForAllMarkedToolStripMenuItem").PerformClick()
        Assert.Equal("14", cell.Value)
        Assert.False(cell.Style.Font.Bold)
    End Sub

    <Fact>
    Public Sub QuickReplaceOpensInReplaceMode()
        Dim f As frmKFieldSetup = NewConfiguration()
        Control(Of ToolStripMenuItem)(f, "menuQuickReplace").PerformClick()
        Dim finder As FormFindReplace = CType(Member(f, "m_FindReplaceForm"), FormFindReplace)
        Assert.True(Control(Of ToolStripButton)(finder, "QuickReplaceButton").Checked)
        Assert.True(Control(Of Button)(finder, "btnReplaceAll").Visible)
        ' The find and replace form is never closed by the test, so it is disposed here.
        finder.Dispose()
    End Sub
End Class
