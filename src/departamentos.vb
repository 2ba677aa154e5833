''' <summary>
''' Button1 has Form1 add a department and then clears the description. Clicking a DataGrid2 row
''' loads its id and descripcion for editing and enables guardep, which has Form1 save the edit.
''' </summary>
Public Class departamentos

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.nuevodepartamento()
        descdepartamento.Text = ""
    End Sub

    Private Sub DataGrid2_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGrid2.CellClick
        ' Header clicks give a RowIndex of -1 and have no row to read.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        coddepartamenton.Text = DataGrid2.Rows(e.RowIndex).Cells("id").Value.ToString
        descdepartamenton.Text = DataGrid2.Rows(e.RowIndex).Cells("descripcion").Value.ToString
        guardep.Enabled = True
    End Sub

    Private Sub guardep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles guardep.Click
        Form1.guardardepartamento()
    End Sub
End Class
