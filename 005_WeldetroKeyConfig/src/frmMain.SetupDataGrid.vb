' Rebuilds the characteristics grid and fills the part grid from the key-field list, which is
' reloaded from the XML configuration file named in the settings. First come nine fixed columns:
' counter, UID, type picture, PCD id, nominal, upper and lower tolerance, file number and order in
' file. Then each active key from an accepted source becomes either a row in dgvPartData (key
' numbers 1000 to 1999) or an extra column in dgvCharacteristicsData (all other numbers). A
' progress bar and a status message are shown while this runs. Option Compare Text makes every
' string "=" and "<>" below case-insensitive, including the WhereFrom source checks and the
' literal key names such as "K2202".
Option Compare Text

Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Methods"
	Public Sub SetupDataGrid()
		With dgvCharacteristicsData
			' The old list object is emptied, and then the global is pointed at a fresh list read
			' from the Settings folder under the system-visible data path. So every later loop in
			' this method works on the file's contents, not on earlier state.
			gMyKeyList.Clear()
			gMyKeyList = CollectionKeyFields.XmlDeserializeKeyFields(FileManager.GetSystemVisibleDataPath() + "\Settings\" + My.Settings.strLastWeldetroConfigFileName)
			' The error count is reset and shown again, because the grid is rebuilt from scratch
			' and earlier errors no longer apply to it.
			ResetErrorCount()
			UpdateErrorCounterOnStatusbar()

            ' GUI Designing
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .AllowUserToResizeRows = False
			.AllowUserToResizeColumns = True
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
			.SelectionMode = DataGridViewSelectionMode.FullRowSelect

			.MultiSelect = True
			' Removing all columns also removes the key columns added by an earlier call, so
			' repeated calls rebuild the layout instead of stacking duplicate columns.
			.Columns.Clear()
			Dim maColumn As DataGridViewTextBoxColumn
			Dim maImageColumn As DataGridViewImageColumn
			Dim maComboColumn As DataGridViewComboBoxColumn

			maColumn = New DataGridViewTextBoxColumn
			With maColumn
                .Name = "CmdCounter"
                .HeaderText = gRM.GetString("sCmdCounter")
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ReadOnly = True
            End With
			dgvCharacteristicsData.Columns.Add(maColumn)
			maColumn = Nothing
            ' Eigene Spalte, um UIDs zu speicher, damit man diese
            ' mit einem Blick identifizieren kann. Dieser Ansatz deckt auch
            ' den Fall ab, das in Zeiten der mehrfach Kennlinien Vergabe bei z.B. einer Kennlinie
            ' versehentlich die UID in der Header File manipuiert wurde.
            maColumn = New DataGridViewTextBoxColumn
            With maColumn
                .Name = "UID"
                .HeaderText = "UID"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ReadOnly = True
            End With
            dgvCharacteristicsData.Columns.Add(maColumn)
            maColumn = Nothing
            maImageColumn = New DataGridViewImageColumn
			With maImageColumn
				.Name = "CmdTypePicture"
				.CellTemplate = New ImageCell ' Mono inserts a cell assigned by index instead of replacing it, so rows start with ImageCells
				.HeaderText = gRM.GetString("sType")
			End With
			dgvCharacteristicsData.Columns.Add(maImageColumn)
			' Sort mode and read-only are set after the column has been added to the grid, unlike
			' the text columns, which are fully configured before adding.
			With maImageColumn
				.SortMode = DataGridViewColumnSortMode.Automatic
				.ReadOnly = True
			End With
			maImageColumn = Nothing
			maColumn = New DataGridViewTextBoxColumn
			With maColumn
                .Name = "PcdId"
                .HeaderText = gRM.GetString("sPcdId")
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .ReadOnly = True
            End With
			dgvCharacteristicsData.Columns.Add(maColumn)
			maColumn = Nothing

            ' Columns which represents the nominal and tolereance values
            maColumn = New DataGridViewTextBoxColumn
            With maColumn
                .Name = "Nominal"
                .HeaderText = gRM.GetString("sNominal")
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ReadOnly = True
                .Visible = True
            End With
            dgvCharacteristicsData.Columns.Add(maColumn)
			maColumn = Nothing
			maColumn = New DataGridViewTextBoxColumn
            With maColumn
                .Name = "UTol"
                .HeaderText = gRM.GetString("sUpperTolerance")
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ReadOnly = True
                .Visible = True
            End With
			dgvCharacteristicsData.Columns.Add(maColumn)
			maColumn = Nothing
            maColumn = New DataGridViewTextBoxColumn
            With maColumn
                .Name = "LTol"
                .HeaderText = gRM.GetString("sLowerTolerance")
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ReadOnly = True
                .Visible = True
            End With
            dgvCharacteristicsData.Columns.Add(maColumn)
            maColumn = Nothing

        'SET READONLY COLUMN BACKCOLOR
		Dim i As Integer
			' Indices 0 to 6 are exactly the seven columns added so far: CmdCounter, UID,
			' CmdTypePicture, PcdId, Nominal, UTol and LTol. Inserting or reordering a column
			' above this loop changes which columns get the read-only colour.
			For i = 0 To 6
				dgvCharacteristicsData.Columns(i).DefaultCellStyle.BackColor = Me.m_ColorManager.ReadOnlyCellBackColor
			Next
        ' The file-number column is a read-only combo whose items are "ALL", "N-A" and "1" to
        ' "12". With DisplayStyle Nothing no drop-down button is drawn, so the cell looks like
        ' plain text.
        maComboColumn = New DataGridViewComboBoxColumn
		With maComboColumn
			.FlatStyle = System.Windows.Forms.FlatStyle.Popup
			.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
			.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

			.ReadOnly = True
			.DefaultCellStyle.BackColor = Me.m_ColorManager.DefaultCellStyleBackColor
			.SortMode = DataGridViewColumnSortMode.Automatic
			.Name = "FileNumber"
            .HeaderText = gRM.GetString("sFileNumber")
            .Items.Add("ALL") '"Alle"

            .Items.Add("N-A")
            .Items.Add("1")
            .Items.Add("2")
            .Items.Add("3")
            .Items.Add("4")
            .Items.Add("5")
            .Items.Add("6")
            .Items.Add("7")
            .Items.Add("8")
            .Items.Add("9")
            .Items.Add("10")
            .Items.Add("11")
            .Items.Add("12")
        End With
		dgvCharacteristicsData.Columns.Add(maComboColumn)
        maComboColumn = Nothing
        ' OrderInFile is the only fixed column left editable (ReadOnly False). It gets the default
        ' cell colour, not the read-only colour.
        maColumn = New DataGridViewTextBoxColumn
        With maColumn
            .Name = "OrderInFile"
            .HeaderText = gRM.GetString("sOrderInFile")
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ReadOnly = False
            .DefaultCellStyle.BackColor = Me.m_ColorManager.DefaultCellStyleBackColor
            .SortMode = DataGridViewColumnSortMode.Automatic

        End With
        dgvCharacteristicsData.Columns.Add(maColumn)
        maComboColumn = Nothing
        ' Freezing a DataGridView column also freezes every column to its left, so all nine fixed
        ' columns stay in view while the key columns added later scroll horizontally.
        dgvCharacteristicsData.Columns("OrderInFile").Frozen = True
        UpdateStatusMessage(gRM.GetString("sSettingupDatagrid"))
        ' The maximum is Count - 1 because the loop below sets Value to each index up to Count -
        ' 1. With 0 or 1 entries the maximum is 0, and the loop does not run at all because it
        ' starts at 3.
        If gMyKeyList.Count > 1 Then
			MyProgressBar.Maximum = gMyKeyList.Count - 1
			MyProgressBar.Value = 0
		Else
			MyProgressBar.Maximum = 0
			MyProgressBar.Value = 0
		End If
		MyProgressBar.Visible = True

		Dim Nummer As Integer
        Dim Name As String
		Dim Desc As String
		Dim strKey As String
		' Indexes 0 to 2 of the key list are skipped, so its first three entries never produce a
		' row or column.
		For i = 3 To gMyKeyList.Count - 1
			MyProgressBar.Value = i
 
			' Only active keys from these sources are shown; inactive keys and keys from any
			' other source are ignored.
			If gMyKeyList(i).Status = True And (gMyKeyList(i).WhereFrom = classKeyField.EnumWhereFromValues.WELDETRO_CFG.ToString Or gMyKeyList(i).WhereFrom = classKeyField.EnumWhereFromValues.TRACE.ToString Or gMyKeyList(i).WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString Or gMyKeyList(i).WhereFrom = classKeyField.EnumWhereFromValues.PCD_DIM.ToString Or gMyKeyList(i).WhereFrom = classKeyField.EnumWhereFromValues.PCD_COMMENT.ToString) Then
                strKey = gMyKeyList(i).Key
				Desc = gMyKeyList(i).FieldName
				Name = gMyKeyList(i).CustomFieldName
				' Characters 2 to 5 of the key are read as a number, e.g. "K1005" gives 1005 and
				' "K2101" gives 2101. A key shorter than five characters makes Substring throw,
				' and non-numeric characters there make CInt throw.
				Nummer = CInt(strKey.Substring(1, 4))
				' LIMIT ADD COLUMN
				If Nummer > 999 And Nummer < 2000 Then

					' Keys numbered 1000 to 1999 become two-cell rows in the part grid: cell 0
					' holds the key text and cell 1 holds the value to enter.
					Dim dgrRowPartData As New DataGridViewRow
					Dim dtctCellSpec As New DataGridViewTextBoxCell
					dtctCellSpec.Value = strKey
					dgrRowPartData.Cells.Add(dtctCellSpec)


					' Predefined keys get a combo cell whose items come from
					' "<key>.<language>.xml" in the predefined-value folder. Each item is shown as
					' "Value | Description".
					If gMyKeyList(i).PredefinedValue = True Then
						Dim dtctCellSpecValue = New DataGridViewComboBoxCell
						dtctCellSpecValue.FlatStyle = System.Windows.Forms.FlatStyle.Popup
						dtctCellSpecValue.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
						Dim lstDefinedFieldContent = New CollectionDefinedFieldContents
						Dim strPredefinedFieldContentFile As String = My.Settings.strPredefinedValuePath + "\" + strKey + "." + gsLanguage + ".xml"
						lstDefinedFieldContent = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strPredefinedFieldContentFile)
						For Each obj As classDefinedFieldContent In lstDefinedFieldContent
							dtctCellSpecValue.Items.Add(obj.Value + " | " + obj.Description)
						Next
						' An empty value leaves the combo with no item selected at first. The
						' tooltip shows the custom field name when one is set, else the field
						' name; the other branches use the same fallback.
						dtctCellSpecValue.Value = "" 'First value should be none
                        	If Name = "" Then
							dtctCellSpecValue.ToolTipText = Desc
						Else
							dtctCellSpecValue.ToolTipText = Name
						End If
						dgrRowPartData.Cells.Add(dtctCellSpecValue)
					ElseIf gMyKeyList(i).Catalog <> "" Then

						' Catalog keys get a combo cell built from "<Catalog>.WeldetroCatalog.xml"
						' in the parsed-catalog folder.
						Dim dtctCellSpecValue = New DataGridViewComboBoxCell
						dtctCellSpecValue.FlatStyle = System.Windows.Forms.FlatStyle.Popup
						dtctCellSpecValue.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
						Dim lstCatalogValues As CollectionWeldetroCatalogValues
						Dim blnCatalogLoaded As Boolean = False
                        ' Any exception while loading the catalog is swallowed. The cell is then
                        ' still added, with no items, no value and no tooltip, so the row keeps
                        ' its two cells.
                        Try
                            lstCatalogValues = classWeldetroMainCatalog.XmlDeserializeclassWeldetroMainCatalog(My.Settings.ParsedCatalogXMLFilesPath + "\" + gMyKeyList(i).Catalog + ".WeldetroCatalog.xml").CatalogValues
                            blnCatalogLoaded = True
                        Catch
						End Try
						If blnCatalogLoaded Then
						For Each obj As classWeldetroCatalogValue In lstCatalogValues
                            ' Item text is the catalog number in parentheses plus the non-empty
                            ' Kxxx2, Kxxx3 and Kxxx4 parts in brackets. For example, Number 7 with
                            ' Kxxx2 "A", Kxxx3 "B" and Kxxx4 "" gives "(7) [A] [B]". Combinations
                            ' not matched here, such as only Kxxx4 set or Kxxx2 and Kxxx4 without
                            ' Kxxx3, fall to the last branch and show only "(7)".
                            If obj.Kxxx2 <> "" And obj.Kxxx3 <> "" And obj.Kxxx4 <> "" Then
                                dtctCellSpecValue.Items.Add("(" & obj.Number & ") [" & obj.Kxxx2 & "] [" & obj.Kxxx3 & "] [" & obj.Kxxx4 & "]")
                            ElseIf obj.Kxxx2 <> "" And obj.Kxxx3 <> "" And obj.Kxxx4 = "" Then
                                dtctCellSpecValue.Items.Add("(" & obj.Number & ") [" & obj.Kxxx2 & "] [" & obj.Kxxx3 & "]")
                            ElseIf obj.Kxxx2 <> "" And obj.Kxxx3 = "" And obj.Kxxx4 = "" Then
                                dtctCellSpecValue.Items.Add("(" & obj.Number & ") [" & obj.Kxxx2 & "]")
                            ElseIf obj.Kxxx2 = "" And obj.Kxxx3 <> "" And obj.Kxxx4 = "" Then
                                dtctCellSpecValue.Items.Add("(" & obj.Number & ") [" & obj.Kxxx3 & "]")
                            Else
                                dtctCellSpecValue.Items.Add("(" & obj.Number & ")")
                            End If
						Next
						dtctCellSpecValue.Value = "" 'First value should be none
                        If Name = "" Then
                            dtctCellSpecValue.ToolTipText = Desc
                        Else
                            dtctCellSpecValue.ToolTipText = Name
                        End If
						End If
                        dgrRowPartData.Cells.Add(dtctCellSpecValue)
					Else
						' Keys that are neither predefined nor catalog-backed get an empty
						' free-text cell.
						Dim dtctCellSpecValue As New DataGridViewTextBoxCell
						dtctCellSpecValue.Value = ""
                        If Name = "" Then
                            dtctCellSpecValue.ToolTipText = Desc
                        Else
                            dtctCellSpecValue.ToolTipText = Name
                        End If
                        dgrRowPartData.Cells.Add(dtctCellSpecValue)
					End If
					' The key cell is always locked. The value cell stays editable with the
					' default colour, except for keys from TRACE or PCD_HEADER, which get their
					' own colour and are locked.
					dgrRowPartData.Cells(0).ReadOnly = True
                    dgrRowPartData.Cells(1).ReadOnly = False
                    If gMyKeyList(i).WhereFrom = classKeyField.EnumWhereFromValues.TRACE.ToString Then
                        dgrRowPartData.Cells(1).Style.BackColor = Me.m_ColorManager.TraceValueCellBackColor
                        dgrRowPartData.Cells(1).ReadOnly = True

                    ElseIf gMyKeyList(i).WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString Then
                        dgrRowPartData.Cells(1).Style.BackColor = Me.m_ColorManager.PCDHeaderCellBackColor
                        dgrRowPartData.Cells(1).ReadOnly = True

                    Else
                        dgrRowPartData.Cells(1).Style.BackColor = Me.m_ColorManager.DefaultCellStyleBackColor

                    End If
                    'Adding key values to Part datagrid
                    dgvPartData.Rows.Add(dgrRowPartData)

                Else
                    ' Keys numbered outside 1000 to 1999, including those below 1000, become
                    ' columns of the characteristics grid named and headed by the key itself.
                    Dim strKeyCols As String
                    strKeyCols = strKey
                    ' These five keys are never turned into columns. Because of Option Compare
                    ' Text, lower-case spellings match as well.
                    If strKey = "K2202" Or strKey = "K2205" Or strKey = "K2220" Or strKey = "K2221" Or strKey = "K2222" Then
                        Continue For
                    End If
                    ' Keys sourced from TRACE are skipped as columns, while in the 1000 to 1999
                    ' range they still become locked rows.
                    If (gMyKeyList(i).WhereFrom = classKeyField.EnumWhereFromValues.TRACE.ToString) Then
                        Continue For 'Const exmaple K2201
                    End If

                    ' Predefined keys become combo columns filled from the same per-key,
                    ' per-language file as the predefined rows. DisplayStyle Nothing hides the
                    ' drop-down button.
                    If (gMyKeyList(i).PredefinedValue = True) Then
                        Dim col = New DataGridViewComboBoxColumn
                        col.FlatStyle = System.Windows.Forms.FlatStyle.Popup
                        col.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

                        col.Name = strKeyCols
                        col.HeaderText = strKey

                        Dim lstDefinedFieldContent = New CollectionDefinedFieldContents
                        Dim strPredefinedFieldContentFile As String = My.Settings.strPredefinedValuePath + "\" + strKey + "." + gsLanguage + ".xml"
                        lstDefinedFieldContent = CollectionDefinedFieldContents.XmlDeserializeDefinedFieldContents(strPredefinedFieldContentFile)
                        For Each obj As classDefinedFieldContent In lstDefinedFieldContent
                            col.Items.Add(obj.Value + " | " + obj.Description)

                        Next

                        If Name = "" Then
                            ' Setting the tooltip on the cell template makes it apply to the cells
                            ' of rows added to this column later.
                            col.CellTemplate.ToolTipText = Desc
                        Else
                            col.CellTemplate.ToolTipText = Name
                        End If
                        dgvCharacteristicsData.Columns.Add(col)
                    ElseIf gMyKeyList(i).Catalog <> "" Then
                        Dim col = New DataGridViewComboBoxColumn
                        col.FlatStyle = System.Windows.Forms.FlatStyle.Popup

                        col.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                        col.Name = strKeyCols
                        col.HeaderText = strKey

                        Dim lstCatalogValues As CollectionWeldetroCatalogValues
                        Dim blnCatalogLoaded As Boolean = False
                        ' As in the row case, a failed catalog load is swallowed, and the column
                        ' is still added, just with an empty item list.
                        Try
                            lstCatalogValues = classWeldetroMainCatalog.XmlDeserializeclassWeldetroMainCatalog(My.Settings.ParsedCatalogXMLFilesPath + "\" + gMyKeyList(i).Catalog + ".WeldetroCatalog.xml").CatalogValues
                            blnCatalogLoaded = True
                        Catch
                        End Try

                        If blnCatalogLoaded Then
                        For Each obj As classWeldetroCatalogValue In lstCatalogValues

                            If obj.Kxxx2 <> "" And obj.Kxxx3 <> "" And obj.Kxxx4 <> "" Then
                                col.Items.Add("(" & obj.Number & ") [" & obj.Kxxx2 & "] [" & obj.Kxxx3 & "] [" & obj.Kxxx4 & "]")
                            ElseIf obj.Kxxx2 <> "" And obj.Kxxx3 <> "" And obj.Kxxx4 = "" Then
                                col.Items.Add("(" & obj.Number & ") [" & obj.Kxxx2 & "] [" & obj.Kxxx3 & "]")
                            ElseIf obj.Kxxx2 <> "" And obj.Kxxx3 = "" And obj.Kxxx4 = "" Then
                                col.Items.Add("(" & obj.Number & ") [" & obj.Kxxx2 & "]")
                            ElseIf obj.Kxxx2 = "" And obj.Kxxx3 <> "" And obj.Kxxx4 = "" Then
                                col.Items.Add("(" & obj.Number & ") [" & obj.Kxxx3 & "]")
                            Else
                                col.Items.Add("(" & obj.Number & ")")
                            End If

                        Next
                        End If
                        If Name = "" Then
                            col.CellTemplate.ToolTipText = Desc
                        Else
                            col.CellTemplate.ToolTipText = Name
                        End If

                        dgvCharacteristicsData.Columns.Add(col)
                    Else
                        ' This overload creates a plain text column, using the key as both its
                        ' name and its header.
                        dgvCharacteristicsData.Columns.Add(strKeyCols, strKey) 'Text

                        If Name = "" Then
                            dgvCharacteristicsData.Columns(strKeyCols).CellTemplate.ToolTipText = Desc
                        Else
                            dgvCharacteristicsData.Columns(strKeyCols).CellTemplate.ToolTipText = Name
                        End If

                    End If

                    ' The column is looked up by its key name, so these styles apply whichever of
                    ' the three column types was just added.
                    dgvCharacteristicsData.Columns(strKeyCols).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    dgvCharacteristicsData.Columns(strKeyCols).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    dgvCharacteristicsData.Columns(strKeyCols).DefaultCellStyle.BackColor = Me.m_ColorManager.DefaultCellStyleBackColor

                    ' These five keys are shown as columns but locked, and they get the same
                    ' colour as the fixed read-only columns.
                    If strKeyCols = "K2101" Or strKeyCols = "K2110" Or strKeyCols = "K2111" Or strKeyCols = "K2112" Or strKeyCols = "K2113" Then
                        dgvCharacteristicsData.Columns(strKeyCols).ReadOnly = True
                        dgvCharacteristicsData.Columns(strKeyCols).DefaultCellStyle.BackColor = Me.m_ColorManager.ReadOnlyCellBackColor

                    End If

                End If
            End If

		Next
		' The progress bar is reset and hidden, and the status returns to ready once all keys are
		' processed.
		MyProgressBar.Value = 0
		MyProgressBar.Visible = False
		UpdateStatusMessage(gRM.GetString("sReady"))
        End With
	End Sub

#End Region

End Class
