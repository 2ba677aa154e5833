''' <summary>
''' Closes the form on the first Timer1 tick, after stopping the timer.
''' </summary>
Public Class inicio

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Me.Close()
    End Sub

End Class
