' A dialog for manual time-clock entries and incidents that also shows, edits and deletes existing
' rows of the Fichajes table. The user and incident lists are parsed by taking the text before the
' first space as an ID. That ID goes to Form1 routines, after Form1.tipo and Form1.inci are set to
' say what kind of entry is meant. A grid click loads one row by ID into id_fich, n_hora and
' n_fecha, which Button3 writes back and Button4 deletes; a delete then recomputes the user's DF
' flag through revision_Estado_df. Every database step closes and reopens Form1's shared
' connection, DBCon, and closes it again at the end.
Imports MySql.Data.MySqlClient

Public Class fich_man
   
    Private Sub fich_man_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub usuarioslistados_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usuarioslistados.SelectedIndexChanged
        ' Index 0 is the blank entry, so choosing it, or resetting the list to it in code, does
        ' nothing.
        If usuarioslistados.SelectedIndex = 0 Then 'Usuario en blanco
        Else
            ' The ID is the prefix before the first space: for "12 Ana", k reaches 3 and Mid(text,
            ' 1, 2) gives "12". If the item has no space, iduc stays Nothing.
            Dim k, largo As Integer
            Dim caracter, iduc As String
            largo = Len(usuarioslistados.SelectedItem.ToString)
            For k = 1 To largo
                caracter = ""
                caracter = Mid(usuarioslistados.SelectedItem.ToString, k, 1)
                If caracter = " " Then
                    iduc = Mid(usuarioslistados.SelectedItem.ToString, 1, k - 1)
                    Exit For
                End If
            Next
            Form1.fichman(iduc)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Both entry buttons refuse to run while the blank user at index 0 is selected.
        If usuarioslistados.SelectedIndex = 0 Then
            MsgBox("Por favor Seleccione Usuario")
            Exit Sub
        End If
        If MessageBox.Show("Esta seguro de que desea realizar el fichaje ?", "Fichaje Manual", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            Dim k, largo As Integer
            Dim caracter, iduc As String
            largo = Len(usuarioslistados.SelectedItem.ToString)
            For k = 1 To largo
                caracter = ""
                caracter = Mid(usuarioslistados.SelectedItem.ToString, k, 1)
                If caracter = " " Then
                    iduc = Mid(usuarioslistados.SelectedItem.ToString, 1, k - 1)
                    Exit For
                End If
            Next
            ' UserIdentifymanual gets only the user ID, so the kind of entry is handed over
            ' through Form1.tipo, which must be set before the call.
            Form1.tipo = "Fichaje"
            Form1.UserIdentifymanual(iduc)
            MsgBox("Fichaje Realizado")
            ' Going back to index 0 clears the form for the next entry; the SelectedIndexChanged
            ' this raises does nothing for index 0.
            usuarioslistados.SelectedIndex = 0
            estadoact.Text = "---"
            Exit Sub
        Else
            Return
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If usuarioslistados.SelectedIndex = 0 Then
            MsgBox("Por favor Seleccione Usuario")
            Exit Sub
        End If
        'Variables de la incidencia manual
        If MessageBox.Show("Esta seguro de que desea realizar la incidencia ?", "Incidencia Manual", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            ' The same first-space parse runs on both the user list and the incident list linci,
            ' so an incident must be selected; otherwise linci.SelectedItem is Nothing and
            ' ToString throws.
            Dim k, l, largo, largo2 As Integer
            Dim caracter, b, iduc, idi As String
            largo = Len(usuarioslistados.SelectedItem.ToString)
            largo2 = Len(linci.SelectedItem.ToString)
            For k = 1 To largo
                caracter = ""
                caracter = Mid(usuarioslistados.SelectedItem.ToString, k, 1)
                If caracter = " " Then
                    iduc = Mid(usuarioslistados.SelectedItem.ToString, 1, k - 1)
                    Exit For
                End If
            Next
            For l = 1 To largo2
                b = ""
                b = Mid(linci.SelectedItem.ToString, l, 1)
                If b = " " Then
                    idi = Mid(linci.SelectedItem.ToString, 1, l - 1)
                    Exit For
                End If
            Next
            ' Form1.inci and Form1.tipo are both shared fields read by UserIdentifymanual, so they
            ' must be assigned before it runs.
            Form1.inci = idi
            Form1.tipo = "Incidencia"
            Form1.UserIdentifymanual(iduc)
            MsgBox("Incidencia Realizada")
            usuarioslistados.SelectedIndex = 0
            ' Both lists go back to their blank first entries once the incident is recorded.
            linci.SelectedIndex = 0
            estadoact.Text = "---"
            Exit Sub
        Else
            Return
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Close ends ShowDialog (Mono does not end it on Hide); a dialog is not disposed, so its
        ' controls keep their values.
        Me.Close()
    End Sub

    '---------------------------------------------------------
    'LISTADOS DE FICHAJES POR FECHAS MENÚ INICIO
    '---------------------------------------------------------

    Private Sub TextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fechalistados1.Click


        ' The date box is filled only from the MC1 calendar, which appears on click and hides
        ' again when it loses focus.
        MC1.Visible = True
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fechalistados1.KeyPress
        ' Each keystroke is replaced with an empty character, so the date box cannot be typed into
        ' and its text comes only from MC1.
        e.KeyChar = ""
    End Sub
    Private Sub fechalistados1_SystemColorsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fechalistados1.SystemColorsChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fechalistados1.TextChanged

    End Sub

    Private Sub MC1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MC1.DateChanged
        ' e.Start is the first day of the picked range, written as a four-digit year, two-digit
        ' month and two-digit day joined by hyphens.
        fechalistados1.Text = e.Start.ToString("yyyy-MM-dd")
    End Sub

    Private Sub MC1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MC1.LostFocus
        MC1.Visible = False
    End Sub

    Private Sub MC2_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MC2.DateChanged
        ' The second range box follows the same calendar-only pattern as the first, using MC2.
        fechalistados2.Text = e.Start.ToString("yyyy-MM-dd")
    End Sub

    Private Sub fechalistados2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fechalistados2.Click

        MC2.Visible = True
    End Sub

    Private Sub fechalistados2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fechalistados2.KeyPress
        e.KeyChar = ""
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fechalistados2.TextChanged

    End Sub

    Private Sub MC2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MC2.LostFocus
        MC2.Visible = False
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Form1.showgridmanual()
    End Sub
    ''' <summary>
    ''' Four grid handlers share this body. A click on cell content raises both CellClick and
    ''' CellContentClick, so the same row is loaded twice; row index -1 is the header row and is
    ''' ignored.
    ''' </summary>
    Private Sub DataGrid4_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid4.CellClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        ' Column 0 holds the fichaje ID. Str turns a non-negative number into text with a leading
        ' space, e.g. 12 becomes " 12", and the query binds that text.
        Dim idd As Object = DataGrid4.Rows(e.RowIndex).Cells(0).Value
        If Not Form1.DBCon Is Nothing Then
            Form1.DBCon.Close()
        End If
        Form1.DBCon.Open()
        ' The placeholder "000000" means that a click whose ID matches no row leaves this value
        ' rather than the previous row's time.
        n_hora.Text = "000000"
        Dim comando = New MySqlCommand
        comando.Connection = Form1.DBCon
        comando.CommandText = "SELECT * FROM `Fichajes` WHERE `ID`=@id;"
        comando.Parameters.AddWithValue("@id", Str(idd))
        comando.CommandType = CommandType.Text
        Dim myReader As IDataReader = comando.ExecuteReader
        ' If several rows matched, the text boxes would end up holding the last one read.
        While myReader.Read()
            id_fich.Text = myReader("id")
            ' The stored hour is converted with CDate and shown as 24-hour time; the date is shown
            ' in the same hyphenated form the calendars write.
            n_hora.Text = Format(CDate(myReader("hora")), "HH:mm:ss")
            n_fecha.Text = Format(myReader("fecha"), "yyyy-MM-dd")
            ' SetDate raises mc3_DateChanged whenever the date differs from the current selection,
            ' which rewrites n_fecha as yyyy-MM-dd, the same text set just above.
            mc3.SetDate(myReader("fecha"))
        End While
        ' The connection is closed at once so the next handler can reopen the shared DBCon from a
        ' closed state.
        Form1.DBCon.Close()
    End Sub
    Private Sub DataGrid4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid4.CellContentClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim idd As Object = DataGrid4.Rows(e.RowIndex).Cells(0).Value
        If Not Form1.DBCon Is Nothing Then
            Form1.DBCon.Close()
        End If
        Form1.DBCon.Open()
        n_hora.Text = "000000"
        Dim comando = New MySqlCommand
        comando.Connection = Form1.DBCon
        comando.CommandText = "SELECT * FROM `Fichajes` WHERE `ID`=@id;"
        comando.Parameters.AddWithValue("@id", Str(idd))
        comando.CommandType = CommandType.Text
        Dim myReader As IDataReader = comando.ExecuteReader
        While myReader.Read()
            id_fich.Text = myReader("id")
            n_hora.Text = Format(CDate(myReader("hora")), "HH:mm:ss")
            n_fecha.Text = Format(myReader("fecha"), "yyyy-MM-dd")
            mc3.SetDate(myReader("fecha"))
        End While
        Form1.DBCon.Close()
    End Sub

    Private Sub DataGrid4_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid4.CellContentDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim idd As Object = DataGrid4.Rows(e.RowIndex).Cells(0).Value
        If Not Form1.DBCon Is Nothing Then
            Form1.DBCon.Close()
        End If
        Form1.DBCon.Open()
        n_hora.Text = "000000"
        Dim comando = New MySqlCommand
        comando.Connection = Form1.DBCon
        comando.CommandText = "SELECT * FROM `Fichajes` WHERE `ID`=@id;"
        comando.Parameters.AddWithValue("@id", Str(idd))
        comando.CommandType = CommandType.Text
        Dim myReader As IDataReader = comando.ExecuteReader
        While myReader.Read()
            id_fich.Text = myReader("id")
            n_hora.Text = Format(CDate(myReader("hora")), "HH:mm:ss")
            n_fecha.Text = Format(myReader("fecha"), "yyyy-MM-dd")
            mc3.SetDate(myReader("fecha"))
        End While
        Form1.DBCon.Close()
    End Sub

    Private Sub DataGrid4_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid4.CellDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim idd As Object = DataGrid4.Rows(e.RowIndex).Cells(0).Value
        If Not Form1.DBCon Is Nothing Then
            Form1.DBCon.Close()
        End If
        Form1.DBCon.Open()
        n_hora.Text = "000000"
        Dim comando = New MySqlCommand
        comando.Connection = Form1.DBCon
        comando.CommandText = "SELECT * FROM `Fichajes` WHERE `ID`=@id;"
        comando.Parameters.AddWithValue("@id", Str(idd))
        comando.CommandType = CommandType.Text
        Dim myReader As IDataReader = comando.ExecuteReader
        While myReader.Read()
            id_fich.Text = myReader("id")
            n_hora.Text = Format(CDate(myReader("hora")), "HH:mm:ss")
            n_fecha.Text = Format(myReader("fecha"), "yyyy-MM-dd")
            mc3.SetDate(myReader("fecha"))
        End While
        Form1.DBCon.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The update sends the text of n_hora and n_fecha as written, leaving MySQL to convert
        ' them, and targets whatever ID was last loaded into id_fich.
        If MessageBox.Show("Esta seguro de que desea modificar el fichaje ID " & id_fich.Text & " ?", "Modificacion de Fichaje", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            If Not Form1.DBCon Is Nothing Then
                Form1.DBCon.Close()
            End If
            Form1.DBCon.Open()
            Dim comando = New MySqlCommand
            comando.Connection = Form1.DBCon
            comando.CommandText = "update fichajes set hora = @hora, fecha = @fecha Where ID = @id"
            comando.Parameters.AddWithValue("@hora", n_hora.Text)
            comando.Parameters.AddWithValue("@fecha", n_fecha.Text)
            comando.Parameters.AddWithValue("@id", id_fich.Text)
            comando.CommandType = CommandType.Text
            comando.ExecuteNonQuery()
            Form1.DBCon.Close()
            ' After the update the grid is listed again through Form1.showgridmanual.
            Form1.showgridmanual()
            Exit Sub
        Else
            Return
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The delete uses the ID last loaded into id_fich; after it, DBCon is closed before
        ' revision_Estado_df reopens it.
        If MessageBox.Show("Esta seguro de que desea eliminar el fichaje ID " & id_fich.Text & " ?", "Eliminacion de Fichaje", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            If Not Form1.DBCon Is Nothing Then
                Form1.DBCon.Close()
            End If
            Form1.DBCon.Open()
            Dim comando = New MySqlCommand
            comando.Connection = Form1.DBCon
            comando.CommandText = "delete from fichajes Where ID = @id"
            comando.Parameters.AddWithValue("@id", id_fich.Text)
            comando.CommandType = CommandType.Text
            comando.ExecuteNonQuery()
            Form1.DBCon.Close()
            ' The user whose state is recomputed is taken from usuarioslistados, so a user must be
            ' selected there.
            Dim k, largo As Integer
            Dim caracter, iduc As String
            largo = Len(usuarioslistados.SelectedItem.ToString)
            For k = 1 To largo
                caracter = ""
                caracter = Mid(usuarioslistados.SelectedItem.ToString, k, 1)
                If caracter = " " Then
                    iduc = Mid(usuarioslistados.SelectedItem.ToString, 1, k - 1)
                    Exit For
                End If
            Next
            ' DF is recomputed before Form1.fichman and the grid refresh run, so both of them see
            ' the flag that reflects the remaining rows.
            revision_Estado_df(iduc)
            Form1.fichman(iduc)
            Form1.showgridmanual()
            Exit Sub
        Else
            Return
        End If
    End Sub

    'Modifica los estados de fichaje y salida segun la ultima accion
    Public Sub revision_Estado_df(idu)

        ' Sets usuarios.DF for one user from that user's latest remaining fichaje: 'f' when its es
        ' value is "Salida", 'd' for anything else or when the user has no rows.
        Dim es As String
        'DETECTA ULTIMO ESTADO FICHAJE
        If Not Form1.DBCon Is Nothing Then
            Form1.DBCon.Close()
        End If
        Form1.DBCon.Open()
        Dim comando = New MySqlCommand
        comando.Connection = Form1.DBCon
        ' Rows are sorted by date and then by time of day, so the last row read is the latest
        ' entry; e.g. rows at 08:00 and 14:00 on the same day leave the 14:00 row last.
        comando.CommandText = "SELECT * FROM `Fichajes` WHERE `Codusuario`=@idu ORDER BY `Fecha`, TIME(`Hora`);"
        comando.Parameters.AddWithValue("@idu", idu)
        comando.CommandType = CommandType.Text
        Dim myReader As IDataReader = comando.ExecuteReader
        While myReader.Read()
            ' es ends up holding the value from the last row read, the latest by date and time.
            ' If the user has no rows, es stays Nothing, compares unequal to "Salida", and the
            ' user is set to 'd'.
            es = myReader("es")
        End While

        'ESTABLECER CONEXIONES NECESARIAS
        If Not Form1.DBCon2 Is Nothing Then
            ' The update runs on a second connection, DBCon2, because DBCon still has myReader
            ' open and MySqlConnection allows only one open reader at a time.
            Form1.DBCon2.Close()
        End If
        Form1.DBCon2.Open()
        ' This is an exact string match, so any other value, an incident for example, leads to
        ' 'd'.
        If es = "Salida" Then
            'ACTUALIZA ESTADO DF
            Dim mySqlCommand3 = New MySqlCommand
            mySqlCommand3.Connection = Form1.DBCon2
            mySqlCommand3.CommandText = "update usuarios set DF = 'f' Where ID = @idu"
            mySqlCommand3.Parameters.AddWithValue("@idu", idu)
            mySqlCommand3.CommandType = CommandType.Text
            mySqlCommand3.ExecuteNonQuery()
        Else
            'ACTUALIZA ESTADO DF
            Dim mySqlCommand3 = New MySqlCommand
            mySqlCommand3.Connection = Form1.DBCon2
            mySqlCommand3.CommandText = "update usuarios set DF = 'd' Where ID = @idu"
            mySqlCommand3.Parameters.AddWithValue("@idu", idu)
            mySqlCommand3.CommandType = CommandType.Text
            mySqlCommand3.ExecuteNonQuery()
        End If

        ' Both connections are closed at the end, so callers can reopen either one.
        Form1.DBCon2.Close()
        Form1.DBCon.Close()
    End Sub
    Private Sub TextBox1_Click1(sender As Object, e As EventArgs) Handles n_fecha.Click
        ' The edit date box n_fecha uses the same pattern as the range boxes, driven by the mc3
        ' calendar.
        mc3.Visible = True
    End Sub

    Private Sub TextBox1_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles n_fecha.KeyPress
        e.KeyChar = ""
    End Sub

    Private Sub TextBox1_TextChanged_1(sender As Object, e As EventArgs) Handles n_fecha.TextChanged

    End Sub

    Private Sub mc3_DateChanged(sender As Object, e As DateRangeEventArgs) Handles mc3.DateChanged
        ' This writes the same format as the grid load, so n_fecha keeps one consistent form
        ' whether set from a row or from the calendar.
        n_fecha.Text = e.Start.ToString("yyyy-MM-dd")
    End Sub

    Private Sub mc3_LostFocus(sender As Object, e As EventArgs) Handles mc3.LostFocus
        mc3.Visible = False
    End Sub
End Class
