Public Class configuracion

    Private Sub configuracion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckBox2.CheckState = Form1.CheckBox1.CheckState
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CheckBox1.Checked Then
            My.Settings.identificaciones = "1"
        Else
            My.Settings.identificaciones = "0"
        End If
        My.Settings.ruta_bd_h = ruta_bd_h.Text
        My.Settings.Save()
        ' Form1 pasa CheckBox2 a su CheckBox1 al cerrarse este dialogo (el lector continuo no
        ' debe quedar dentro del bucle modal).
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
