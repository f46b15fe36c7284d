''' <summary>
''' Progress window for long runs of steps: the caller sets the number of steps, then moves the bar
''' one step at a time and names the step under way.
''' </summary>
Public Class frmStatus

    Public Sub UpdateProgressText(ByVal text As String)
        lblProgress.Text = text
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The highest step number; the bar runs from 0 to it.
    ''' </summary>
    Public Sub SetProgressBarCount(ByVal count As Integer)
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = Math.Max(count, 0)
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Shows the bar at step value and returns the next step, so callers write
    ''' count = SetProgressValue(count).
    ''' </summary>
    Public Function SetProgressValue(ByVal value As Integer) As Integer
        ProgressBar1.Value = Math.Min(Math.Max(value, ProgressBar1.Minimum), ProgressBar1.Maximum)
        Application.DoEvents()
        Return value + 1
    End Function

End Class
