Imports WeldetroKeyConfig
Imports Xunit

''' <summary>Editing the characteristics grid: find and replace, the cell menu, the K2001/K2002 rules, duplicates, Del and the cell checks.</summary>
Public Class EditingTests
    Inherits Workspace

    Private Function Column(ByVal name As String) As Integer
        ' The index is looked up by column name so the cell menu can be given a column position.
        Return Characteristics.Columns(name).Index
    End Function

    ''' <summary>Right-clicks a cell (the cell menu acts on it) and picks a menu entry.</summary>
    Private Sub CellMenu(ByVal handler As String, ByVal pcdId As String, ByVal columnName As String)
        ' The cell-menu handlers act on the cell recorded in myMouseLocation, so setting its
        ' column and row index takes the place of the right-click that records it.
        SetMember(Main, "myMouseLocation", New DataGridViewCellEventArgs(Column(columnName), Row(pcdId).Index))
        Invoke(Main, handler, Nothing, EventArgs.Empty)
    End Sub

    Private Sub SelectRows(ParamArray pcdIds() As String)
        ' The selection is cleared first so only the listed rows are selected; the rule handlers
        ' work on the selected rows.
        Characteristics.ClearSelection()
        For Each id As String In pcdIds
            Row(id).Selected = True
        Next
    End Sub

    Private Function ReplaceAll(ByVal find As String, ByVal replace As String, ByVal matchCase As Boolean, ByVal wholeWord As Boolean) As String
        ' Each call opens a fresh replace window on the characteristics grid with its own options
        ' and disposes it afterwards; OK is prepared for the message box Replace All shows. The
        ' result is the K2002 column joined with commas.
        Using form As New FormFindReplace(Main, FindReplaceModeEnum.ReplaceMode, FindDateGirdViewTypeEnum.WELDETROData)
            form.Show(Main)
            CType(Member(form, "cboFindWhat"), ComboBox).Text = find
            CType(Member(form, "cboReplaceWith"), ComboBox).Text = replace
            CType(Member(form, "chkMatchCase"), CheckBox).Checked = matchCase
            CType(Member(form, "chkMatchWholeWord"), CheckBox).Checked = wholeWord
            Answer(DialogResult.OK)
            CType(Member(form, "btnReplaceAll"), Button).PerformClick()
        End Using
        Return String.Join(",", Characteristics.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("K2002").Value)))
    End Function

    <Fact>
    Public Sub ReplaceAllFollowsMatchCaseAndWholeWordAsTicked()
        StartAndNew("BRACKET.prg")
        Dim before As String = "DIM1.X.CIR1,DIM1.Y.CIR1,KEYIN1.D,FCF1.PLN1.FLATNESS.PLN1"

        ' With whole word, CIR1 is only part of "DIM1.X.CIR1", so nothing changes; with match
        ' case, "cir1" misses the upper-case text; with neither, the two DIM rows change.
        Assert.Equal(before, ReplaceAll("CIR1", "BORE", False, True))
        Assert.Equal(before, ReplaceAll("cir1", "BORE", True, False))
        Assert.Equal("DIM1.X.BORE,DIM1.Y.BORE,KEYIN1.D,FCF1.PLN1.FLATNESS.PLN1", ReplaceAll("cir1", "BORE", False, False))
        Assert.Equal("DIM1.X.BORE,DIM1.Y.BORE,KEYIN1.D,FCF1.PLN1.FLATNESS.PLN1", ReplaceAll("keyin1.d", "KEY", True, True))
        ' Lower-case "keyin1.d" with match case finds nothing, so the message reports zero
        ' replacements.
        Assert.Equal("0 item(s) replaced.", Messages.Last())
        Assert.Equal("DIM1.X.BORE,DIM1.Y.BORE,KEY,FCF1.PLN1.FLATNESS.PLN1", ReplaceAll("KEYIN1.D", "KEY", True, True))
        ' The whole-word replacement of KEYIN1.D also changes K2001 to KEY, but the PcdId column
        ' keeps its id.
        Assert.Equal("KEY", Row("KEYIN1.D").Cells("K2001").Value)
        Assert.Equal("KEYIN1.D", Row("KEYIN1.D").Cells("PcdId").Value)
    End Sub

    <Fact>
    Public Sub FindNextMovesToTheMatchAndReplaceChangesOnlyIt()
        StartAndNew("BRACKET.prg")
        Using form As New FormFindReplace(Main, FindReplaceModeEnum.ReplaceMode, FindDateGirdViewTypeEnum.WELDETROData)
            form.Show(Main)
            CType(Member(form, "cboFindWhat"), ComboBox).Text = "flatness"
            CType(Member(form, "cboReplaceWith"), ComboBox).Text = "FLAT"
            ' A case-insensitive search for "flatness" first lands on the FCF row's PcdId cell.
            form.FindNext()
            Assert.Equal(Row("FCF1.PLN1.FLATNESS").Cells("PcdId"), Characteristics.CurrentCell)
            ' Replace on the PcdId match moves on to K2001 without changing the id; the second
            ' click replaces FLATNESS in K2001 and moves to K2002, whose text stays.
            CType(Member(form, "btnReplace"), Button).PerformClick()
            Assert.Equal(Row("FCF1.PLN1.FLATNESS").Cells("K2001"), Characteristics.CurrentCell)
            CType(Member(form, "btnReplace"), Button).PerformClick()
            ' each layout is applied once, however often its button is clicked
            Dim heights As New List(Of Integer)
            ' Heights are recorded before each click: Replace in replace mode keeps h0, the first
            ' Find changes the layout, the second Find keeps it, and the final Replace restores
            ' h0.
            For Each button As String In {"QuickReplaceButton", "QuickFindButton", "QuickFindButton", "QuickReplaceButton"}
                heights.Add(form.Height)
                CType(Member(form, button), ToolStripButton).PerformClick()
            Next
            Assert.Equal({heights(0), heights(0), heights(2), heights(2)}, heights)
            Assert.Equal(heights(0), form.Height)
        End Using

        Dim fcf As DataGridViewRow = Row("FCF1.PLN1.FLATNESS")
        Assert.Equal({"FCF1.PLN1.FLAT", "FCF1.PLN1.FLATNESS.PLN1"}, {fcf.Cells("K2001").Value, fcf.Cells("K2002").Value})
        Assert.Equal(fcf.Cells("K2002"), Characteristics.CurrentCell)
    End Sub

    ''' <summary>Searching up from a match in the key column goes on at the value of the row above, and stops above the first row.</summary>
    <Fact>
    Public Sub FindNextSearchingUpGoesOnInTheRowAboveAndStopsAtTheTop()
        StartAndNew("BRACKET.prg")
        Dim part As DataGridView = CType(Member(Main, "dgvPartData"), DataGridView)
        ' Row 0's value cell gets the second key's name, so a whole-word search up from row 1
        ' finds it in two places.
        Dim first As String = CStr(part.Rows(0).Cells(0).Value), second As String = CStr(part.Rows(1).Cells(0).Value)
        part.Rows(0).Cells(1).Value = second
        part.CurrentCell = part.Rows(1).Cells(1)
        Using form As New FormFindReplace(Main, FindReplaceModeEnum.FindMode, FindDateGirdViewTypeEnum.WELDETROData)
            form.Show(Main)
            CType(Member(form, "cboLookin"), ComboBox).SelectedIndex = 1
            CType(Member(form, "chkMatchWholeWord"), CheckBox).Checked = True
            CType(Member(form, "chkSearchUp"), CheckBox).Checked = True
            CType(Member(form, "cboFindWhat"), ComboBox).Text = second
            ' Trace: the search up from row 1's value finds row 1's key cell, then row 0's value;
            ' searching for the first key finds row 0's key cell, and one more search above the
            ' top shows a single message.
            form.FindNext()
            Assert.Equal(part.Rows(1).Cells(0), part.CurrentCell)
            form.FindNext()
            Assert.Equal(part.Rows(0).Cells(1), part.CurrentCell)
            CType(Member(form, "cboFindWhat"), ComboBox).Text = first
            form.FindNext()
            Assert.Equal(part.Rows(0).Cells(0), part.CurrentCell)
            Answer(DialogResult.OK)
            form.FindNext()
            Assert.Single(Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TheCellMenuSetsAValueForAllForAllMarkedAndForAllEmptyCells()
        StartAndNew("BRACKET.prg")
        Row("DIM1.X").Cells("K2211").Value = "Gauge"
        ' Value for all empty copies Gauge into every empty K2211 cell, and value for all copies
        ' 1.5 into every K2213 cell.
        CellMenu("dgvContext_TextCol_ValueForAllEmpty_Click", "DIM1.X", "K2211")
        Row("DIM1.Y").Cells("K2213").Value = "1.5"
        CellMenu("dgvContext_TextCol_ValueForAll_Click", "DIM1.Y", "K2213")
        Row("DIM1.X").Cells("FileNumber").Value = "2"
        Characteristics.ClearSelection()
        Row("KEYIN1.D").Cells("FileNumber").Selected = True
        ' Only KEYIN1.D's FileNumber is marked, and DIM1.X was set directly, so those two get 2
        ' while the others keep ALL and file 2 numbers them 1 and 2.
        CellMenu("dgvContext_TextCol_ValueForAllMarked_Click", "DIM1.X", "FileNumber")

        For Each r As DataGridViewRow In Characteristics.Rows
            Assert.Equal({"Gauge", "1.5"}, {r.Cells("K2211").Value, r.Cells("K2213").Value})
        Next
        Assert.Equal({"2", "ALL", "2", "ALL"}, Characteristics.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("FileNumber").Value)).ToArray())
        Assert.Equal({"1", "2"}, {CStr(Row("DIM1.X").Cells("OrderInFile").Value), CStr(Row("KEYIN1.D").Cells("OrderInFile").Value)})
        ' Setting 2 for all puts every row in one file, so OrderInFile is renumbered 1 to 4 in row
        ' order.
        CellMenu("dgvContext_TextCol_ValueForAll_Click", "KEYIN1.D", "FileNumber")
        Assert.Equal({"1", "2", "3", "4"}, Characteristics.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("OrderInFile").Value)).ToArray())
        Assert.True(CBool(Member(Main, "IsFileDirty")))
    End Sub

    <Fact>
    Public Sub TheDefaultRuleGivesK2001ThePcdIdAndK2002ThePcdIdWithItsFeatures()
        StartAndNew("BRACKET.prg")
        ' Both cells are overwritten first, so the rule has to rebuild them: K2001 gets the PcdId
        ' DIM1.Y, and K2002 gets the PcdId plus its feature, DIM1.Y.CIR1.
        Row("DIM1.Y").Cells("K2001").Value = "Y"
        Row("DIM1.Y").Cells("K2002").Value = "Y"
        SelectRows("DIM1.Y")
        CellMenu("dgvContext_TextCol_ApplyDefaultRule_Click", "DIM1.Y", "K2001")
        CellMenu("dgvContext_TextCol_ApplyDefaultRule_Click", "DIM1.Y", "K2002")

        Assert.Equal({"DIM1.Y", "DIM1.Y.CIR1"}, {Row("DIM1.Y").Cells("K2001").Value, Row("DIM1.Y").Cells("K2002").Value})
    End Sub

    ''' <summary>GM rule: K2001 is the ten-character GM code with the characteristic type in its empty slot, K2002 the feature, number and name.</summary>
    <Fact>
    Public Sub TheGMRuleBuildsK2001AndK2002FromAGMDimensionId()
        StartAndNew("GM.prg")
        ' Expected results: H0001__1A2_BORE.X gives H0001LX1A2, the Y row LX becomes LY, SQR.M
        ' gives SQ, and K2002 reads Hole 0001 BORE.
        SelectRows("H0001__1A2_BORE.X", "H0001__1A2_BORE.Y", "H0002__1A2_SQR.M")
        CellMenu("dgvContext_TextCol_ApplyGMRule_Click", "H0001__1A2_BORE.X", "K2001")
        CellMenu("dgvContext_TextCol_ApplyGMRule_Click", "H0001__1A2_BORE.X", "K2002")

        Assert.Equal({"H0001LX1A2", "Hole 0001 BORE"}, {Row("H0001__1A2_BORE.X").Cells("K2001").Value, Row("H0001__1A2_BORE.X").Cells("K2002").Value})
        Assert.Equal("H0001LY1A2", Row("H0001__1A2_BORE.Y").Cells("K2001").Value)
        Assert.Equal("H0002SQ1A2", Row("H0002__1A2_SQR.M").Cells("K2001").Value)
    End Sub

    <Fact>
    Public Sub DuplicateK2001ValuesAreFoundAndMarkedAndTheCheckAfterEditCanBeSwitchedOff()
        StartAndNew("BRACKET.prg")
        ' DIM1.Y's K2001 is made equal to DIM1.X's, so the check reports once and colours both
        ' cells red.
        Row("DIM1.Y").Cells("K2001").Value = "DIM1.X"
        Answer(DialogResult.OK)
        Invoke(Main, "menuCheckDuplicationedItems_Click", Nothing, EventArgs.Empty)

        Assert.Single(Messages)
        Assert.Equal({Drawing.Color.Red, Drawing.Color.Red}, {Row("DIM1.X").Cells("K2001").Style.BackColor, Row("DIM1.Y").Cells("K2001").Style.BackColor})
        ' The after-edit check is on at this point; the menu switches it off in both the global
        ' and the saved setting.
        Invoke(Main, "CheckDuplicationForK2001AfterEditToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.False(CBool(GetGlobal("gValidateManualInput")))
        Assert.False(CBool(Settings.bCheckDuplicationsForK2001AfterEdit))
    End Sub

    <Fact>
    Public Sub DelRemovesTheSelectedRowsAndRenumbersTheRest()
        StartAndNew("BRACKET.prg")
        SelectRows("DIM1.Y", "KEYIN1.D")
        Answer(DialogResult.Yes)
        ' Delete with two selected rows and Yes removes them and renumbers CmdCounter of the
        ' remaining rows as 1 and 2.
        Invoke(Main, "dgvCharacteristicsData_KeyUp", Characteristics, New KeyEventArgs(Keys.Delete))

        Assert.Equal({"DIM1.X", "FCF1.PLN1.FLATNESS"}, Characteristics.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("PcdId").Value)).ToArray())
        Assert.Equal({"1", "2"}, Characteristics.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("CmdCounter").Value)).ToArray())
    End Sub

    ''' <summary>An edited cell is checked against its key: type, length, and K2001 never empty; fixing it clears the mark.</summary>
    <Fact>
    Public Sub EditedCellsAreCheckedAgainstTheirKey()
        Dim keys As PcdWeldetro_ObjectLibrary.CollectionKeyFields = PcdWeldetro_ObjectLibrary.CollectionKeyFields.XmlDeserializeKeyFields(DataPath("Settings/Default.qdascfg.xml"))
        ' Before start, K2411 and K1343 become active and K2212, K1001 and K1343 mandatory, so the
        ' empty K2212 on DIM1.X is flagged as soon as the grid is built.
        keys.Search("K2411").Status = True
        keys.Search("K2212").Mandatory = True
        keys.Search("K1001").Mandatory = True
        keys.Search("K1343").Status = True
        keys.Search("K1343").Mandatory = True
        keys.XMLSerializeKeyFields(DataPath("Settings/Default.qdascfg.xml"))
        StartAndNew("BRACKET.prg")
        Dim rm As Resources.ResourceManager = CType(GetGlobal("gRM"), Resources.ResourceManager)
        Assert.Equal(rm.GetString("sMandatoryField"), Row("DIM1.X").Cells("K2212").ErrorText)
        Dim edit = Sub(column As String, value As String)
                       Dim cell As DataGridViewCell = Row("DIM1.X").Cells(column)
                       ' The value before the edit is recorded as the grid does when editing
                       ' begins; then the new value is set and CellEndEdit runs as when the editor
                       ' closes.
                       SetMember(Main, "myValueBeforeEdit", CStr(cell.FormattedValue))
                       cell.Value = value
                       Invoke(Main, "dgvCharacteristicsData_CellEndEdit", Characteristics, New DataGridViewCellEventArgs(cell.ColumnIndex, cell.RowIndex))
                   End Sub
        ' Trace: "three" is rejected for K2022, 41 characters exceed K2211's limit, empty K2001 is
        ' refused, "someday" is rejected for K2411, and filling K2212 clears its mandatory mark.
        edit("K2022", "three")
        edit("K2211", New String("x"c, 41))
        edit("K2001", "")
        edit("K2411", "someday")
        edit("K2212", "Fixture 7")

        Assert.Equal({rm.GetString("sInvalidData"), rm.GetString("sOutOfMaxLimitation"), rm.GetString("sNotToBeEmpty"), rm.GetString("sInvalidData"), ""},
                     {"K2022", "K2211", "K2001", "K2411", "K2212"}.Select(Function(c) Row("DIM1.X").Cells(c).ErrorText).ToArray())
        ' HasError reports the errors the cells still show.
        Assert.True(CBool(Invoke(Main, "HasError")))
        edit("K2022", "4")
        ' A number in K2022 and a date-formatted value in K2411 clear both marks.
        edit("K2411", "2026-12-15")
        Assert.Equal({"", ""}, {Row("DIM1.X").Cells("K2022").ErrorText, Row("DIM1.X").Cells("K2411").ErrorText})

        Dim part As DataGridView = CType(Member(Main, "dgvPartData"), DataGridView)
        Dim k1900 As DataGridViewRow = part.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "K1900")
        ' 256 characters exceed K1900's length limit in the part data.
        k1900.Cells(1).Value = New String("x"c, 256)
        Invoke(Main, "dgvPartData_CellEndEdit", part, New DataGridViewCellEventArgs(1, k1900.Index))
        Assert.Equal(rm.GetString("sOutOfMaxLimitation"), k1900.Cells(1).ErrorText)

        ' the error count changes only with the errors the cells show
        Dim partCell As Func(Of String, DataGridViewCell) = Function(key) part.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = key).Cells(1)
        Dim partEdit = Sub(key As String, value As String)
                           Dim cell As DataGridViewCell = partCell(key)
                           cell.Value = value
                           Invoke(Main, "dgvPartData_CellEndEdit", part, New DataGridViewCellEventArgs(1, cell.RowIndex))
                       End Sub
        ' The counter is compared with a baseline: valid values in K2022 and K1002 leave it alone,
        ' the three part fixes lower it by two, and clearing K1001 and K1343 brings it back with
        ' the mandatory message on both.
        Dim errors As Func(Of Integer) = Function() CType(Member(Main, "m_ErrorCounter"), ErrorCounter).Count
        Dim count As Integer = errors()
        edit("K2022", "5")
        partEdit("K1002", "Bracket")
        Assert.Equal(count, errors())
        partEdit("K1900", "short")
        partEdit("K1001", "4711")
        partEdit("K1343", "2026-12-15")
        Assert.Equal(count - 2, errors())
        partEdit("K1001", "")
        partEdit("K1343", "")
        Assert.Equal(count, errors())
        Assert.Equal({rm.GetString("sMandatoryField"), rm.GetString("sMandatoryField")},
                     {"K1001", "K1343"}.Select(Function(k) partCell(k).ErrorText).ToArray())
    End Sub
End Class
