' Writes text lines to a log file and can time a span of work, logging the start time and then the
' elapsed time in a compact unit format. The file is opened in the constructor and stays open
' until Close, so Print, StartTimer and EndTimer belong between the two; after Close the writer
' throws on any further write.
Option Compare Text

Public Class LogManager
    Private m_FileName As String = String.Empty
    Private m_Writer As System.IO.StreamWriter = Nothing
    Private m_DateTime As System.DateTime = Nothing

    Public Sub New(ByVal FileName As String)
        m_FileName = FileName
        ' Opening the writer with only a path replaces an existing file of that name instead of
        ' adding to it.
        m_Writer = New System.IO.StreamWriter(FileName)
        ' Each line is flushed as soon as it is written, so the log is complete on disk even if
        ' Close is never reached.
        m_Writer.AutoFlush = True
    End Sub

    Public Sub Print(ByVal message As String)
        m_Writer.WriteLine(message)
    End Sub
    Public Sub Close()
        m_Writer.Close()
    End Sub

    Public Sub StartTimer()
        m_DateTime = System.DateTime.Now
        m_Writer.WriteLine("Start Timer[" & m_DateTime.ToString() & "]")
    End Sub

    Public Sub EndTimer()
        ' Until StartTimer runs, the field holds the default date, so calling EndTimer first
        ' writes nothing.
        If m_DateTime = Nothing Then Exit Sub
        Dim dt As System.DateTime = System.DateTime.Now
        Dim diff As String = Me.DateDiff(dt, m_DateTime)
        m_Writer.WriteLine("End Timer[" & dt.ToString() & "] Duration = " & diff)
    End Sub
    Private Function DateDiff(ByVal DateTime1 As System.DateTime, ByVal DateTime2 As System.DateTime) As String
        Try
            Dim oDateTime1 As New System.TimeSpan(DateTime1.Ticks)
            Dim oDateTime2 As New System.TimeSpan(DateTime2.Ticks)

            Dim tDuration As TimeSpan = oDateTime1.Subtract(oDateTime2)

            ' Duration takes the absolute value, so the order of the two arguments passed from
            ' EndTimer does not change the result.
            Dim oDuration As TimeSpan = tDuration.Duration()
            '---------
            ' 格式化 
            '---------
            Dim retString As String
            retString = oDuration.Days.ToString & "[day] " & oDuration.Hours.ToString & "[hr] " & oDuration.Minutes.ToString & "[min] " & oDuration.Seconds.ToString & "[sec] " & oDuration.Milliseconds.ToString & "[ms]"

            ' Leading zero units are dropped: 90.5 seconds has zero days and zero hours, so the
            ' Minutes branch gives 1[min] 30[sec] 500[ms].
            If oDuration.Days <> 0 Then ' 如果超过一天 
                retString = oDuration.Days.ToString & "[day] " & oDuration.Hours.ToString & "[hr] " & oDuration.Minutes.ToString & "[min] " & oDuration.Seconds.ToString & "[sec] " & oDuration.Milliseconds.ToString & "[ms]"
            ElseIf oDuration.Hours <> 0 Then
                retString = oDuration.Hours.ToString & "[hr] " & oDuration.Minutes.ToString & "[min] " & oDuration.Seconds.ToString & "[sec] " & oDuration.Milliseconds.ToString & "[ms]"
            ElseIf oDuration.Minutes <> 0 Then ' 一小时内
                retString = oDuration.Minutes.ToString & "[min] " & oDuration.Seconds.ToString & "[sec] " & oDuration.Milliseconds.ToString & "[ms]"
            ElseIf oDuration.Seconds <> 0 Then ' 一分钟内
                retString = oDuration.Seconds.ToString & "[sec] " & oDuration.Milliseconds.ToString & "[ms]"
            Else ' 一秒钟内 
                retString = oDuration.Milliseconds.ToString & "[ms]"
            End If

            Return retString

        Catch ex As Exception
            ' On any failure the duration text is empty, and EndTimer still writes its line,
            ' ending right after Duration =.
            Return String.Empty
        End Try
    End Function

End Class
