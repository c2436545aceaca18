Option Compare Text

Imports System.IO
Imports PcdWeldetro_ObjectLibrary


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Any measurement type not listed keeps _M as its characteristic type.
    ''' </summary>
    Private Function ConvertToGMCharacteristicType(ByVal pcdmisType As PCDLRN.OBTYPE) As PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum

        Dim myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum._M

        ' Several object types share one result: basic diameter and circle both give DI,
        ' locational point and sphere both give Cmm, and locational circle and width both give TP.
        Select Case pcdmisType
            Case PCDLRN.OBTYPE.PCDLRN_BASICDIAMETER
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.DI
            Case PCDLRN.OBTYPE.PCDLRN_BASICCIRCLE
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.DI
            Case PCDLRN.OBTYPE.PCDLRN_BASICWIDTH
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.Length
            Case PCDLRN.OBTYPE.PCDLRN_BASICROUNDNESS
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.RD
            Case PCDLRN.OBTYPE.PCDLRN_LOCATIONALCIR
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.TP
            Case PCDLRN.OBTYPE.PCDLRN_LOCATIONALPOINT
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.Cmm
            Case PCDLRN.OBTYPE.PCDLRN_LOCATIONALSPHERE
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.Cmm
            Case PCDLRN.OBTYPE.PCDLRN_LOCATIONALWIDTH
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.TP
            Case PCDLRN.OBTYPE.PCDLRN_FORMPARALLELISM
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.PA
            Case PCDLRN.OBTYPE.PCDLRN_FORMPERPENDICULAR
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.PE
            Case PCDLRN.OBTYPE.PCDLRN_FORMFLATNESS
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.FL
            Case PCDLRN.OBTYPE.PCDLRN_FORMCYLINDER
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.CY
            Case PCDLRN.OBTYPE.PCDLRN_FORMANGULARITY
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.AN
            Case PCDLRN.OBTYPE.PCDLRN_FORMSQUARENESS
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.SQ
            Case PCDLRN.OBTYPE.PCDLRN_FORMCONICAL
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.Conicity
            Case PCDLRN.OBTYPE.PCDLRN_FORMPROFILE
                myCharacteristicType = PcdWeldetro_ObjectLibrary.CharacteristicTypeEnum.Profile
        End Select

        Return myCharacteristicType

    End Function

    Private Sub dgvPartData_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPartData.CellValueChanged
        ' Only the value column (index 1) of a data row is checked, and a header cell has RowIndex
        ' -1. Column 0 holds the key label used to look up the key definition.
        If e.ColumnIndex <> 1 Or e.RowIndex < 0 Then
            Exit Sub
        End If
        ' A value the user typed (not one the program fills in) changes the data file.
        If dgvPartData.IsCurrentCellInEditMode Then SetFileDirty(True)

        ' A blank value of a mandatory key gets the mandatory error and one added count. A blank
        ' value of a key that is not mandatory changes nothing, not even an error the cell already
        ' shows.
        If dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue.ToString.Trim() = "" Then
            If gMyKeyList.Search(CStr(dgvPartData.Rows(e.RowIndex).Cells(0).FormattedValue)).Mandatory Then
                dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = gRM.GetString("sMandatoryField")
                IncreaseErrorCount()
                UpdateErrorCounterOnStatusbar()
            End If
        ElseIf dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText <> "" Then
            dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = ""
            DecreaseErrorCount()
            UpdateErrorCounterOnStatusbar()
        End If

    End Sub

    ''' <summary>
    ''' Runs when editing of a value cell ends and checks the value against its key's field type: AN
    ''' values by trimmed length, D values by whether CDate can parse them. Other field types get no
    ''' check here.
    ''' </summary>
    Private Sub dgvPartData_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPartData.CellEndEdit
        If e.ColumnIndex <> 1 Or e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim myKey As String
        Dim myMaxLength As Integer
        Dim myFieldType As String
        Dim myFieldName As String
        Dim myValue As String

        myKey = gMyKeyList.Search(CStr(dgvPartData.Rows(e.RowIndex).Cells(0).FormattedValue)).Key
        myFieldType = gMyKeyList.Search(CStr(dgvPartData.Rows(e.RowIndex).Cells(0).FormattedValue)).FieldType
        myFieldName = gMyKeyList.Search(CStr(dgvPartData.Rows(e.RowIndex).Cells(0).FormattedValue)).FieldName
        myMaxLength = CInt(gMyKeyList.Search(CStr(dgvPartData.Rows(e.RowIndex).Cells(0).FormattedValue)).MaxLength)

        ' Keys with PredefinedValue set or a Catalog get no type check and return before any error
        ' is set.
        If gMyKeyList.Search(CStr(dgvPartData.Rows(e.RowIndex).Cells(0).FormattedValue)).PredefinedValue Or Not String.IsNullOrEmpty(gMyKeyList.Search(CStr(dgvPartData.Rows(e.RowIndex).Cells(0).FormattedValue)).Catalog) Then
            Exit Sub
        End If

        If myFieldType = "AN" Then
            myValue = CStr(dgvPartData.Rows(e.RowIndex).Cells(1).FormattedValue)
            ' Example: with MaxLength 10, '  abcdefghijk ' trims to 11 characters and gets the
            ' length error, while leading and trailing spaces never count toward the limit.
            If myValue.Trim.Length > myMaxLength Then
                dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = gRM.GetString("sOutOfMaxLimitation")
                IncreaseErrorCount()
            ElseIf dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = gRM.GetString("sOutOfMaxLimitation") Then
                ' Only the length error is cleared and uncounted here. The value change has already
                ' done so for any error of a non-blank value, and a blank mandatory value keeps its
                ' mandatory error.
                dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = ""
                If HasError() Then
                    DecreaseErrorCount()
                End If
            End If
        ElseIf myFieldType = "D" Then
            Try
                myValue = CStr(dgvPartData.Rows(e.RowIndex).Cells(1).FormattedValue)
                ' CDate parses with the current culture's date rules, so the same text can pass on
                ' one machine and fail on another. A blank value also throws and is handled in the
                ' Catch.
                Dim myDate As Date = CDate(myValue.Trim)
                ' Only an error the cell still shows is uncounted.
                If dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText <> "" And HasError() Then
                    DecreaseErrorCount()
                End If
                dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = ""
            Catch ex As Exception
                gLogManager.Print("[Exception Error] Exception is thrown in dgvPartData.CellEndEdit in frmMain, Error Message:The Date Format is incorrect,Row=" + e.RowIndex.ToString + ",Col=" + e.ColumnIndex.ToString)
                ' A cell that already shows an error, such as a blank mandatory one, keeps it and
                ' is counted once.
                If dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "" Then
                    dgvPartData.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "The Date Format is incorrect"
                    IncreaseErrorCount()
                End If
                UpdateErrorCounterOnStatusbar()
            End Try
        End If
        ' Reached after the type checks of every key that was not skipped, so the status bar shows
        ' the current count whenever such an edit ends.
        UpdateErrorCounterOnStatusbar()
    End Sub

    ''' <summary>
    ''' Stores the trimmed text the cell shows before editing. CellEndEdit uses it to tell a real
    ''' change from none, passes it to verifySingleCellValueChangeForCharData as the old value, and
    ''' writes it back on failure. It is a single form-level field, so it holds only the cell whose
    ''' edit began last.
    ''' </summary>
    Private Sub dgvCharacteristicsData_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvCharacteristicsData.CellBeginEdit
        myValueBeforeEdit = CStr(dgvCharacteristicsData.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue).Trim
    End Sub

    ''' <summary>
    ''' Checks one characteristics cell from scratch against its key definition. Each failed rule
    ''' sets the error text and adds one to the count without looking at what the cell showed
    ''' before, so one cell can add more than one. For example, a blank mandatory I5 cell fails CInt
    ''' (invalid data, +1) and then the mandatory rule (+1), and its text ends as the mandatory
    ''' error.
    ''' </summary>
    Private Sub verifyCellValueForCharData(ByVal rowIndex As Integer, ByVal columnIndex As Integer)
        Dim myMaxLength As Integer
        Dim myKey As classKeyField
        Dim myValue As String

        ' The column header text is the key label. A column with no key definition, or whose key
        ' has PredefinedValue set or a Catalog, is not checked.
        myKey = gMyKeyList.Search(dgvCharacteristicsData.Columns(columnIndex).HeaderText)

        If myKey Is Nothing Then
            Exit Sub
        Else
            If myKey.PredefinedValue Or Not String.IsNullOrEmpty(myKey.Catalog) Then
                Exit Sub
            End If
        End If

        myValue = CStr(dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).FormattedValue).Trim
        If myKey.FieldType = "AN" Then
            myMaxLength = CInt(myKey.MaxLength)

            If myKey.FieldType = "S" Then
                myMaxLength = 9999
            End If

            ' Length is measured after trimming, e.g. MaxLength 5 rejects 'abcdef' but accepts '
            ' abcde '.
            If myValue.Length > myMaxLength Then
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sOutOfMaxLimitation")
                IncreaseErrorCount()
            End If

        ElseIf myKey.FieldType = "S" Then
            'For the key with FieldType of S(scientific), just accept whatever inputed by the user and pass to the RWS
        Else
            Dim MyInt3 As SByte
            Dim MyInt5 As Short
            Dim MyInt10 As Integer
            Dim MyFloat As Double
            Dim MyDate As Date
            Try
                ' Each integer type is checked by converting with CInt and storing the result in a
                ' variable of matching width, so a value that overflows throws. For I3, '200'
                ' converts to 200 but does not fit an SByte (-128 to 127) and is reported as
                ' invalid, and I5 is limited to a Short (-32768 to 32767). CInt rounds fractions,
                ' so '3.7' passes as 4. A field type not listed throws nothing and has its error
                ' cleared.
                Select Case myKey.FieldType
                    Case "I3"
                        MyInt3 = CInt(myValue)
                    Case "I5"
                        MyInt5 = CInt(myValue)
                    Case "I10"
                        MyInt10 = CInt(myValue)
                    Case "F"
                        MyFloat = CDbl(myValue)
                    Case "D"
                        MyDate = CDate(myValue)
                End Select
                'If successful, no exception was thrown, clear the error if any
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = ""
            Catch ex As Exception
                'The data is invalid
                gLogManager.Print("[Exception Error] Exception is thrown in dgvCharacteristicData.CellEndEdit in frmMain, Error Message: Invalid Data Format,Row=" + rowIndex.ToString + ",Col=" + columnIndex.ToString)
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sInvalidData")
                IncreaseErrorCount()
            End Try
        End If

        'If the key is both mandatory and empty, highlight it in red and add the error messge "Mandatory data must be processed!" in the Resource file
        If myKey.Mandatory Then
            If dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).FormattedValue.ToString.Trim() = "" Then
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sMandatoryField")
                IncreaseErrorCount()
            End If
        End If

        'If it is Characteristic_ID column, highlight it in red if it is empty and add the error message: "The Characteristic ID is not to be empty!"
        If dgvCharacteristicsData.Columns(columnIndex).Name = "K2001" Then
            If dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).FormattedValue.ToString.Trim() = "" Then
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sNotToBeEmpty")
                IncreaseErrorCount()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks a characteristics cell after its value changed from oldValue. The length, mandatory
    ''' and ID errors are added or removed by comparing against oldValue or against the text the
    ''' cell already shows, rather than added on every failure as in verifyCellValueForCharData.
    ''' </summary>
    Private Sub verifySingleCellValueChangeForCharData(ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal oldValue As String)
        Dim myMaxLength As Integer
        Dim myKey As classKeyField

        Dim myValue As String

        myKey = gMyKeyList.Search(dgvCharacteristicsData.Columns(columnIndex).HeaderText)

        If myKey Is Nothing Then
            Exit Sub
        Else
            If myKey.PredefinedValue Or Not String.IsNullOrEmpty(myKey.Catalog) Then
                Exit Sub
            End If
        End If

        myValue = CStr(dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).FormattedValue).Trim

        If myKey.FieldType = "AN" Then
            myMaxLength = CInt(myKey.MaxLength)
            If myKey.FieldType = "S" Then
                myMaxLength = 9999
            End If

            ' The length error is counted only when the value crosses the limit. Example with
            ' MaxLength 5: 'abc' to 'abcdef' adds the error and one count, 'abcdef' to 'abcdefg'
            ' adds nothing, and 'abcdefg' to 'abcd' clears it and lowers the count.
            If myValue.Length > myMaxLength And oldValue.Length <= myMaxLength Then
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sOutOfMaxLimitation")
                IncreaseErrorCount()
            End If

            If myValue.Length <= myMaxLength And oldValue.Length > myMaxLength Then
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = ""
                If HasError() Then
                    DecreaseErrorCount()
                End If
            End If

        ElseIf myKey.FieldType = "S" Then
            'For the key with FieldType of S(scientific), just accept whatever inputed by the user and pass to the RWS
        Else
            Dim MyInt3 As SByte
            Dim MyInt5 As Short
            Dim MyInt10 As Integer
            Dim MyFloat As Double
            Dim MyDate As Date
            Try
                ' Same conversions as in verifyCellValueForCharData, e.g. I3 rejects '200' because
                ' it overflows an SByte.
                Select Case myKey.FieldType
                    Case "I3"
                        MyInt3 = CInt(myValue)
                    Case "I5"
                        MyInt5 = CInt(myValue)
                    Case "I10"
                        MyInt10 = CInt(myValue)
                    Case "F"
                        MyFloat = CDbl(myValue)
                    Case "D"
                        MyDate = CDate(myValue)
                End Select
                'If successful, no exception was thrown, clear the error if any
                If dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText <> "" And HasError() Then
                    DecreaseErrorCount()
                End If
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = ""
            Catch ex As Exception
                'The data is invalid
                gLogManager.Print("[Exception Error] Exception is thrown in dgvCharacteristicData.CellEndEdit in frmMain, Error Message: Invalid Data Format,Row=" + rowIndex.ToString + ",Col=" + columnIndex.ToString)
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sInvalidData")
                IncreaseErrorCount()
                UpdateErrorCounterOnStatusbar()
            End Try
        End If

        'If the key is both mandatory and empty, highlight it in red and add the error messge "Mandatory data must be processed!" in the Resource file
        If myKey.Mandatory Then
            If dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).FormattedValue.ToString.Trim() = "" Then
                ' A blank mandatory cell that already shows an error, such as invalid data from a
                ' failed conversion, keeps that text and is not counted a second time.
                If dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText.Trim = "" Then
                    dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sMandatoryField")
                    IncreaseErrorCount()
                End If
            ElseIf dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sMandatoryField") Then
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = ""
                DecreaseErrorCount()
            End If
        End If

        'If it is Characteristic_ID column, highlight it in red if it is empty and add the error message: "The Characteristic ID is not to be empty!", otherwise clear the error
        If dgvCharacteristicsData.Columns(columnIndex).Name = "K2001" Then
            ' A blank ID gets the not-empty error and a count whatever the cell showed. Once the
            ' ID is filled, only that message is cleared.
            If dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).FormattedValue.ToString.Trim() = "" Then
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sNotToBeEmpty")
                IncreaseErrorCount()
            ElseIf dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = gRM.GetString("sNotToBeEmpty") Then
                dgvCharacteristicsData.Rows(rowIndex).Cells(columnIndex).ErrorText = ""
                DecreaseErrorCount()
            End If
        End If

        UpdateErrorCounterOnStatusbar()


    End Sub

    Private Sub dgvCharacteristicsData_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCharacteristicsData.CellEndEdit

        Dim myNewValue As String
        Dim myOldValue As String

        myValueAfterEdit = CStr(dgvCharacteristicsData.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue).Trim

        ' With Option Compare Text, a case-only change counts as no change: editing 'abc' to 'ABC'
        ' exits without validation, renumbering or marking the file dirty.
        If myValueAfterEdit = myValueBeforeEdit Then   'The value isn't changed
            Exit Sub
        End If

        ' Runs for every changed column before the column-specific steps, using the value stored
        ' when editing began as the old value.
        verifySingleCellValueChangeForCharData(e.RowIndex, e.ColumnIndex, myValueBeforeEdit)

        If dgvCharacteristicsData.Columns(e.ColumnIndex).Name = "K2001" Then
            'The Characteristic Id has been changed. Verify if there is any duplication
            If gValidateManualInput Then
                VerifyDuplicationsForK2001()
            End If
        ElseIf dgvCharacteristicsData.Columns(e.ColumnIndex).Name = "FileNumber" Then
            ':::Update the counter in the next column when this column is changed

            Try
                myNewValue = CStr(dgvCharacteristicsData.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue).Trim
                myOldValue = myValueBeforeEdit.Trim
                ' String.Compare is case-sensitive, but the earlier case-insensitive exit means a
                ' case-only change never reaches here.
                If String.Compare(myNewValue, myOldValue) <> 0 Then
                    ' Change counter for other cmd in the old same group
                    Dim i As Integer
                    Dim start As Integer
                    Dim con As Integer
                    start = e.RowIndex
                    con = e.ColumnIndex

                    ' Rows after the edited one that still carry the old file number have the
                    ' counter in the next column lowered by one, and rows before it are left
                    ' alone. Example: file A rows 0, 1 and 2 have counters 1, 2 and 3, and file B
                    ' row 3 has counter 1. Changing row 1 from A to B lowers row 2 to 2.
                    For i = start + 1 To dgvCharacteristicsData.RowCount - 1
                        If dgvCharacteristicsData.Rows(i).Cells(con).FormattedValue = myOldValue Then
                            ' Counter values are stored as text and converted for the subtraction,
                            ' so a non-numeric counter throws and sends control to the Catch.
                            dgvCharacteristicsData.Rows(i).Cells(con + 1).Value = CType(dgvCharacteristicsData.Rows(i).Cells(con + 1).Value - 1, String)
                        End If
                    Next

                    ' Count new
                    Dim count As Integer
                    ' The edited row's counter becomes the number of rows, itself included, that
                    ' now carry the new file number. In the example above rows 1 and 3 carry B, so
                    ' row 1 gets 2 and row 3 keeps 1.
                    count = 0
                    Dim row As DataGridViewRow

                    For Each row In dgvCharacteristicsData.Rows
                        If row.Cells(con).FormattedValue = myNewValue Then
                            count = count + 1
                        End If
                    Next

                    dgvCharacteristicsData.Rows(start).Cells(con + 1).Value = CType(count, String)

                End If
            Catch ex As Exception
                ' On any failure the file number cell gets back the value it had when editing
                ' began.
                dgvCharacteristicsData.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = myValueBeforeEdit
            End Try
        ElseIf dgvCharacteristicsData.Columns(e.ColumnIndex).Name = "OrderInFile" Then
            ':::Shift the order of the others in the same group
            Try
                Dim myNewValueInt As Integer
                Dim myOldValueInt As Integer
                ' Both values must convert with CInt. A non-numeric order throws, and the Catch
                ' puts the old order back.
                myNewValueInt = CInt(dgvCharacteristicsData.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue)
                myOldValueInt = CInt(myValueBeforeEdit)

                ' The texts can differ while the numbers match, e.g. '02' replacing '2', and then
                ' nothing is shifted.
                If myNewValueInt = myOldValueInt Then
                    Exit Try
                End If

                Dim myCommandType As String
                ' The column left of OrderInFile holds the group. Only rows whose value there
                ' equals it, compared under Option Compare Text, are renumbered.
                myCommandType = CStr(dgvCharacteristicsData.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).FormattedValue).ToUpper()

                ' Moving up, rows of the group with an order from the new value up to one below
                ' the old value move down by one. Example with orders 1 to 5: moving 4 to 2 turns
                ' 2 and 3 into 3 and 4, giving 1, 3, 4, 2, 5 in row order.
                If myNewValueInt < myOldValueInt Then
                    'Move to UP so the others of the group in between go one DOWN
                    Dim row As DataGridViewRow
                    For Each row In dgvCharacteristicsData.Rows
                        'Same group, other than the current
                        If row.Index <> e.RowIndex Then
                            If row.Cells(e.ColumnIndex - 1).Value = myCommandType Then
                                Dim i As Integer
                                i = CInt(row.Cells(e.ColumnIndex).Value)
                                If (i >= myNewValueInt And i < myOldValueInt) Then
                                    row.Cells(e.ColumnIndex).Value = CStr(i + 1)
                                End If

                            End If
                        End If
                    Next
                Else
                    'Move to DOWN so the others of the group in between go one UP
                    Dim row As DataGridViewRow
                    ' Moving down, rows of the group with an order above the old value up to the
                    ' new value move up by one, so moving 2 to 4 turns 3 and 4 into 2 and 3.
                    For Each row In dgvCharacteristicsData.Rows
                        'Same group, other than the current
                        If row.Index <> e.RowIndex Then
                            If row.Cells(e.ColumnIndex - 1).Value = myCommandType Then
                                Dim i As Integer
                                i = CType(row.Cells(e.ColumnIndex).Value, Integer)
                                If (i > myOldValueInt And i <= myNewValueInt) Then
                                    row.Cells(e.ColumnIndex).Value = CStr(i - 1)
                                End If

                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                dgvCharacteristicsData.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = myValueBeforeEdit
            End Try

        End If

        ' An edit whose value was put back in a Catch still reaches this point with the new text
        ' in myValueAfterEdit, so it marks the file dirty too.
        If myValueAfterEdit <> myValueBeforeEdit Then
            SetFileDirty(True)
        End If
    End Sub

    ' Custom sort for CmdCounter, FileNumber / OrderInFile and CmdTypePicture
    Private Sub dgvCharacteristicsData_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgvCharacteristicsData.SortCompare
        ' Each column's comparison fills SortResult and then sets Handled. If anything throws,
        ' such as a value that cannot be converted, Handled stays False and the grid falls back to
        ' its own comparison.
        Try
            Dim myColName As String = e.Column.Name
            Select Case myColName
                Case "CmdCounter"
                    ' CmdCounter and OrderInFile compare by numeric difference, so '10' sorts
                    ' after '9' rather than before it as text would.
                    e.SortResult = CInt(e.CellValue1 - e.CellValue2)
                Case "FileNumber"
                    e.SortResult = String.Compare(CStr(e.CellValue1), CStr(e.CellValue2))
                    If e.SortResult = 0 Then ' Specific case
                        ' Rows in the same file are ordered by OrderInFile. For example, two rows
                        ' of file F1 with orders 3 and 1 put the order-1 row first when ascending.
                        e.SortResult = CInt(dgvCharacteristicsData.Rows(e.RowIndex1).Cells("OrderInFile").Value) - CInt(dgvCharacteristicsData.Rows(e.RowIndex2).Cells("OrderInFile").Value)
                    End If
                Case "OrderInFile"
                    e.SortResult = CInt(e.CellValue1 - e.CellValue2)
                Case "CmdTypePicture"
                    e.SortResult = CType(dgvCharacteristicsData.Rows(e.RowIndex1).Cells("CmdTypePicture"), ImageCell).SortType - CType(dgvCharacteristicsData.Rows(e.RowIndex2).Cells("CmdTypePicture"), ImageCell).SortType
                Case Else ' Generic
                    ' Other columns compare as text, and ties fall back to PcdId so rows with
                    ' equal values come out in the same order on every sort.
                    e.SortResult = String.Compare(e.CellValue1.ToString(), e.CellValue2.ToString())
                    If e.SortResult = 0 AndAlso e.Column.Name <> "PcdId" Then
                        e.SortResult = String.Compare(dgvCharacteristicsData.Rows(e.RowIndex1).Cells("PcdId").Value.ToString(), dgvCharacteristicsData.Rows(e.RowIndex2).Cells("PcdId").Value.ToString())
                    End If
            End Select
            e.Handled = True
        Catch ex As Exception
            ' Ignore and use default behaviour instead
        End Try
    End Sub

    Private Sub dgvCharacteristicsData_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvCharacteristicsData.EditingControlShowing
        ' For the FileNumber column the editing combo box is set to DropDownList, so the user can
        ' only pick an existing entry and cannot type a new file number.
        If Me.dgvCharacteristicsData.CurrentCellAddress.X = Me.dgvCharacteristicsData.Columns("FileNumber").Index Then
            Dim cb As DataGridViewComboBoxEditingControl = CType(e.Control, DataGridViewComboBoxEditingControl)

            If cb IsNot Nothing Then
                cb.DropDownStyle = ComboBoxStyle.DropDownList
            End If
        End If

    End Sub


End Class
