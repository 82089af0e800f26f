''' <summary>
''' Times a job for the forms' time boxes: Start marks the beginning, ElapsedTime gives the seconds
''' since then.
''' </summary>
Public Class Stopwatch
    Private ReadOnly swTimer As New System.Diagnostics.Stopwatch

    ''' <summary>Starts timing again from zero; strCaption names the job for the caller's own use.</summary>
    Public Sub Start(ByVal strCaption As String)
        swTimer.Reset()
        swTimer.Start()
    End Sub

    Public Function ElapsedTime() As Double
        Return swTimer.Elapsed.TotalSeconds
    End Function
End Class
