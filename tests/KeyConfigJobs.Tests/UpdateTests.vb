Imports System.IO
Imports WeldetroKeyConfig
Imports Xunit

''' <summary>File|Update from part program: Check compares the open data file with the host's program, Update applies the ticked changes.</summary>
Public Class UpdateTests
    Inherits Workspace

    ''' <summary>The data file of BRACKET.prg opened beside the changed program (a copy made with Copy To, then edited in the host).</summary>
    Private Function OpenBesideChangedProgram() As FormUpdate
        ' The steps only work in this order: New and SaveFile write BRACKET's data file into
        ' parts, CloseFile releases it, and the copy in moved is then opened against the changed
        ' program, which the host holds under the same name BRACKET.prg.
        StartAndNew("BRACKET.prg")
        Invoke(Main, "SaveFile")
        Invoke(Main, "CloseFile")
        Directory.CreateDirectory(Path.Combine(Root, "moved"))
        File.Copy(Path.Combine(Root, "parts", "BRACKET.WeldetroData.xml"), Path.Combine(Root, "moved", "BRACKET.WeldetroData.xml"))
        OpenInHost("BRACKET_changed.prg", "moved")
        Invoke(Main, "OpenFile", Path.Combine(Root, "moved", "BRACKET.WeldetroData.xml"))
        Dim form As New FormUpdate(Main)
        form.Show(Main)
        Application.DoEvents()
        ' Pressing Check fills the change lists before the form is handed back.
        CType(Member(form, "btnCheckUpdate"), Button).PerformClick()
        Return form
    End Function

    ''' <summary>
    ''' Each entry reads as its change kind from the second column, then its PcdId, for example
    ''' "Removed KEYIN1.D".
    ''' </summary>
    Private Shared Function Listed(ByVal form As FormUpdate) As String()
        Return CType(Member(form, "lsvUpdatedItems"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text & " " & i.Name).ToArray()
    End Function

    <Fact>
    Public Sub CheckListsAddedRemovedModifiedAndHeaderChangesAndUpdateAppliesTheTickedOnes()
        Using form As FormUpdate = OpenBesideChangedProgram()
            Assert.Equal({"Removed KEYIN1.D", "Added DIM2.X", "Modified DIM1.Y"}, Listed(form))
            Dim header As ListView = CType(Member(form, "lsvHeaderInfoItems"), ListView)
            ' Header changes show the old value, then the new: K1001 goes from SN-0001 to SN-0002,
            ' and K1004 from B to C.
            Assert.Equal({"SN-0001 SN-0002", "B C"}, header.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text & " " & i.SubItems(2).Text).ToArray())

            ' Filter index 1 keeps only additions. Index 0 restores every entry, so that Items(2)
            ' is DIM1.Y again.
            CType(Member(form, "cboFilterItem"), ComboBox).SelectedIndex = 1
            Assert.Equal({"Added DIM2.X"}, Listed(form))
            CType(Member(form, "cboFilterItem"), ComboBox).SelectedIndex = 0

            CType(Member(form, "lsvUpdatedItems"), ListView).Items(2).Selected = True
            CType(Member(form, "FindToolStripMenuItem"), ToolStripMenuItem).PerformClick()
            ' Find moves the main grid's current cell to the UID cell of the selected entry's row.
            Assert.Equal(Row("DIM1.Y").Cells("UID"), Characteristics.CurrentCell)

            CType(Member(form, "UnselectAllToolStripMenuItem"), ToolStripMenuItem).PerformClick()
            header.Items(0).Checked = False
            header.Items(1).Checked = False
            ' With no entry and no header change ticked, Update stays disabled.
            Assert.False(CType(Member(form, "btnUpdate"), Button).Enabled)
            CType(Member(form, "SelectAllToolStripMenuItem"), ToolStripMenuItem).PerformClick()
            header.Items(0).Checked = True
            header.Items(1).Checked = False
            ' Only the serial change is ticked, so K1001 takes SN-0002 and K1004 keeps B.
            CType(Member(form, "btnUpdate"), Button).PerformClick()

            Assert.Empty(Listed(form))
            ' KEYIN1.D is dropped and DIM2.X is appended last. CmdCounter is renumbered 1 to 4 in
            ' row order, and DIM1.Y's nominal goes from 20.000 to 21.000.
            Assert.Equal({"DIM1.X", "DIM1.Y", "FCF1.PLN1.FLATNESS", "DIM2.X"}, Characteristics.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("PcdId").Value)).ToArray())
            Assert.Equal("21.000", Row("DIM1.Y").Cells("Nominal").Value)
            Assert.Equal({"1", "2", "3", "4"}, Characteristics.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("CmdCounter").Value)).ToArray())
            Assert.Equal({"SN-0002", "B"}, {PartValue("K1001"), PartValue("K1004")})
            Assert.True(CBool(Member(Main, "IsFileDirty")))
        End Using
    End Sub
End Class
