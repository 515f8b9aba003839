''' <summary>
''' Interval timer that runs from its creation: Peek gives the milliseconds since creation or the
''' last Reset, and Reset starts the next interval at once.
''' </summary>
Public Class MyStopWatch

    Private ReadOnly _Watch As Stopwatch = Stopwatch.StartNew()

    ''' <summary>
    ''' Milliseconds since creation or the last Reset, with fractions.
    ''' </summary>
    Public Function Peek() As Double
        Return _Watch.Elapsed.TotalMilliseconds
    End Function

    ''' <summary>
    ''' Starts a new interval from now; the timer keeps running.
    ''' </summary>
    Public Sub Reset()
        _Watch.Restart()
    End Sub

End Class
