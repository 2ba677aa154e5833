' Builds a per-user incidence report in a scratch table, lists employees whose incidences are
' still open, and saves or loads weekly schedules, all against MySQL through the shared
' connections DBCon and DBCon2. creartablatinc rebuilds temporalinc, copies the chosen user's
' incidences for the date range into it while summing their durations, and then calls showgrid6 to
' bind that table to the report grid. Before each use a connection is closed and then reopened.
' Wherever a reader is still open on DBCon, the nested queries run on DBCon2, because one
' connection cannot serve a second command while its reader is open. Schedules follow a fixed
' mapping: day index 0 to 6 on the form controls matches column prefixes L, M, X, J, V, S, D.
' insertnhorario writes that mapping, and showdatahorarios reads it back for an id taken from the
' list that llenarnumhorarios fills.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports MySql.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports NBioBSPCOMLib
Imports System.IO.Ports
Imports System.Management
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds temporalinc from nothing on every call. It drops the table, recreates it with only
    ''' an auto-increment id, and then adds eight varchar(40) columns one ALTER at a time, so every
    ''' date, time and duration in the report is stored as text.
    ''' </summary>
    Public Sub creartablatinc()
        ' Index 0 is the prompt entry of the user list. When it is selected the method only shows
        ' a message, and the status label is left unchanged.
        If Listadoinci.usuariosempa.SelectedIndex = 0 Then
            Select Case idioma
                Case 0
                    MsgBox("Por favor Seleccione Usuario")
                Case 1
                    MsgBox("Please select User")
            End Select
        Else
            ToolStripStatusLabel1.Text = "Procesando..."

            ' Closing first lets Open succeed even if an earlier method left the connection open,
            ' since opening an already open connection throws.
            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()
            tabla = "temporalinc"
            ' On the first run the table does not exist yet, so the DROP fails. The empty Catch
            ' swallows that error and table creation goes ahead.
            Try
                Dim command As MySqlCommand
                command = New MySqlCommand
                command.CommandText = "drop table " & tabla
                command.CommandType = CommandType.Text
                command.Connection = DBCon
                command.ExecuteNonQuery()
                DBCon.Close()
            Catch
            End Try

            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()

            Dim strsql As String
            Dim strSQL4 As String

            Dim command3 As MySqlCommand
            Dim tipoincidencia As String
            Dim fincidencia As Date
            Dim cod As String
            Dim i As Integer
            Dim miuser As String
            Dim iusu As Integer

            Dim finalincidencia As Date
            Dim hini As Date
            Dim hfin As Date
            Dim thoras As Date

            Dim cons_insertinc As IDataReader

            Dim nombreinc As String
            Dim resta As Integer

            Dim TIEMPO_POSITIVO As Date

            ' Only CREATE names the schema DCPr. DROP, INSERT and the SELECT in showgrid6 use the
            ' bare table name, so they resolve against the connection's current database.
            strsql = "CREATE TABLE `DCPr`.`" & tabla & "` (" & _
                 "  `id` int(11) NOT NULL AUTO_INCREMENT," & _
                 "  PRIMARY KEY (`id`)) ENGINE=InnoDB;"

            Dim cmd_insert As MySqlCommand

            cmd_insert = New MySqlCommand
            cmd_insert.CommandText = strsql
            cmd_insert.CommandType = CommandType.Text
            cmd_insert.Connection = DBCon
            cmd_insert.ExecuteNonQuery()

            'Código de usuario
            strsql = "ALTER TABLE `DCPr`.`" & tabla & "` ADD COLUMN `codusuario` varchar(40) NULL DEFAULT NULL;"
            cmd_insert = New MySqlCommand
            cmd_insert.CommandText = strsql
            cmd_insert.CommandType = CommandType.Text
            cmd_insert.Connection = DBCon
            cmd_insert.ExecuteNonQuery()

            'Nombre de usuario
            strsql = "ALTER TABLE `DCPr`.`" & tabla & "` ADD COLUMN `usuario` varchar(40) NULL DEFAULT NULL;"
            cmd_insert = New MySqlCommand
            cmd_insert.CommandText = strsql
            cmd_insert.CommandType = CommandType.Text
            cmd_insert.Connection = DBCon
            cmd_insert.ExecuteNonQuery()

            'Fecha 
            strsql = "ALTER TABLE `DCPr`.`" & tabla & "` ADD COLUMN `fecha` varchar(40) NULL DEFAULT NULL;"
            cmd_insert = New MySqlCommand
            cmd_insert.CommandText = strsql
            cmd_insert.CommandType = CommandType.Text
            cmd_insert.Connection = DBCon
            cmd_insert.ExecuteNonQuery()

            'Incidencia 
            strsql = "ALTER TABLE `DCPr`.`" & tabla & "` ADD COLUMN `incidencia` varchar(40) NULL DEFAULT NULL;"
            cmd_insert = New MySqlCommand
            cmd_insert.CommandText = strsql
            cmd_insert.CommandType = CommandType.Text
            cmd_insert.Connection = DBCon
            cmd_insert.ExecuteNonQuery()

            'Nombre Incidencia
            strsql = "ALTER TABLE `DCPr`.`" & tabla & "` ADD COLUMN `nombre_incidencia` varchar(40) NULL DEFAULT NULL;"
            cmd_insert = New MySqlCommand
            cmd_insert.CommandText = strsql
            cmd_insert.CommandType = CommandType.Text
            cmd_insert.Connection = DBCon
            cmd_insert.ExecuteNonQuery()

            'Entrada 
            strsql = "ALTER TABLE `DCPr`.`" & tabla & "` ADD COLUMN `Entrada` varchar(40) NULL DEFAULT NULL;"
            cmd_insert = New MySqlCommand
            cmd_insert.CommandText = strsql
            cmd_insert.CommandType = CommandType.Text
            cmd_insert.Connection = DBCon
            cmd_insert.ExecuteNonQuery()

            'Salida 
            strsql = "ALTER TABLE `DCPr`.`" & tabla & "` ADD COLUMN `Salida` varchar(40) NULL DEFAULT NULL;"
            cmd_insert = New MySqlCommand
            cmd_insert.CommandText = strsql
            cmd_insert.CommandType = CommandType.Text
            cmd_insert.Connection = DBCon
            cmd_insert.ExecuteNonQuery()

            ' Holds CStr(thoras), the duration of one row, for display only. The running total is
            ' kept separately in TIEMPO_POSITIVO.
            strsql = "ALTER TABLE `DCPr`.`" & tabla & "` ADD COLUMN `Horas_de_Incidencia` varchar(40) NULL DEFAULT NULL;"
            cmd_insert = New MySqlCommand
            cmd_insert.CommandText = strsql
            cmd_insert.CommandType = CommandType.Text
            cmd_insert.Connection = DBCon
            cmd_insert.ExecuteNonQuery()

            DBCon.Close()

            'Sacamos el id de usuario
            iusu = Len(Listadoinci.usuariosempa.SelectedItem.ToString)

            For i = 1 To iusu

                miuser = Mid(Listadoinci.usuariosempa.SelectedItem.ToString, i, 1)
                If miuser = " " Then
                    resta = i - 1
                    cod = Mid(Listadoinci.usuariosempa.SelectedItem.ToString, 1, resta)
                    Exit For
                End If
            Next

            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()

            command3 = New MySqlCommand
            command3.Connection = DBCon
            ' Both dates come straight from the text boxes, and BETWEEN includes rows on either
            ' end date.
            command3.CommandText = "SELECT * FROM incidencias where (codusuario = @codusuario) and (fecha between @fecha1 And @fecha2)"
            command3.Parameters.AddWithValue("@codusuario", If(cod, ""))
            command3.Parameters.AddWithValue("@fecha1", Listadoinci.fechalistadosemp1.Text)
            command3.Parameters.AddWithValue("@fecha2", Listadoinci.fechalistadosemp2.Text)
            command3.CommandType = CommandType.Text
            Try
                ' If the query fails, the newly created empty temporalinc remains, the grid is not
                ' refreshed and the status label keeps showing "Procesando...".
                cons_insertinc = command3.ExecuteReader
            Catch
                ListBox1.Items.Add("Error " + Err.Description) 'Se añade el error si lo hubiese
                Exit Sub
            End Try

            'Recorrer las incidencias del usuario
            Dim usu As String
            While cons_insertinc.Read
                usu = cons_insertinc.Item("usuaRIO")
                tipoincidencia = cons_insertinc.Item("incidencia")
                fincidencia = cons_insertinc.Item("fecha")
                nombreinc = cons_insertinc.Item("nombre_incidencia")
                ' hfin defaults to the current time, so an incidence with no readable Hora_final
                ' is measured up to now. Going through ToShortTimeString drops the seconds: at
                ' 10:47:33 hfin becomes 10:47 today.
                finalincidencia = Now
                hfin = finalincidencia.ToShortTimeString
                hini = cons_insertinc.Item("hora_inicio")
                Try
                    ' A null Hora_final cannot convert to Date and throws, and the empty Catch
                    ' keeps the current-time default set above.
                    hfin = cons_insertinc.Item("Hora_final")
                Catch
                End Try
                ' A duration that cannot be worked out counts as zero, not as the previous row's.
                Try
                    thoras = sTiempo(hini, hfin)
                Catch
                    thoras = Nothing
                End Try
                ' Only the Hour, Minute and Second of thoras are added, so each duration counts as
                ' a time of day and any day part is ignored. TIEMPO_POSITIVO starts at the Date
                ' default, midnight, and builds up: 1:30 plus 2:45 gives 04:15:00. Once the total
                ' passes 24 hours it rolls into the next day.
                TIEMPO_POSITIVO = TIEMPO_POSITIVO.AddHours(thoras.Hour)
                TIEMPO_POSITIVO = TIEMPO_POSITIVO.AddMinutes(thoras.Minute)
                TIEMPO_POSITIVO = TIEMPO_POSITIVO.AddSeconds(thoras.Second)

                ' The insert needs DBCon2 because DBCon is still busy with the open reader
                ' cons_insertinc. DBCon2 is opened and closed again for every row.
                If Not DBCon2 Is Nothing Then
                    DBCon2.Close()
                End If
                DBCon2.Open()

                ' The values are bound as parameters, while the table name is concatenated. The
                ' dates and times go in through CStr, so the stored text follows the current
                ' culture's format.
                strSQL4 = "INSERT INTO " & tabla & " (codusuario,usuario,fecha,incidencia,nombre_incidencia, entrada,salida, horas_de_incidencia) values(@codusuario,@usuario,@fecha,@incidencia,@nombre_incidencia,@entrada,@salida, @horas)"
                cmd_insert = New MySqlCommand
                cmd_insert.CommandText = strSQL4
                cmd_insert.Parameters.AddWithValue("@codusuario", If(cod, ""))
                cmd_insert.Parameters.AddWithValue("@usuario", usu)
                cmd_insert.Parameters.AddWithValue("@fecha", CStr(fincidencia))
                cmd_insert.Parameters.AddWithValue("@incidencia", tipoincidencia)
                cmd_insert.Parameters.AddWithValue("@nombre_incidencia", nombreinc)
                cmd_insert.Parameters.AddWithValue("@entrada", CStr(hini))
                cmd_insert.Parameters.AddWithValue("@salida", CStr(hfin))
                cmd_insert.Parameters.AddWithValue("@horas", CStr(thoras))
                cmd_insert.CommandType = CommandType.Text
                cmd_insert.Connection = DBCon2
                cmd_insert.ExecuteNonQuery()
                DBCon2.Close()

            End While
            ' The reader is closed only after the loop, which is why every insert above has to use
            ' DBCon2.
            cons_insertinc.Close()
            cons_insertinc = Nothing
            DBCon.Close()

            ' showgrid6 reads temporalinc, so it must run after the last insert has been
            ' committed.
            showgrid6()

            Select Case idioma
                Case 0
                    ' Concatenating a Date with a zero date part prints only the time, e.g.
                    ' "04:15:00". If the total exceeds a day, the date part appears as well.
                    Listadoinci.thoras.Text = "Total Horas en Incidencias: " & TIEMPO_POSITIVO
                Case 1
                    Listadoinci.thoras.Text = "Total Hours in Incidence: " & TIEMPO_POSITIVO
            End Select

            ToolStripStatusLabel1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Loads all of temporalinc into a new DataSet and binds the DefaultView of its first table to
    ''' DataGrid4. If the fill fails, the error is logged, the method returns at once and the grid
    ''' keeps its previous source.
    ''' </summary>
    Private Sub showgrid6()

        Dim miAdaptadorincidencias As MySqlDataAdapter
        Dim cmdincidencias As MySqlCommand
        Dim dincidencias As DataSet

        cmdincidencias = New MySqlCommand

        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If

        DBCon.Open()
        cmdincidencias.Connection = DBCon
        cmdincidencias.CommandText = "SELECT * FROM temporalinc"
        cmdincidencias.CommandType = System.Data.CommandType.Text
        cmdincidencias.Connection = DBCon
        miAdaptadorincidencias = New MySqlDataAdapter(cmdincidencias)
        dincidencias = New DataSet
        Try
            miAdaptadorincidencias.Fill(dincidencias)
            Listadoinci.DataGrid4.DataSource = dincidencias.Tables(0).DefaultView
        Catch
            ListBox1.Items.Add("Error " & Err.Description) 'Se añade el error si lo hubiese
            Exit Sub
        End Try
        DBCon.Close()
    End Sub


    ''' <summary>
    ''' The list is filled before the modal dialog opens, so it reflects the database at the moment
    ''' of the click.
    ''' </summary>
    Private Sub EmpleadosEnIncidenciaAcToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmpleadosEnIncidenciaAcToolStripMenuItem.Click
        empleadosincidencia()
        empleinci.ShowDialog()
    End Sub

    ''' <summary>
    ''' Rebuilds empleinci.ListBox1 each time. It adds one tab-separated line, user then type
    ''' description, for each incidence row that has no Hora_final.
    ''' </summary>
    Sub empleadosincidencia()

        Dim cons_incidencias As IDataReader
        Dim cons_tipos As IDataReader

        empleinci.ListBox1.Items.Clear()

        Dim horfin As String
        Dim cmd_tipos As MySqlCommand

        With empleinci.ListBox1
            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()

            Dim command3 As MySqlCommand
            command3 = New MySqlCommand

            command3.Connection = DBCon

            command3.CommandText = "SELECT * FROM incidencias"

            command3.CommandType = CommandType.Text
            Try
                cons_incidencias = command3.ExecuteReader
            Catch
                ListBox1.Items.Add("Error " + Err.Description) 'Se añade el error si lo hubiese
                Exit Sub
            End Try

            'Recorrer las incidencias

            While cons_incidencias.Read

                horfin = ""
                ' Lets the window repaint and handle input while the loop reads what may be many
                ' rows.
                Application.DoEvents()

                Try
                    ' A null Hora_final throws when converted to String, and the Catch leaves
                    ' horfin as "", so a null and an empty string are both treated as open.
                    horfin = cons_incidencias.Item("Hora_final")
                Catch
                End Try

                ' Only rows with no Hora_final (incidences still open) are listed. Ended ones are
                ' passed over.
                If horfin <> "" Then
                    'Nada
                Else

                    ' The type lookup runs on DBCon2 because DBCon is holding the open reader
                    ' cons_incidencias.
                    If Not DBCon2 Is Nothing Then
                        DBCon2.Close()
                    End If
                    DBCon2.Open()

                    cmd_tipos = New MySqlCommand

                    cmd_tipos.Connection = DBCon2
                    cmd_tipos.CommandText = "SELECT * FROM tipos_incidencia where id = @id;"
                    ' The row's incidencia value is matched against tipos_incidencia.id. If no
                    ' type matches, the row adds nothing to the list; if several match, each adds
                    ' a line.
                    cmd_tipos.Parameters.AddWithValue("@id", cons_incidencias.Item("incidencia"))
                    cmd_tipos.CommandType = CommandType.Text
                    Try
                        cons_tipos = cmd_tipos.ExecuteReader
                    Catch
                        ' Returning here keeps the lines already added, and the menu handler still
                        ' shows the dialog afterwards.
                        ListBox1.Items.Add("Error") 'Se añade el error si lo hubiese
                        Exit Sub
                    End Try
                    While cons_tipos.Read

                        ' The line is joined with a comma and then every comma is replaced by a
                        ' tab, so commas inside the user or description also become tabs. For
                        ' example, "u1,Baja" becomes "u1<Tab>Baja".
                        .Items.Add(Replace(cons_incidencias.Item("usuaRIO") & "," & cons_tipos.Item("descripcion"), ",", ControlChars.Tab))

                    End While
                    cons_tipos.Close()
                    cons_tipos = Nothing
                    DBCon2.Close()
                End If
            End While
            cons_incidencias.Close()
            cons_incidencias = Nothing
            DBCon.Close()

        End With


    End Sub

    ''' <summary>
    ''' ulthorario runs before the modal schedule form is shown.
    ''' </summary>
    Private Sub NuevoHorarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoHorarioToolStripMenuItem.Click
        ulthorario()
        Nhorario.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        inicio.Show()
    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        registro.Show()
    End Sub

    ''' <summary>
    ''' Inserts one row into Horarios from the Nhorario form. For each day there are two entry/exit
    ''' pairs (HE1, HS1, HE2, HS2) and a working-day flag (L), with control suffix _0 to _6 mapping
    ''' to prefixes L, M, X, J, V, S, D.
    ''' </summary>
    Sub insertnhorario()
        ''Grabar Registro

        Dim cmd_nhorario As MySqlCommand
        ' Each flag defaults to 0 and is set to 1 only when its checkbox is ticked. It is then
        ' stored as the text "0" or "1".
        Dim laboable_0 As Integer
        Dim laboable_1 As Integer
        Dim laboable_2 As Integer
        Dim laboable_3 As Integer
        Dim laboable_4 As Integer
        Dim laboable_5 As Integer
        Dim laboable_6 As Integer

        Dim strSQL As String

        With Nhorario
            If .labo_0.Checked = True Then
                laboable_0 = 1
            End If
            If .labo_1.Checked = True Then
                laboable_1 = 1
            End If
            If .labo_2.Checked = True Then
                laboable_2 = 1
            End If
            If .labo_3.Checked = True Then
                laboable_3 = 1
            End If
            If .labo_4.Checked = True Then
                laboable_4 = 1
            End If
            If .labo_5.Checked = True Then
                laboable_5 = 1
            End If
            If .labo_6.Checked = True Then
                laboable_6 = 1
            End If


            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()

            ' The times are stored as typed in the text boxes, and the id is not set here. The
            ' order of parameters has no effect, because MySqlCommand binds them by name.
            strSQL = "INSERT INTO DCPR.Horarios(LHE1,LHS1,LHE2,LHS2,LL,MHE1,MHS1,MHE2,MHS2,ML,XHE1,XHS1,XHE2,XHS2,XL,JHE1,JHS1,JHE2,JHS2,JL,VHE1,VHS1,VHE2,VHS2,VL,SHE1,SHS1,SHE2,SHS2,SL,DHE1,DHS1,DHE2,DHS2,DL) values( @LHE1,@LHS1,@LHE2,@LHS2,@LL,@MHE1,@MHS1,@MHE2,@MHS2,@ML,@XHE1,@XHS1,@XHE2,@XHS2,@XL,@JHE1,@JHS1,@JHE2,@JHS2,@JL,@VHE1,@VHS1,@VHE2,@VHS2,@VL,@SHE1,@SHS1,@SHE2,@SHS2,@SL,@DHE1,@DHS1,@DHE2,@DHS2,@DL)"
            cmd_nhorario = New MySqlCommand
            cmd_nhorario.CommandText = strSQL
            cmd_nhorario.Parameters.AddWithValue("@LHE1", .hentr1_0.Text)
            cmd_nhorario.Parameters.AddWithValue("@LHS1", .hsal1_0.Text)
            cmd_nhorario.Parameters.AddWithValue("@LHE2", .hentr2_0.Text)
            cmd_nhorario.Parameters.AddWithValue("@LHS2", .hsal2_0.Text)
            cmd_nhorario.Parameters.AddWithValue("@LL", CStr(laboable_0))
            cmd_nhorario.Parameters.AddWithValue("@MHE1", .hentr1_1.Text)
            cmd_nhorario.Parameters.AddWithValue("@MHS1", .hsal1_1.Text)
            cmd_nhorario.Parameters.AddWithValue("@MHE2", .hentr2_1.Text)
            cmd_nhorario.Parameters.AddWithValue("@MHS2", .hsal2_1.Text)
            cmd_nhorario.Parameters.AddWithValue("@ML", CStr(laboable_1))
            cmd_nhorario.Parameters.AddWithValue("@XHE1", .hentr1_2.Text)
            cmd_nhorario.Parameters.AddWithValue("@XHS1", .hsal1_2.Text)
            cmd_nhorario.Parameters.AddWithValue("@XHE2", .hentr2_2.Text)
            cmd_nhorario.Parameters.AddWithValue("@XHS2", .hsal2_2.Text)
            cmd_nhorario.Parameters.AddWithValue("@XL", CStr(laboable_2))
            cmd_nhorario.Parameters.AddWithValue("@JHE1", .hentr1_3.Text)
            cmd_nhorario.Parameters.AddWithValue("@JHS1", .hsal1_3.Text)
            cmd_nhorario.Parameters.AddWithValue("@JHE2", .hentr2_3.Text)
            cmd_nhorario.Parameters.AddWithValue("@JHS2", .hsal2_3.Text)
            cmd_nhorario.Parameters.AddWithValue("@JL", CStr(laboable_3))
            cmd_nhorario.Parameters.AddWithValue("@VHE1", .hentr1_4.Text)
            cmd_nhorario.Parameters.AddWithValue("@VHS1", .hsal1_4.Text)
            cmd_nhorario.Parameters.AddWithValue("@VHE2", .hentr2_4.Text)
            cmd_nhorario.Parameters.AddWithValue("@VHS2", .hsal2_4.Text)
            cmd_nhorario.Parameters.AddWithValue("@VL", CStr(laboable_4))
            cmd_nhorario.Parameters.AddWithValue("@SHE1", .hentr1_5.Text)
            cmd_nhorario.Parameters.AddWithValue("@SHS1", .hsal1_5.Text)
            cmd_nhorario.Parameters.AddWithValue("@SHE2", .hentr2_5.Text)
            cmd_nhorario.Parameters.AddWithValue("@SHS2", .hsal2_5.Text)
            cmd_nhorario.Parameters.AddWithValue("@SL", CStr(laboable_5))
            cmd_nhorario.Parameters.AddWithValue("@DHE1", .hentr1_6.Text)
            cmd_nhorario.Parameters.AddWithValue("@DHS1", .hsal1_6.Text)
            cmd_nhorario.Parameters.AddWithValue("@DHE2", .hentr2_6.Text)
            cmd_nhorario.Parameters.AddWithValue("@DHS2", .hsal2_6.Text)
            cmd_nhorario.Parameters.AddWithValue("@DL", CStr(laboable_6))
            cmd_nhorario.CommandType = CommandType.Text
            cmd_nhorario.Connection = DBCon
            cmd_nhorario.ExecuteNonQuery()
            DBCon.Close()
        End With
    End Sub


    ''' <summary>
    ''' The combo box is filled first, then GroupBox1 is shown and GroupBox2 hidden before the
    ''' dialog opens modally.
    ''' </summary>
    Private Sub ListadoDeHorariosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListadoDeHorariosToolStripMenuItem.Click
        llenarnumhorarios()
        listhorarios.GroupBox1.Visible = True
        listhorarios.GroupBox2.Visible = False
        listhorarios.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills snhorario with a language-dependent prompt at index 0, followed by each schedule id
    ''' from horarios. Because the prompt is selected before the ids are added, the prompt is always
    ''' the starting selection.
    ''' </summary>
    Sub llenarnumhorarios()

        listhorarios.snhorario.Items.Clear()
        Select Case idioma
            Case 0
                listhorarios.snhorario.Items.Add("Escoja Horario")
            Case 1
                listhorarios.snhorario.Items.Add("Select Schedule")
        End Select
        listhorarios.snhorario.SelectedIndex = 0

        Dim cmd_horarios As MySqlCommand
        Dim cons_horarios As IDataReader

        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If

        DBCon.Open()
        cmd_horarios = New MySqlCommand
        cmd_horarios.Connection = DBCon
        cmd_horarios.CommandText = "SELECT * FROM horarios"
        cmd_horarios.CommandType = CommandType.Text
        Try
            cons_horarios = cmd_horarios.ExecuteReader
        Catch
            ListBox1.Items.Add("Error " + Err.Description) 'Se añade el error si lo hubiese
            Exit Sub
        End Try

        While cons_horarios.Read
            ' The id is added as the reader's value object rather than as text.
            listhorarios.snhorario.Items.Add(cons_horarios.Item("id"))
        End While
        cons_horarios.Close()
        cons_horarios = Nothing
        DBCon.Close()

    End Sub


    ''' <summary>
    ''' Mirrors insertnhorario, copying one schedule row back into the listhorarios controls with
    ''' the same day-to-prefix mapping. If no row matches, the controls keep whatever values they
    ''' held before. If several rows match, the last one wins.
    ''' </summary>
    Sub showdatahorarios(ByVal id As Integer)

        Dim cmd_uhorario As MySqlCommand
        Dim cons_uhorario As IDataReader

        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If
        DBCon.Open()
        cmd_uhorario = New MySqlCommand
        cmd_uhorario.Connection = DBCon
        ' id is an Integer, so the quoted literal contains only digits, and MySQL converts it when
        ' comparing with the id column.
        cmd_uhorario.CommandText = "SELECT * FROM horarios where id = '" & id & "'"
        cmd_uhorario.CommandType = CommandType.Text
        Try
            cons_uhorario = cmd_uhorario.ExecuteReader
        Catch
            ListBox1.Items.Add("Error " + Err.Description) 'Se añade el error si lo hubiese
            Exit Sub
        End Try

        Dim laborable_0 As Integer
        Dim laborable_1 As Integer
        Dim laborable_2 As Integer
        Dim laborable_3 As Integer
        Dim laborable_4 As Integer
        Dim laborable_5 As Integer
        Dim laborable_6 As Integer

        While cons_uhorario.Read
            With listhorarios

                .hentr1_0.Text = cons_uhorario.Item("lhe1")
                .hsal1_0.Text = cons_uhorario.Item("lhs1")
                .hentr2_0.Text = cons_uhorario.Item("lhe2")
                .hsal2_0.Text = cons_uhorario.Item("lhs2")
                ' The flag comes back as an object converted to Integer, so the "1" text written
                ' by insertnhorario reads as 1. Only 1 ticks the box; every other value clears it.
                laborable_0 = cons_uhorario.Item("ll")
                If laborable_0 = 1 Then
                    .labo_0.Checked = True
                Else : .labo_0.Checked = False
                End If
                .hentr1_1.Text = cons_uhorario.Item("mhe1")
                .hsal1_1.Text = cons_uhorario.Item("mhs1")
                .hentr2_1.Text = cons_uhorario.Item("mhe2")
                .hsal2_1.Text = cons_uhorario.Item("mhs2")
                laborable_1 = cons_uhorario.Item("ml")
                If laborable_1 = 1 Then
                    .labo_1.Checked = True
                Else
                    .labo_1.Checked = False
                End If
                .hentr1_2.Text = cons_uhorario.Item("xhe1")
                .hsal1_2.Text = cons_uhorario.Item("xhs1")
                .hentr2_2.Text = cons_uhorario.Item("xhe2")
                .hsal2_2.Text = cons_uhorario.Item("xhs2")
                laborable_2 = cons_uhorario.Item("xl")
                If laborable_2 = 1 Then
                    .labo_2.Checked = True
                Else
                    .labo_2.Checked = False
                End If

                .hentr1_3.Text = cons_uhorario.Item("jhe1")
                .hsal1_3.Text = cons_uhorario.Item("jhs1")
                .hentr2_3.Text = cons_uhorario.Item("jhe2")
                .hsal2_3.Text = cons_uhorario.Item("jhs2")
                laborable_3 = cons_uhorario.Item("jl")

                If laborable_3 = 1 Then
                    .labo_3.Checked = True
                Else
                    .labo_3.Checked = False
                End If

                .hentr1_4.Text = cons_uhorario.Item("vhe1")
                .hsal1_4.Text = cons_uhorario.Item("vhs1")
                .hentr2_4.Text = cons_uhorario.Item("vhe2")
                .hsal2_4.Text = cons_uhorario.Item("vhs2")
                laborable_4 = cons_uhorario.Item("vl")

                If laborable_4 = 1 Then
                    .labo_4.Checked = True
                Else
                    .labo_4.Checked = False
                End If
                .hentr1_5.Text = cons_uhorario.Item("she1")
                .hsal1_5.Text = cons_uhorario.Item("shs1")
                .hentr2_5.Text = cons_uhorario.Item("she2")
                .hsal2_5.Text = cons_uhorario.Item("shs2")
                laborable_5 = cons_uhorario.Item("sl")

                If laborable_5 = 1 Then
                    .labo_5.Checked = True
                Else
                    .labo_5.Checked = False
                End If
                .hentr1_6.Text = cons_uhorario.Item("dhe1")
                .hsal1_6.Text = cons_uhorario.Item("dhs1")
                .hentr2_6.Text = cons_uhorario.Item("dhe2")
                .hsal2_6.Text = cons_uhorario.Item("dhs2")
                laborable_6 = cons_uhorario.Item("dl")

                If laborable_6 = 1 Then
                    .labo_6.Checked = True
                Else
                    .labo_6.Checked = False
                End If
            End With
        End While
        cons_uhorario.Close()
        cons_uhorario = Nothing
        DBCon.Close()
    End Sub

End Class
