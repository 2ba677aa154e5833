''' <summary>
''' Shows users in DataGrid1 and copies a clicked row into edit controls, which stay read-only from
''' load until modi is pressed. guar hands saving to Form1.guardarlistusuarios and locks the
''' controls again. The horario, departamento and seccion lists are set by position, taken from the
''' number stored in the row.
''' </summary>
Public Class listusu

    Private Sub listusu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        habilitar(False)
    End Sub

    ''' <summary>
    ''' email, falta, ANACIMIENTO and cod are never unlocked here, so their values can't be edited
    ''' from this form.
    ''' </summary>
    Private Sub habilitar(ByVal editable As Boolean)
        nombre.ReadOnly = Not editable
        apellidos.ReadOnly = Not editable
        telefono.ReadOnly = Not editable
        CARGO.ReadOnly = Not editable
        INFOEXTRA.ReadOnly = Not editable
        horario.Enabled = editable
        departamento.Enabled = editable
        seccion.Enabled = editable
        Activo.Enabled = editable
        guar.Enabled = editable
    End Sub

    Private Function celda(ByVal fila As Integer, ByVal columna As String) As String
        Dim valor As Object = DataGrid1.Rows(fila).Cells(columna).Value
        ' Null cells become an empty string, so the text boxes and the "1" test on activo never
        ' see DBNull.
        If IsDBNull(valor) Then Return ""
        Return valor
    End Function

    ' Departamento, seccion y horario se guardan como posicion en la lista.
    Private Sub escoger(ByVal lista As System.Windows.Forms.ComboBox, ByVal valor As String)
        Dim n As Integer = Val(valor)
        ' A value outside the list, such as "7" with five items, leaves the current selection as
        ' it was; Val of empty or non-numeric text gives 0, the first item.
        If n >= 0 And n < lista.Items.Count Then lista.SelectedIndex = n
    End Sub

    Private Sub DataGrid1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGrid1.CellClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim i As Integer = e.RowIndex
        cod.Text = celda(i, "id")
        nombre.Text = celda(i, "nombre")
        apellidos.Text = celda(i, "apellidos")
        telefono.Text = celda(i, "telefono")
        email.Text = celda(i, "email")
        falta.Text = celda(i, "fechaalta")
        CARGO.Text = celda(i, "cargo")
        ANACIMIENTO.Text = celda(i, "anacimiento")
        INFOEXTRA.Text = celda(i, "infoextra")
        escoger(horario, celda(i, "horario"))
        escoger(departamento, celda(i, "departamento"))
        escoger(seccion, celda(i, "seccion"))
        Activo.Checked = (celda(i, "activo") = "1")
    End Sub

    Private Sub modi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modi.Click
        habilitar(True)
    End Sub

    Private Sub guar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles guar.Click
        Form1.guardarlistusuarios()
        habilitar(False)
        MsgBox("Usuario guardado")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
