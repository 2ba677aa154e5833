Public Class Nhorario

    ''' <summary>
    ''' The default instance is reused, so the previous schedule's values are cleared each time
    ''' the form opens. Numnhorario is left alone: Form1.ulthorario fills it before ShowDialog.
    ''' </summary>
    Private Sub Nhorario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each c As System.Windows.Forms.Control In Me.Controls
            If TypeOf c Is System.Windows.Forms.TextBox AndAlso c IsNot Numnhorario Then
                c.Text = ""
            ElseIf TypeOf c Is System.Windows.Forms.CheckBox Then
                CType(c, System.Windows.Forms.CheckBox).Checked = False
            End If
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.insertnhorario()
        MsgBox("Horario guardado")
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
