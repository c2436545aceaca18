Module modGenericFunctions

    ''' <summary>
    ''' Only 1 to 5 decimal places get a fixed pattern, padded with zeros: 2.5 with 3 gives "2.500".
    ''' Any other count, including 0 or -1, falls to the default conversion with no rounding.
    ''' </summary>
    Function fctFormatDoubleAsString(ByVal MyDouble As Double, ByVal NumberOfDecimalPlaces As Integer) As String
        Select Case NumberOfDecimalPlaces
            Case 1
                fctFormatDoubleAsString = Format(MyDouble, "0.0")
            Case 2
                fctFormatDoubleAsString = Format(MyDouble, "0.00")
            Case 3
                fctFormatDoubleAsString = Format(MyDouble, "0.000")
            Case 4
                fctFormatDoubleAsString = Format(MyDouble, "0.0000")
            Case 5
                fctFormatDoubleAsString = Format(MyDouble, "0.00000")
            Case Else
                fctFormatDoubleAsString = MyDouble
        End Select
    End Function

    'If string is longer than defined iLength the string will cut after iLength
    Function fctCheckStringLength(ByVal MyString As String, ByVal iLength As Integer) As String
        ' Trimming comes before the length check, so outer spaces never count toward iLength.
        MyString = MyString.Trim
        If MyString.Length > iLength Then
            fctCheckStringLength = MyString.Substring(0, iLength)
        Else
            fctCheckStringLength = MyString
        End If
     End Function

    ''' <summary>Convert string to double</summary>
    ''' <param name="MyString">String to converted</param>
    ''' <returns>Result</returns>
    Function fctStringToDouble(ByVal MyString As String) As Double
        'convert string to double 
        fctStringToDouble = 0
        MyString = MyString.Trim
        Dim myProvider As New System.Globalization.NumberFormatInfo
        myProvider.NumberDecimalSeparator = "."
        myProvider.NumberGroupSeparator = ","
        Try
            ' The current culture is tried first; only when that fails is "." tried as the decimal
            ' separator, so a string valid in both takes the current-culture meaning.
            fctStringToDouble = Double.Parse(MyString)
        Catch ex As Exception
            Try
                fctStringToDouble = Double.Parse(MyString, myProvider)
            Catch ex1 As Exception
                ' Unparseable input returns 0, which cannot be told apart from a real zero.
                fctStringToDouble = 0
            End Try
        End Try
    End Function

    'Function for checking if file exist or not
    Public Function fctCheckForFile(ByVal FileName As String) As Boolean
        'returns True if file exist, else false
        fctCheckForFile = My.Computer.FileSystem.FileExists(FileName)
    End Function

End Module
