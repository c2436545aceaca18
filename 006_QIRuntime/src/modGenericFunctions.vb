''' <summary>
''' Number helpers for text output and input. FormatDoubleAsString uses a fixed pattern for one to
''' five decimals, so 1.5 with 3 places gives "1.500"; any other count returns the number through an
''' implicit conversion. ConvertStringToDouble trims the text, tries the current culture first and
''' then a format with "." as decimal and "," as group separator, and gives 0 when both fail.
''' ValidateDoubleToString rewrites its ByRef argument with that result, so "abc" becomes "0".
''' </summary>
Module modGenericFunctions

    Public Function FormatDoubleAsString(ByVal myDouble As Double, ByVal numberOfDecimalPlaces As Integer) As String

        Select Case numberOfDecimalPlaces

            Case 1
                Return Format(myDouble, "0.0")

            Case 2
                Return Format(myDouble, "0.00")

            Case 3
                Return Format(myDouble, "0.000")

            Case 4
                Return Format(myDouble, "0.0000")

            Case 5
                Return Format(myDouble, "0.00000")

            Case Else
                Return myDouble
        End Select

    End Function

    Public Function ValidateDoubleToString(ByRef myString As String) As Boolean

        Dim myDouble As Double = ConvertStringToDouble(myString)

        myString = myDouble.ToString

        Return True

    End Function

    Public Function ConvertStringToDouble(ByVal myString As String) As Double

        Dim myDouble As Double = 0.0

        myString = myString.Trim

        Dim oNumberFormat As New System.Globalization.NumberFormatInfo
        oNumberFormat.NumberDecimalSeparator = "."
        oNumberFormat.NumberGroupSeparator = ","

        Try

            myDouble = Convert.ToDouble(myString)

        Catch ex As Exception

            Try

                myDouble = Convert.ToDouble(myString, oNumberFormat)

            Catch ex2 As Exception

                myDouble = 0.0
            End Try
        End Try

        Return myDouble

    End Function

End Module
