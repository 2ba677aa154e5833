''' <summary>
''' Fills a listing through Form1.creartablatempfichajestotales from two calendar-picked dates and
''' has no export button. The date boxes reject typing. Clicking a box shows its calendar, choosing
''' a day writes it as yyyy-MM-dd, and the calendar disappears once it loses focus.
''' </summary>
Public Class fichtotal

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.creartablatempfichajestotales()
    End Sub

    Private Sub fechalistadosemp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fechalistadosemp1.Click
        MC1.Visible = True
    End Sub

    Private Sub fechalistadosemp1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fechalistadosemp1.KeyPress
        ' Typing is blocked so that only the calendar sets the start date.
        e.KeyChar = ""
    End Sub

    ''' <summary>
    ''' The box takes e.Start, the first day of any selected range.
    ''' </summary>
    Private Sub MC1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MC1.DateChanged
        ' yyyy-MM-dd is the MySQL date string format.
        fechalistadosemp1.Text = e.Start.ToString("yyyy-MM-dd")
    End Sub

    Private Sub MC1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MC1.LostFocus
        ' The chosen day is already in the box, so nothing is lost when the calendar hides.
        MC1.Visible = False
    End Sub

    Private Sub fechalistadosemp2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fechalistadosemp2.Click
        MC2.Visible = True
    End Sub

    Private Sub fechalistadosemp2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fechalistadosemp2.KeyPress
        ' This box blocks keys too, leaving MC2 as the only way to set it.
        e.KeyChar = ""
    End Sub

    Private Sub MC2_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MC2.DateChanged
        ' Uses the same yyyy-MM-dd form as the first box.
        fechalistadosemp2.Text = e.Start.ToString("yyyy-MM-dd")
    End Sub

    Private Sub MC2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MC2.LostFocus
        MC2.Visible = False
    End Sub
End Class
