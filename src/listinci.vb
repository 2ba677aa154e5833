Public Class listinci

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If linci.SelectedIndex <= 0 Then
            MsgBox("Escoja Tipo de Incidencia")
            Exit Sub
        End If
        ' Cada elemento es "id - descripcion": el id es el texto antes del primer espacio.
        Form1.inci = Split(linci.SelectedItem.ToString, " ")(0)
        Me.Close()
        Form1.regincidencia()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
