' Records time-clock punches and incidences in a MySQL database from the main form. anotar_fichaje
' does the work, choosing its path from the form field tipo. For incidences it opens or closes the
' newest incidencias row for the user and the type in inci. For clock punches it flips the user's
' DF flag in usuarios, reads the day's times from horarios, works out retraso and anticipo, and
' inserts a fichajes row. Both paths report through ToolStripStatusLabel1 and a NotifyIcon
' balloon, and they share DBCon and DBCon2 with the rest of Form1, closing each one before
' reopening it. Option Strict Off allows the implicit String, Date and DBNull conversions that the
' comparisons below rely on.
Option Strict Off
Imports MySql.Data.MySqlClient

Imports System.Security.Cryptography
Imports System.Net.Mail

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    'Salida y entrada
    Private Sub anotar_fichaje(ByVal codusuario As Integer)
        ' Records a punch for user id codusuario. tipo picks the branch: "Comprobando" records
        ' nothing, "Incidencia" logs a start or end of incidence inci, and any other value records a
        ' clock-in or clock-out. The "/" in this format is the current culture's date separator,
        ' so the stored text follows the machine's settings.
        Dim fecha As String = Format(Now.Date, "yyyy/MM/dd")
        ' The TimeSpan text is converted back to a Date implicitly, so horaactual holds only the
        ' time of day on the default date. It is turned back into text when it is concatenated
        ' into the SQL statements below.
        Dim horaactual As Date = Now.TimeOfDay.ToString
        ' Each connection is closed before it is opened because calling Open on a connection that
        ' is already open throws. The same close-then-open pattern comes before every later Open
        ' in this method.
        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If

        DBCon.Open()
        'comprobación de huella...
        If Me.tipo = "Comprobando" Then
        ElseIf Me.tipo = "Incidencia" Then
            If Not DBCon2 Is Nothing Then
                DBCon2.Close()
            End If
            DBCon2.Open()

            Dim cmd4 As New MySqlCommand
            Dim DBReader2 As IDataReader
            cmd4.Connection = DBCon2
            ' The description is looked up on the second connection. inci is concatenated straight
            ' into the SQL text.
            cmd4.CommandText = "SELECT * FROM tipos_incidencia where id = '" & inci & "';"
            cmd4.CommandType = CommandType.Text

            Try
                ' If the query fails, an entry is added to ListBox1 and the method returns before
                ' any incidence row is written.
                DBReader2 = cmd4.ExecuteReader
            Catch
                ListBox1.Items.Add("Error")
                Exit Sub
            End Try

            Dim descripcion As String
            ' Only the last row's descripcion is kept. If no type matches inci, descripcion stays
            ' Nothing, and the inserts below store an empty name through If(descripcion, "").
            While DBReader2.Read
                descripcion = DBReader2.Item("descripcion")
            End While

            DBReader2.Close()
            DBReader2 = Nothing
            DBCon2.Close()

            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            ' DBCon was opened earlier in the method but never used on this path, so here it is
            ' only reset before the lookup of this user's earlier incidences.
            DBCon.Open()

            Dim cmd5 As New MySqlCommand
            Dim DBReader3 As IDataReader
            cmd5.Connection = DBCon
            cmd5.CommandText = "SELECT * FROM incidencias where (codusuario = '" & codusuario & "') and (incidencia = '" & inci & "') order by id;"
            cmd5.CommandType = CommandType.Text

            Try
                DBReader3 = cmd5.ExecuteReader
            Catch
                ListBox1.Items.Add("Error " & Err.Description)
                Exit Sub
            End Try

            Dim horainicio, horafinal As String
            Dim idinci As Integer
            ' Rows come oldest first, so only the newest survives the loop. Its id, start and end
            ' decide whether this punch closes an open incidence or starts a new one.
            While DBReader3.Read
                ' Both values are reset on every row so that a null in the newest row can't
                ' inherit values from an older row.
                horainicio = ""
                horafinal = Nothing
                idinci = DBReader3.Item("id")
                horainicio = DBReader3.Item("Hora_Inicio")
                Try
                    ' A null Hora_final can't be converted to String, so the conversion throws and
                    ' the empty Catch leaves horafinal as Nothing. This marks the incidence as
                    ' still open.
                    horafinal = DBReader3.Item("Hora_final")
                Catch
                End Try
            End While

            DBReader3.Close()
            DBCon.Close()
            DBReader3 = Nothing

            ' In VB, a String that is Nothing compares equal to "". So a user with no earlier row
            ' of this type also takes this branch and starts a first incidence.
            If horainicio = "" Then
                If Not DBCon Is Nothing Then
                    DBCon.Close()
                End If
                DBCon.Open()

                Dim cmd6 As New MySqlCommand
                ' Only usuario and nombre_incidencia are bound as parameters. The user id, date,
                ' time and incidence number are concatenated into the SQL text.
                cmd6.CommandText = "INSERT INTO incidencias(codusuario,usuario, fecha,hora_inicio,incidencia,nombre_incidencia) values('" & codusuario & "',@usuario,'" & fecha & "','" & horaactual & "','" & inci & "',@nombre)"
                cmd6.Parameters.AddWithValue("@usuario", textcompro2.Text)
                cmd6.Parameters.AddWithValue("@nombre", If(descripcion, ""))
                cmd6.CommandType = CommandType.Text
                cmd6.Connection = DBCon
                cmd6.ExecuteNonQuery()

                DBCon.Close()
                inciden = "Inicio"
                ' idioma 0 gives the Spanish status text and 1 gives the English text. Any other
                ' value leaves the label unchanged, while the balloon below is always shown in
                ' Spanish.
                Select Case idioma
                    Case 0
                        ToolStripStatusLabel1.Text = "Ultima incidencia Nº " & inci & " - " & descripcion & " Estado " & inciden & " " & textcompro2.Text & " a las " & Now.ToString
                    Case 1
                        ToolStripStatusLabel1.Text = "Last Incidence # " & inci & " - " & descripcion & " Estado " & inciden & " " & textcompro2.Text & " at " & Now.ToString
                End Select

                NotifyIcon1.BalloonTipTitle = "VELTEVIK Retail - Incidencia"
                NotifyIcon1.BalloonTipText = "Ultima incidencia Nº " & inci & " - " & descripcion & " Estado " & inciden & " " & textcompro2.Text & " a las " & Now.ToString
                NotifyIcon1.ShowBalloonTip(1000)
            Else
                ' For the same reason as the check above, a Hora_final that is an empty string
                ' also counts as open. In that case this punch closes the newest row by its id.
                If horafinal = Nothing Then
                    If Not DBCon Is Nothing Then
                        DBCon.Close()
                    End If
                    DBCon.Open()

                    Dim cmd7 As New MySqlCommand
                    ' Only the row found as the newest one is closed, and no new row is inserted
                    ' on this path.
                    cmd7.CommandText = "update incidencias set hora_final= '" & horaactual & "' Where ID = '" & idinci & "'"
                    cmd7.CommandType = CommandType.Text
                    cmd7.Connection = DBCon
                    cmd7.ExecuteNonQuery()

                    DBCon.Close()
                    inciden = "Fin"
                    Select Case idioma
                        Case 0
                            ToolStripStatusLabel1.Text = "Ultima incidencia Nº " & inci & " - " & descripcion & " Estado " & inciden & " " & textcompro2.Text & " a las " & Now.ToString
                        Case 1
                            ToolStripStatusLabel1.Text = "Last Incidence # " & inci & " - " & descripcion & " Estado " & inciden & " " & textcompro2.Text & " at " & Now.ToString
                    End Select

                    NotifyIcon1.BalloonTipTitle = "VELTEVIK Retail - Incidencia"
                    NotifyIcon1.BalloonTipText = "Ultima incidencia Nº " & inci & " - " & descripcion & " Estado " & inciden & " " & textcompro2.Text & " a las " & Now.ToString
                    NotifyIcon1.ShowBalloonTip(1000)
                Else
                    If Not DBCon Is Nothing Then
                        DBCon.Close()
                    End If
                    DBCon.Open()

                    Dim cmd8 As New MySqlCommand
                    cmd8.CommandText = "INSERT INTO incidencias(codusuario,usuario, fecha,hora_inicio,incidencia,nombre_incidencia) values('" & codusuario & "',@usuario,'" & fecha & "','" & horaactual & "','" & inci & "',@nombre)"
                    cmd8.Parameters.AddWithValue("@usuario", textcompro2.Text)
                    cmd8.Parameters.AddWithValue("@nombre", If(descripcion, ""))
                    cmd8.CommandType = CommandType.Text
                    cmd8.Connection = DBCon
                    cmd8.ExecuteNonQuery()

                    DBCon.Close()
                    inciden = "Inicio"
                    Select Case idioma
                        Case 0
                            ' Unlike the other two branches, this status text leaves out
                            ' descripcion, while the balloon still includes it.
                            ToolStripStatusLabel1.Text = "Ultima incidencia Nº " & inci & " Estado " & inciden & " " & textcompro2.Text & " a las " & Now.ToString
                        Case 1
                            ToolStripStatusLabel1.Text = "Last Incidence # " & inci & " Estado " & inciden & " " & textcompro2.Text & " at " & Now.ToString
                    End Select

                    NotifyIcon1.BalloonTipTitle = "VELTEVIK Retail - Incidencia"
                    NotifyIcon1.BalloonTipText = "Ultima incidencia Nº " & inci & " - " & descripcion & " Estado " & inciden & " " & textcompro2.Text & " a las " & Now.ToString
                    NotifyIcon1.ShowBalloonTip(1000)
                End If
            End If
        Else


            Dim cmd As MySqlCommand
            Dim DBReader As IDataReader
            cmd = New MySqlCommand
            cmd.Connection = DBCon
            ' Here the user id is written into the query without quotes. At most one row is
            ' expected, but the loop below processes every row returned.
            cmd.CommandText = "SELECT * FROM usuarios where id = " & codusuario & ";"
            cmd.CommandType = CommandType.Text

            Try
                DBReader = cmd.ExecuteReader
            Catch
                ListBox1.Items.Add("Error " & Err.Description)
                Exit Sub
            End Try

            Dim DF, ES, horario As String
            While DBReader.Read
                horario = DBReader.Item("horario")
                ' The DF updates run on DBCon2 because DBCon still has this reader open, and MySQL
                ' Connector/NET won't run another command on a connection while a reader is open
                ' on it.
                If Not DBCon2 Is Nothing Then
                    DBCon2.Close()
                End If
                DBCon2.Open()

                ' DF toggles on each punch. "d" is written back as "f" and recorded as a Salida,
                ' and "f" becomes "d" and is recorded as an Entrada. Any other value changes
                ' nothing. ES then stays Nothing and is stored as empty text, and the shared
                ' Estado field keeps whatever value it already had.
                DF = DBReader.Item("DF")
                If DF = "d" Then
                    ES = "Salida"
                    Dim cmd3 As New MySqlCommand
                    cmd3.CommandText = "update usuarios set DF= 'f' Where ID = '" & codusuario & "'"
                    cmd3.CommandType = CommandType.Text
                    cmd3.Connection = DBCon2
                    cmd3.ExecuteNonQuery()
                    Estado = "Salida"

                ElseIf DF = "f" Then
                    ES = "Entrada"
                    Dim cmd3 As New MySqlCommand
                    cmd3.CommandText = "update usuarios set DF= 'd' Where ID = '" & codusuario & "'"
                    cmd3.CommandType = CommandType.Text
                    cmd3.Connection = DBCon2
                    cmd3.ExecuteNonQuery()
                    Estado = "Entrada"
                Else


                End If
            End While

            DBReader.Close()
            DBReader = Nothing
            DBCon2.Close()
            DBCon.Close()

            Dim fich1 As Date
            Dim dia As String
            fich1 = Now.Date
            ' Weekday counts 1 to 7 from Monday, whatever the machine's first day of the week, and
            ' that number alone picks the column group below: a Monday gives 1 and reads the "l"
            ' columns.
            dia = Weekday(fich1, FirstDayOfWeek.Monday)
            Dim a As Date
            Dim chorlhe1 As String
            Dim chorlhs1 As String
            Dim chorlll As String
            Dim chorlhe2 As String
            Dim chorlhs2 As String
            'comprobar horario teorico
            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If

            DBCon.Open()

            Dim DBReader1 As IDataReader
            cmd = New MySqlCommand
            cmd.Connection = DBCon
            ' horario comes from the user row. If no user row was read, the empty string is bound
            ' instead.
            cmd.CommandText = "SELECT * FROM horarios where id = @horario"
            cmd.Parameters.AddWithValue("@horario", If(horario, ""))
            cmd.CommandType = CommandType.Text
            DBReader1 = cmd.ExecuteReader

            While DBReader1.Read
                ' dia is a String, so each Case compares it with the number through an implicit
                ' conversion. The column prefixes l, m, x, j, v, s and d match days 1 to 7. he1
                ' and hs1 bound the first span of the day and he2 and hs2 bound the second, as the
                ' Entrada and Salida branches below use them.
                Select Case (dia)
                    Case 1
                        chorlhe1 = DBReader1.Item("lhe1")
                        chorlhs1 = DBReader1.Item("lhs1")
                        chorlhe2 = DBReader1.Item("lhe2")
                        chorlhs2 = DBReader1.Item("lhs2")
                        chorlll = DBReader1.Item("ll")
                    Case 2
                        chorlhe1 = DBReader1.Item("mhe1")
                        chorlhs1 = DBReader1.Item("mhs1")
                        chorlhe2 = DBReader1.Item("mhe2")
                        chorlhs2 = DBReader1.Item("mhs2")
                        chorlll = DBReader1.Item("ml")
                    Case 3
                        chorlhe1 = DBReader1.Item("xhe1")
                        chorlhs1 = DBReader1.Item("xhs1")
                        chorlhe2 = DBReader1.Item("xhe2")
                        chorlhs2 = DBReader1.Item("xhs2")
                        chorlll = DBReader1.Item("xl")
                    Case 4
                        chorlhe1 = DBReader1.Item("jhe1")
                        chorlhs1 = DBReader1.Item("jhs1")
                        chorlhe2 = DBReader1.Item("jhe2")
                        chorlhs2 = DBReader1.Item("jhs2")
                        chorlll = DBReader1.Item("jl")
                    Case 5
                        chorlhe1 = DBReader1.Item("vhe1")
                        chorlhs1 = DBReader1.Item("vhs1")
                        chorlhe2 = DBReader1.Item("vhe2")
                        chorlhs2 = DBReader1.Item("vhs2")
                        chorlll = DBReader1.Item("vl")
                    Case 6
                        chorlhe1 = DBReader1.Item("she1")
                        chorlhs1 = DBReader1.Item("shs1")
                        chorlhe2 = DBReader1.Item("she2")
                        chorlhs2 = DBReader1.Item("shs2")
                        chorlll = DBReader1.Item("sl")
                    Case 7
                        chorlhe1 = DBReader1.Item("dhe1")
                        chorlhs1 = DBReader1.Item("dhs1")
                        chorlhe2 = DBReader1.Item("dhe2")
                        chorlhs2 = DBReader1.Item("dhs2")
                        chorlll = DBReader1.Item("dl")
                End Select
            End While

            DBReader1.Close()
            DBReader1 = Nothing

            DBCon.Close()
            ' A punch that no branch below measures stores zero, not the previous punch's values.
            retraso = "00:00"
            anticipo = "00:00"
            Select Case Estado
                Case "Entrada"
                    ' The horarios strings are converted to Date for these comparisons. They and
                    ' horaactual all sit on the same default day, so only the time of day counts.
                    ' Before hs1 the punch is measured against he1, and before hs2 against he2. At
                    ' or after hs2, retraso and anticipo stay at the zero set above.
                    If horaactual < chorlhs1 Then
                        ' This is an entry after he1, which counts as late. For example, with he1
                        ' at 09:00 a punch at 09:10 stores sTiempo(09:00, 09:10) as retraso. A
                        ' punch exactly at he1 falls into the Else branch and is measured as
                        ' anticipo.
                        If horaactual > chorlhe1 Then
                            a = (chorlhe1)
                            Dim b As Date = sTiempo(a, horaactual)
                            retraso = b
                            anticipo = "00:00"
                        Else
                            a = (chorlhe1)
                            ' For an entry at or before he1, the argument order is reversed and
                            ' the result goes into anticipo.
                            Dim b As Date = sTiempo(horaactual, a)
                            retraso = "00:00"
                            anticipo = b
                        End If
                    Else
                        If horaactual < chorlhs2 Then
                            ' This branch covers a punch at or after hs1 but before hs2, so it is
                            ' measured against the second span's he2 in the same way as the first
                            ' span.
                            If horaactual > chorlhe2 Then
                                a = (chorlhe2)
                                Dim b As Date = sTiempo(a, horaactual)
                                retraso = b
                                anticipo = "00:00"
                            Else
                                a = (chorlhe2)
                                Dim b As Date = sTiempo(horaactual, a)
                                retraso = "00:00"
                                anticipo = b
                            End If

                        Else

                        End If

                    End If

                Case "Salida"
                    ' Exits are split at he2. Before it the punch is measured against hs1, and
                    ' after it against hs2. A punch exactly at he2 keeps both at zero. Leaving
                    ' before the span end goes into retraso and leaving after it goes into
                    ' anticipo. For example, with hs1 at 13:00 a punch at 12:40 stores
                    ' sTiempo(12:40, 13:00) as retraso.
                    If horaactual < chorlhe2 Then
                        ' A punch exactly at hs1 goes to the Else branch, which calls sTiempo with
                        ' equal arguments for anticipo.
                        If horaactual < chorlhs1 Then
                            a = (chorlhs1)
                            Dim b As Date = sTiempo(horaactual, a)
                            retraso = b
                            anticipo = "00:00"
                        Else
                            a = (chorlhs1)
                            Dim b As Date = sTiempo(a, horaactual)
                            retraso = "00:00"
                            anticipo = b
                        End If
                    Else
                        If horaactual > chorlhe2 Then
                            If horaactual < chorlhs2 Then
                                a = (chorlhs2)
                                Dim b As Date = sTiempo(horaactual, a)
                                retraso = b
                                anticipo = "00:00"
                            Else
                                a = (chorlhs2)
                                Dim b As Date = sTiempo(a, horaactual)
                                retraso = "00:00"
                                anticipo = b
                            End If

                        Else

                        End If

                    End If
            End Select


            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()

            Dim cmd2 As New MySqlCommand
            ' retraso and anticipo are written as text together with the concatenated date, time
            ' and ES. Only usuario is bound as a parameter.
            cmd2.CommandText = "INSERT INTO fichajes(codusuario,usuario, fecha,hora,retraso,anticipo,ES) values('" & codusuario & "',@usuario,'" & fecha & "','" & horaactual & "','" & retraso & "','" & anticipo & "','" & ES & "')"
            cmd2.Parameters.AddWithValue("@usuario", textcompro2.Text)
            cmd2.CommandType = CommandType.Text
            cmd2.Connection = DBCon
            cmd2.ExecuteNonQuery()

            DBCon.Close()
            ' Estado here is the value set by the DF toggle above, or the earlier value it kept
            ' when DF held neither flag. As on the incidence path, the balloon text is always in
            ' Spanish.
            Select Case idioma
                Case 0
                    ToolStripStatusLabel1.Text = "Ultimo registro " & Estado & " " & textcompro2.Text & " a las " & Now.ToString
                Case 1
                    ToolStripStatusLabel1.Text = "Last Record " & Estado & " " & textcompro2.Text & " at " & Now.ToString
            End Select

            NotifyIcon1.BalloonTipTitle = "VELTEVIK Retail - Fichaje"
            NotifyIcon1.BalloonTipText = "Ultimo registro " & Estado & " " & textcompro2.Text & " a las " & Now.ToString
            NotifyIcon1.ShowBalloonTip(1000)

        End If
    End Sub

    Private Sub FicharToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FicharToolStripMenuItem.Click
        textcompro.Text = ""
        ' "Fichaje" matches neither "Comprobando" nor "Incidencia", so anotar_fichaje treats it as
        ' a clock-in or clock-out. Clearing textcompro first drops any text left from the previous
        ' identification.
        tipo = "Fichaje"
        ' The value returned by NSDK.NSDK_GetHuella is passed straight to UserIdentify, after tipo
        ' has already been set.
        UserIdentify(NSDK.NSDK_GetHuella())
    End Sub

    Private Sub ToolStripStatusLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel1.Click

    End Sub

    Private Sub RegistrarIncidenciaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegistrarIncidenciaToolStripMenuItem.Click
        ' The incidence list is filled before listinci is shown. ShowDialog blocks this handler
        ' until that dialog closes.
        llenarincidencias()
        listinci.ShowDialog()
    End Sub
End Class
