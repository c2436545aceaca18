' Applies per-row edit locks, background colors and some fixed values to the key-field grid
' dgvKFieldList. SetSpecialSettings walks every row and first applies generic rules:
' colPredefinedValue and colCatalog lock each other, and colPersistence opens only for the sources
' UI_1, UI_2 and UI_3. A Select Case on colKey then overrides cells for listed keys and narrows
' the row's source combo box through RemoveItemsFromComboBoxWhereFrom, passing the row and eight
' Boolean flags. Light gray marks every cell this code locks, antique white every cell it unlocks.
' Option Compare Text makes the string comparisons in this file case-insensitive.
Option Compare Text

Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmKFieldSetup
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

    ''' <summary>
    ''' In Abhängigkeit von Vereinbarungen muss die Behandlung und Darstellung einzelner Schlüsselfelder besonders geregelt werden.
    ''' Dies betrifft zum Beispiel die vorgegebenen und ausschließlich erlaubten zu verwendenden Werte für die Schlüsselfelder K0001-K0004.
    ''' </summary>
    Private Sub SetSpecialSettings()

        ' Reassigned at the start of each row from the checkbox as it stands before any key case
        ' below changes that cell, so it never carries a value over from the previous row.
        Dim predefined As Boolean
        ' Loop variable of the For Each; each row is handled completely, generic rules and then
        ' its key case, before the next row is read, and no value passes from one row to the next.
        Dim newrow As DataGridViewRow
        ' Displayed catalog text of the current row, read after the predefined rule may have
        ' locked the catalog but before any key case writes colCatalog.
        Dim selectionCatalog As String

        ' Zeile aktuell in Arbeit
        For Each newrow In dgvKFieldList.Rows

            ' Property der zeienweise eingetragenen Checkbox-Option abfragen
            predefined = CBool(newrow.Cells("colPredefinedValue").FormattedValue)

            ' The predefined flag and the catalog exclude each other, and a checked flag locks the
            ' catalog. CBool converts the displayed value, so a value that does not convert to
            ' Boolean raises InvalidCastException and leaves the method with the remaining rows
            ' unhandled. Example: a row with the flag checked and an empty catalog gets a gray,
            ' locked catalog here, while the check below leaves the flag itself editable.
            If predefined = True Then
                ' Wenn vorgegebene Werte gelten, die Eintragung aus der Texten ist gesperrt
                newrow.Cells("colCatalog").ReadOnly = True
                ' Für optischen Eindruck graue Unterlegung
                newrow.Cells("colCatalog").Style.BackColor = Color.LightGray
            Else
                ' An unchecked flag reopens the catalog on every call, even where an earlier call
                ' locked it; for K0001, K0002, K0004, K0005, K0100 and K2142 the key case below
                ' locks it again within the same pass.
                newrow.Cells("colCatalog").ReadOnly = False
                ' Optischer Eindruck für Zellen ohne Sperrung ist im Normalfall antikweiss
                newrow.Cells("colCatalog").Style.BackColor = Color.AntiqueWhite
            End If

            ' Wenn vorgegebene Werte gelten, ist ein Eintrag und ein Auswahl des Katalognamens nicht möglich
            selectionCatalog = CStr(newrow.Cells("colCatalog").FormattedValue)

            ' The reverse rule: any catalog text locks the flag, and only an empty catalog frees
            ' it. Example: catalog K4220 with the flag unchecked leaves the catalog editable
            ' through the rule above but locks the flag here, so the catalog has to be cleared and
            ' the method run again before the flag can be checked.
            If selectionCatalog = "" Then
                newrow.Cells("colPredefinedValue").ReadOnly = False
                newrow.Cells("colPredefinedValue").Style.BackColor = Color.AntiqueWhite
            Else
                ' If a row arrives with the flag checked and a catalog filled in, for example from
                ' loaded data, this branch and the predefined rule above lock both cells in the
                ' same pass.
                newrow.Cells("colPredefinedValue").ReadOnly = True
                newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
            End If

            ' Behandlung der Combobox Spalte "Zugriffsquelle"
            ' Abhängig vom Auftrag es Feldes, dürfen nicht alle Auswahlwerte angezeigt werden bzw. nur auswählbar sein ...

            If newrow.Cells("colWhereFrom").Value = "UI_1" Or
            newrow.Cells("colWhereFrom").Value = "UI_2" Or
            newrow.Cells("colWhereFrom").Value = "UI_3" Then
                ' Behandlung der zweiten ComboBox Column, in der Persistence gewählt wird
                ' Persistence wird nur bei from um die Option "UI_1","UI_2","UI_3" freigegeben, ansonsten gesperrt
                newrow.Cells("colPersistence").ReadOnly = False
                ' Persistence is editable only for the three UI sources; under Option Compare Text
                ' a source stored as ui_2 still matches. The three comparisons are joined with Or,
                ' which evaluates all of them.
                newrow.Cells("colPersistence").Style.BackColor = Color.AntiqueWhite
            Else
                ' Any other source resets persistence to False on every call, so a persistence
                ' choice survives only while the source stays UI_1, UI_2 or UI_3. Example: a row
                ' switched from UI_1 to SYST loses its persistence flag the next time this method
                ' runs.
                newrow.Cells("colPersistence").Value = False
                newrow.Cells("colPersistence").ReadOnly = True
                newrow.Cells("colPersistence").Style.BackColor = Color.LightGray
            End If

            ' The generic checks above read colCatalog, colPredefinedValue and colWhereFrom before
            ' the cases below write them. A value assigned in a case, such as the catalog K4220
            ' for K0005 or the source PCD_DIM for K0001, feeds those checks only on the next call.
            ' The key match is case-insensitive because of Option Compare Text. A key not listed
            ' here gets only the generic rules. This method never sets ReadOnly to False on
            ' colStatus, colMandatory or colWhereFrom, so a lock set there stays for as long as
            ' the grid keeps the row.
            Select Case newrow.Cells("colKey").Value

                ' K0001, K0002, K0004 and K0100 are fully fixed: status and mandatory on, no
                ' predefined value, no catalog and a fixed source, all locked. They differ only in
                ' the source: PCD_DIM for K0001 and K0002, SYST for K0004 and K0100.
                Case "K0001" ' Bereich,Version,Schluesselfeldstandard,Sprachen setzen 
                    ' The values are written again on every call, so these fixed keys return to
                    ' the same state each time, and the locks keep the user from changing them in
                    ' between.
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colMandatory").Value = True
                    newrow.Cells("colMandatory").Style.BackColor = Color.LightGray
                    newrow.Cells("colMandatory").ReadOnly = True
                    ' Forcing the flag off and the catalog empty keeps the pair consistent with
                    ' the generic rules: on the next call the empty catalog frees the flag and the
                    ' unchecked flag frees the catalog, and this case then locks both again in the
                    ' same pass.
                    newrow.Cells("colPredefinedValue").Value = False
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True
                    newrow.Cells("colCatalog").Value = ""
                    newrow.Cells("colCatalog").Style.BackColor = Color.LightGray
                    newrow.Cells("colCatalog").ReadOnly = True

                    ' The cell receives the enum member name as text, here "PCD_DIM". That is the
                    ' same string form as the UI_1, UI_2 and UI_3 values compared above.
                    newrow.Cells("colWhereFrom").Value = classKeyField.EnumWhereFromValues.PCD_DIM.ToString
                    newrow.Cells("colWhereFrom").Style.BackColor = Color.LightGray
                    newrow.Cells("colWhereFrom").ReadOnly = True

                ' The statements are the same as for K0001; the four fully fixed keys share no
                ' helper, so a change to their layout has to be repeated in each of their cases.
                Case "K0002" ' Programm Identifikation Neutrale Datei setzen
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colMandatory").Value = True
                    newrow.Cells("colMandatory").Style.BackColor = Color.LightGray
                    newrow.Cells("colMandatory").ReadOnly = True
                    newrow.Cells("colPredefinedValue").Value = False
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True
                    newrow.Cells("colCatalog").Value = ""
                    newrow.Cells("colCatalog").Style.BackColor = Color.LightGray
                    newrow.Cells("colCatalog").ReadOnly = True

                    newrow.Cells("colWhereFrom").Value = classKeyField.EnumWhereFromValues.PCD_DIM.ToString
                    newrow.Cells("colWhereFrom").Style.BackColor = Color.LightGray
                    newrow.Cells("colWhereFrom").ReadOnly = True

                ' Same locks and values as K0001 and K0002, with the SYST member name written as
                ' the source text instead of PCD_DIM.
                Case "K0004" ' Programm Identifikation Dateiname setzen
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colMandatory").Value = True
                    newrow.Cells("colMandatory").Style.BackColor = Color.LightGray
                    newrow.Cells("colMandatory").ReadOnly = True
                    newrow.Cells("colPredefinedValue").Value = False
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True
                    newrow.Cells("colCatalog").Value = ""
                    newrow.Cells("colCatalog").Style.BackColor = Color.LightGray
                    newrow.Cells("colCatalog").ReadOnly = True

                    newrow.Cells("colWhereFrom").Value = classKeyField.EnumWhereFromValues.SYST.ToString
                    newrow.Cells("colWhereFrom").Style.BackColor = Color.LightGray
                    newrow.Cells("colWhereFrom").ReadOnly = True

                ' Only the predefined flag and the catalog are fixed here; status and mandatory
                ' stay under user control. Because the generic rules above read the old values, a
                ' catalog that was empty before this call leaves the flag unlocked there, and this
                ' case locks it straight after.
                Case "K0005" ' Maschine 
                    ' Catalog ist fixiert "K4220"
                    newrow.Cells("colPredefinedValue").Value = False
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True
                    ' K4220 is the only non-empty catalog value this method writes; every other
                    ' catalog assignment clears the cell.
                    newrow.Cells("colCatalog").Value = "K4220"
                    newrow.Cells("colCatalog").Style.BackColor = Color.LightGray
                    newrow.Cells("colCatalog").ReadOnly = True

                    ' Combobox Liste "Zugriffsquelle" einschränken 
                    ' RemoveItemsFromComboBoxWhereFrom(newrow, keinspeziellesFeld, Setup, UI_1, UI_2, UI_3, Calculated, Selection, ExternCalculated)
                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                ' This group passes the same eight flags as K0005, K0015, K1900, K2404, K2630,
                ' K2900 and the K1003, K2301 and K2406 groups, but unlike K0005 it leaves the
                ' predefined flag and the catalog to the generic rules.
                Case "K0006", "K0007", "K0008", "K0009", "K0010", "K0011", "K0012", "K0013", "K0014", "K0016", "K0017", "K0020", "K0021", _
                     "K0053", "K0054", "K0055", "K0056", "K0057", "K0058", "K0059", "K0060", "K0061", "K0062", "K0063"

                    ' Combobox Liste Zugriffsquelle" einschränken 
                    ' RemoveItemsFromComboBoxWhereFrom(newrow, keinspeziellesFeld, Setup, UI_1, UI_2, UI_3, Calculated, Selection, ExternCalculated) 
                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                ' The flag is forced on and locked. In this pass the catalog lock above still came
                ' from the old flag value; from the next call the checked flag keeps the catalog
                ' locked and gray, and any catalog text already entered stays in the cell.
                Case "K0015" ' Datum 
                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True
                    ' Combobox Liste Zugriffsquelle einschränken 
                    ' RemoveItemsFromComboBoxWhereFrom(newrow, keinspeziellesFeld, Setup, UI_1, UI_2, UI_3, Calculated, Selection, ExternCalculated)
                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                ' Like K0001, K0002 and K0004, this fully fixed key does not call
                ' RemoveItemsFromComboBoxWhereFrom, so the item list of its source combo box is
                ' not narrowed by this method.
                Case "K0100" ' Ursprungskennzeichen 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colMandatory").Value = True
                    newrow.Cells("colMandatory").Style.BackColor = Color.LightGray
                    newrow.Cells("colMandatory").ReadOnly = True
                    newrow.Cells("colPredefinedValue").Value = False
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True
                    newrow.Cells("colCatalog").Value = ""
                    newrow.Cells("colCatalog").Style.BackColor = Color.LightGray
                    newrow.Cells("colCatalog").ReadOnly = True

                    newrow.Cells("colWhereFrom").Value = classKeyField.EnumWhereFromValues.SYST.ToString
                    newrow.Cells("colWhereFrom").Style.BackColor = Color.LightGray
                    newrow.Cells("colWhereFrom").ReadOnly = True

                ' Status is forced on and locked while mandatory is left alone. Against the K0006
                ' group's flags, the first position is False and the fifth True; K1004 passes
                ' exactly the same flags.
                Case "K1001" ' Anlagennummer 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, False, False, True, True, True, False, True, True)

                ' Same handling as K1001 except that the last flag is False.
                Case "K1002" ' Anlagenkatalog 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, False, False, True, True, True, False, True, False)

                Case "K1004" ' Anlagendaten Annahme 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, False, False, True, True, True, False, True, True)

                ' Keys in this group keep all cells under the generic rules and user control; the
                ' case only narrows the source list with the same flags as the K0006 group.
                Case "K1003", "K1005", "K1007", "K1022", "K1031", "K1032", "K1041", "K1042", "K1053", "K1072", "K1081", "K1082", _
                     "K1083", "K1085", "K1086", "K1087", "K1100", "K1101", "K1102", "K1103", "K1110", "K1201", "K1202", "K1203", _
                     "K1206", "K1209", "K1303", "K1343", "K1344", "K1802"

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                ' Status is locked on; the flags are the same as the K0006 group's.
                Case "K1900" ' Kennzeichen 1900 Meldung Fertigungsauftrag 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                ' K2001, K2003, K2004, K2005, K2006, K2007, K2009, K2015 and K2016 share this flag
                ' set, which swaps the third and fifth positions of the K0006 pattern: third
                ' False, fifth True.
                Case "K2001" ' Planvorgabe Prüfzeit 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, True, True)

                ' The only case whose seventh flag is False; otherwise the flags equal K2001's.
                Case "K2002" ' Istzeit Prüfung 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, False, True)

                ' Only the source list is narrowed here; status stays editable, unlike its
                ' neighbours K2001, K2002 and K2004.
                Case "K2003" ' Personalnummer 
                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, True, True)

                ' Status and predefined flag are both forced on and locked, so from the next call
                ' the generic rule keeps the catalog locked as well. K2005, K2006, K2008, K2009,
                ' K2120, K2121 and K8501 set the same pair of locks.
                Case "K2004" ' Meßsystem 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, True, True)

                Case "K2005" ' Anzahl Teile pro Meßgang 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, True, True)

                Case "K2006" ' Durchlaufart Prüfung 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, True, True)

                ' The predefined flag is forced while status stays editable; K2015, K2016 and
                ' K8503 do the same.
                Case "K2007" ' Dimensionsname 
                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, True, True)

                ' The source cell is locked without a value being written, so it keeps whatever
                ' source the row already holds; K2030 and K2031 do the same. The flags match
                ' K2030, K2031, K2120, K2121, K2130 and K2131.
                Case "K2008" ' Lageabmaß 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    ' Spalte Whrefrom A nala Einschränkung
                    newrow.Cells("colWhereFrom").ReadOnly = True
                    ' With the source locked, the persistence decision made above is fixed as
                    ' well, since the row can no longer be moved into or out of the UI sources
                    ' through the grid.
                    newrow.Cells("colWhereFrom").Style.BackColor = Color.LightGray

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, True, False, True, True, True, True)

                Case "K2009" ' Lagebezug 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, True, True)

                Case "K2015" ' Ist Uhrzeit Beginn QEM-Messung (Kommende Versionen) 
                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, True, True)

                Case "K2016" ' Ist Uhrzeit Ende QEM-Messung (Kommende Versionen) 
                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, False, True, True, False, True, True)

                ' K2022, the K2101 group and K2142 pass the same flags; compared with K2001 they
                ' have True in the second position.
                Case "K2022" ' Anzahl Raster 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, False, True, True, False, True, True)

                ' Unlike K2008, the predefined flag is forced off rather than on, so from the next
                ' call the catalog follows the generic rules again while the flag itself stays
                ' locked.
                Case "K2030", "K2031"  ' Einflußeigenschaft-Kennzeichen vorh. oder eingegeben
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colPredefinedValue").Value = False
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    ' Spalte Whrefrom A nala Einschränkung
                    newrow.Cells("colWhereFrom").ReadOnly = True
                    newrow.Cells("colWhereFrom").Style.BackColor = Color.LightGray

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, True, False, True, True, True, True)

                ' These keys are matched but run no statements, so they get only the generic
                ' rules, the same result as a key not listed at all.
                Case "K2043", "K2060", "K2061", "K2092", "K2093"

                ' Status, flag and catalog stay editable; this is the only case whose flags are
                ' True in every position but the third.
                Case "K2100" ' Ist Lagewert 
                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, False, True, True, True, True, True)

                Case "K2101", "K2110", "K2111", "K2112", "K2113"
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, False, True, True, False, True, True)

                ' No cell is forced; the sixth flag is the only False one in this call.
                Case "K2114", "K2115"
                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, True, True, True, False, True, True)

                ' Status and predefined flag are locked as for K2004, but the source stays
                ' editable even though the flags equal K2008's.
                Case "K2120", "K2121"
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, True, False, True, True, True, True)

                ' Same flags as K2120, but no cell is forced, so status and predefined flag stay
                ' editable.
                Case "K2130", "K2131"
                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, True, False, True, True, True, True)

                ' The catalog is cleared and locked but the predefined flag is left alone; with
                ' the catalog now empty, the generic rule frees the flag on the next call, so the
                ' user can still check it.
                Case "K2142" ' Basiseinheit 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colCatalog").Value = ""
                    newrow.Cells("colCatalog").Style.BackColor = Color.LightGray
                    newrow.Cells("colCatalog").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, False, True, True, False, True, True)

                ' K2202, K2205 and the K2211 and K2220 groups all lock status on and pass the same
                ' flags, which differ from the K0006 pattern only in the sixth position.
                Case "K2202" ' Statistikgruppe I 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, True, True, True)

                Case "K2205" ' Statistikgruppe IV 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, True, True, True)

                Case "K2211", "K2212", "K2213"
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, True, True, True)

                Case "K2220", "K2221", "K2222"
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, True, True, True)

                ' No cell is forced; the flags differ from the K0006 pattern only in the second
                ' position.
                Case "K2281" ' Stichprobenumfang 
                    RemoveItemsFromComboBoxWhereFrom(newrow, True, True, True, True, False, False, True, True)

                ' Runs only the common K0006 call, with no locks; K4402 is listed in this group
                ' among the K2xxx keys.
                Case "K2301", "K2302", "K2303", "K2311", "K2312", "K2320", "K2401", "K2403", "K4402"

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                Case "K2404" ' Maschinenfreigabe nach Raster 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                Case "K2406", "K2407", "K2408", "K2409", "K2410", "K2411", "K2415", "K2440", "K2505", "K2506"

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                ' Status locked on with the common flags, the same body as K2404 and K2900.
                Case "K2630" '  Weg vom Störbereich 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                Case "K2900" ' Meldung Fertigungsauftrag Grund 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, True, False, False, True, True)

                ' All cases from here to the end pass this flag set, which differs from the K0006
                ' pattern in the fourth and fifth positions; they vary only in whether status or
                ' the predefined flag is also locked.
                Case "K5001", "K5002", "K5101", "K5102", "K5103", "K5111", "K5112", "K5113"

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, False, True, False, True, True)

                Case "K8010", "K8011", "K8012", "K8013", "K8014", "K8015", "K8110", "K8111", "K8112", "K8113", "K8114", "K8115"   ' Unterschreitungskennzeichen oder Überschreitungskennzeichen

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, False, True, False, True, True)

                ' Status alone is locked on.
                Case "K8500" ' Korrekturhinweis 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, False, True, False, True, True)

                ' Status and predefined flag are both forced on and locked, so from the next call
                ' the catalog stays locked as well.
                Case "K8501" ' Korrekturmitarbeiter 
                    newrow.Cells("colStatus").Value = True
                    newrow.Cells("colStatus").Style.BackColor = Color.LightGray
                    newrow.Cells("colStatus").ReadOnly = True

                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, False, True, False, True, True)

                ' Source narrowing only; no cell is forced.
                Case "K8502" ' Ursachenfehlerart 
                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, False, True, False, True, True)

                ' Only the predefined flag is forced on and locked; status stays editable.
                Case "K8503" ' Ursachenmitarbeiter 
                    newrow.Cells("colPredefinedValue").Value = True
                    newrow.Cells("colPredefinedValue").Style.BackColor = Color.LightGray
                    newrow.Cells("colPredefinedValue").ReadOnly = True

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, False, True, False, True, True)

                ' Source narrowing only; nothing follows the Select Case inside the loop, so the
                ' next row starts with the generic rules again.
                Case "K8504", "K8505", "K8520", "K8521", "K8522", "K8523", "K8600", "K8610", "K8611", "K8612", "K8613"

                    RemoveItemsFromComboBoxWhereFrom(newrow, True, False, True, False, True, False, True, True)
            End Select
        Next
    End Sub

#End Region

End Class
