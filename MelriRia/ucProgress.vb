''' <summary>
''' A busy indicator for long work on another thread: StartProgress shows it and starts its timer,
''' every TimerInterval ms it moves one step and raises ProgressTick (on the UI thread, so the form
''' can poll its worker's flag there), and StopProgress stops and hides it.
''' </summary>
Public Class ucProgress
    Public Event ProgressTick()

    Public Property TimerInterval() As Integer
        Get
            Return tmrProgress.Interval
        End Get
        Set(ByVal value As Integer)
            tmrProgress.Interval = value
        End Set
    End Property

    Public Sub StartProgress()
        pbProgress.Value = 0
        Me.Visible = True
        tmrProgress.Start()
    End Sub

    Public Sub StopProgress()
        tmrProgress.Stop()
        Me.Visible = False
    End Sub

    Private Sub tmrProgress_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrProgress.Tick
        pbProgress.Value = (pbProgress.Value + pbProgress.Step) Mod (pbProgress.Maximum + 1)
        RaiseEvent ProgressTick()
    End Sub
End Class
