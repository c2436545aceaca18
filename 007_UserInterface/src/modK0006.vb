Friend Module modK0006

    ''' <summary>
    ''' Returns an array of three. Element 1 holds the trailing digits, element 2 the text before
    ''' them, and element 0 stays Nothing. Example: "Part0042" gives "0042" and "Part"; "ABC" gives
    ''' "" and "ABC"; "" gives "" and "".
    ''' </summary>
    Public Function fctSplitString(ByVal str As String) As String()

        ' This Function takes a String and splits it into 2 pieces
        ' The end numerical values will be stored in one string
        ' and the string piece before the numeric end values will be placed in another string
        ' The two resulting strings will be stored into an array and returned as function value

        ' There are a fixed number of elements in the array derived from 1 to 2

        Dim arrReturnValue(2) As String
        Dim arrFunctionValue(2) As String
        Dim charArray() As Char
        Dim charSingleChar As Char
        Dim i As Integer = 0

        Try

            ' convert string into char array
            charArray = str.ToCharArray

            ' count number of rightmost digit characters from the end
            For j As Integer = UBound(charArray) To 0 Step -1

                charSingleChar = charArray(j)

                If Not Char.IsDigit(charSingleChar) Then
                    ' stop at first non digit character
                    Exit For
                End If

                ' increment number of digits found
                i += 1

            Next

            ' derive number substring
            arrFunctionValue(1) = str.Substring(str.Length - i, i)

            If arrFunctionValue(1).Length > 20 Then
                arrFunctionValue(1) = arrFunctionValue(1).Substring(0, 19)
            End If

            ' derive leading substring and trim resulting substring
            arrFunctionValue(2) = str.Substring(0, str.Length - i)

            ' return values in array
            arrReturnValue = arrFunctionValue

        Catch ex As Exception

            ' A Nothing input ends up here, and after the message both elements are "".
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "fctSplitString", MessageBoxButtons.OK, MessageBoxIcon.Error)
            arrFunctionValue(1) = ""
            arrFunctionValue(2) = ""
            arrReturnValue = arrFunctionValue

        End Try

        ' return strings with result
        Return arrReturnValue

    End Function

    ''' <summary>
    ''' Counter must be digits only; an empty or non-numeric value makes CULng throw to the caller.
    ''' When bFirstMeasurement is True the same value is returned. Example: "0099" gives "0100", and
    ''' "7" gives "8".
    ''' </summary>
    Public Function fctBuidCounterForK0006(ByVal Counter As String, ByVal bFirstMeasurement As Boolean) As String

        ' This function will take the Counter (maybe after query stored in XML) and increment the counter
        ' remark: If this counter is literal it should not be sent to PCDMIS, because PCDMIS will increment it itsself

        Dim ulCounter As ULong
        Dim intCounterLength As Integer
        Dim intLenghtOfCounterFromUlong As Integer
        intCounterLength = Counter.Length
        ' try to convert to ulong and immediatly increment
        ' (if the value "starts at "0" the function will either terminate or 
        '  return a numeric "1")
        ulCounter = CULng(Counter)
        intLenghtOfCounterFromUlong = ulCounter.ToString.Length
        ' do we have a numeric value (e.g. 0002 to 2)
        If intLenghtOfCounterFromUlong = Counter.Length Then
            ' yes we have a pure number
            If Not bFirstMeasurement Then
                ulCounter += 1
            End If
            Counter = ulCounter.ToString
            Return Counter
            ' NOTME: The result value WILL be out of range if the original
            '        Counter value is filled with "9"s to the end
        Else
            ' No we have leading "0" in front of the real number e.g.  "0002"
            If Not bFirstMeasurement Then
                ulCounter += 1
            End If
            Counter = ulCounter.ToString
            ' Pad the left side with "0"
            Counter = Counter.PadLeft(intCounterLength, "0"c)
            Return Counter
            ' NOTME: The result value WILL be out of range if the original
            '        Counter value is filled with "9"s to the end
        End If

    End Function

End Module
