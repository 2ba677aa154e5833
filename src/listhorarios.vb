''' <summary>
''' Lets the user pick a schedule number, has Form1 load that schedule into GroupBox2 for editing,
''' and saves edits through Form1 under the same number. idhorario, set by Button5, carries that
''' number to Button2; before any choice it is 0.
''' </summary>
Public Class listhorarios

    Private idhorario As Integer

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Index 0 is the "Escoja Horario" prompt.
        If snhorario.SelectedIndex <= 0 Then
            MsgBox("Escoja Horario")
            Exit Sub
        End If
        ' Val reads the leading number of the item text, so an item "3" gives 3, and text with no
        ' leading digit gives 0.
        idhorario = Val(snhorario.SelectedItem.ToString)
        nhorario.Text = idhorario
        Form1.showdatahorarios(idhorario)
        GroupBox1.Visible = False
        GroupBox2.Visible = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form1.updatehorario(idhorario)
        MsgBox("Horario guardado")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        GroupBox2.Visible = False
        GroupBox1.Visible = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
