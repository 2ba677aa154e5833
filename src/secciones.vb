''' <summary>
''' Manages sections per department. Choosing in depsec has Form1 refill DataGrid3. Button1 adds a
''' section through Form1, then refreshes the grid and the next id. Clicking a row loads it into the
''' edit fields and enables guarsec, whose save Form1 performs before the grid is refreshed again.
''' </summary>
Public Class secciones

    Private Sub depsec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles depsec.SelectedIndexChanged
        Form1.showgrid3()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.nuevaseccion()
        Form1.showgrid3()
        Form1.ultid3()
        descseccion.Text = ""
    End Sub

    Private Sub DataGrid3_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGrid3.CellClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim fila As DataGridViewRow = DataGrid3.Rows(e.RowIndex)
        codseccionn.Text = fila.Cells("id").Value.ToString
        descseccionn.Text = fila.Cells("seccion").Value.ToString
        ' ndepartamento guarda la posicion del departamento en la lista.
        Dim n As Integer = Val(fila.Cells("ndepartamento").Value.ToString)
        ' An out-of-range position leaves depsecn on its current department.
        If n >= 0 And n < depsecn.Items.Count Then depsecn.SelectedIndex = n
        guarsec.Enabled = True
    End Sub

    Private Sub guarsec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles guarsec.Click
        Form1.guardardseccion()
        Form1.showgrid3()
    End Sub
End Class
