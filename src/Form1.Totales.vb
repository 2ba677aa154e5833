' Form1 methods that keep the attendance screens in step with MySQL and the fingerprint module.
' They read a user's in/out state and a configuration value, build a per-user worked-hours summary
' for a date range, save the fingerprint database and open the reader. Database work goes through
' shared connections (DBCon, DBCon3, dbCon_ext), and most methods close the shared connection
' before reopening it, so each starts from a fresh open. creartablatempfichajestotales rebuilds
' temporal_total and then calls showgridtotal to bind it to the fichtotal grid. Caught errors can
' be passed to gestion_de_error, which looks up the licence's user id and then inserts an incident
' row through a separate external connection.
Imports MySql.Data.MySqlClient
Imports System.Environment
Imports NBioBSPCOMLib

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '-------------
    Sub ActInfoDB()

        'Funciona bien
        altausuario.Text1.Text = Str(NSDK.NSDK_GetNumDB())

    End Sub
    ''' <summary>
    ''' Sets fich_man.estadoact from the DF column of the matching usuarios row: "f" shows Fuera and
    ''' "d" shows Dentro. Any other value, or no row at all, leaves the label as it was, and with
    ''' several rows the last one read wins.
    ''' </summary>
    Sub fichman(ByVal idu As String)
        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If

        DBCon.Open()
        Dim K As Object, reader As IDataReader, cmd As MySqlCommand
        cmd = New MySqlCommand
        cmd.Connection = DBCon
        cmd.CommandText = "SELECT * FROM usuarios where id = @id;"
        cmd.Parameters.AddWithValue("@id", idu)
        cmd.CommandType = CommandType.Text

        Try
            reader = cmd.ExecuteReader
        Catch
            MsgBox("Error")
            Exit Sub
        End Try

        While reader.Read = True
            K = reader("DF")
            If K = "f" Then
                fich_man.estadoact.Text = "Fuera"
            ElseIf K = "d" Then
                fich_man.estadoact.Text = "Dentro"
            End If
        End While
        reader.Close()
        reader = Nothing
        DBCon.Close()
    End Sub
    ''' <summary>
    ''' Stores valor from configuracion into the shared tvalor. If several rows match, the last one
    ''' read wins, and if none match, tvalor keeps whatever an earlier call left in it.
    ''' </summary>
    Sub recuperar_configuracion(ByVal idconfig As Integer)
        Dim reader As IDataReader
        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If
        DBCon.Open()
        Dim cmd As New MySqlCommand
        cmd.Connection = DBCon
        ' idconfig is an Integer, so the concatenation can only add a number to the query.
        cmd.CommandText = "SELECT valor FROM configuracion where id = " & idconfig
        cmd.CommandType = CommandType.Text
        Try
            reader = cmd.ExecuteReader
        Catch
            MsgBox("Error " & Err.Description)
            Exit Sub
        End Try
        While reader.Read = True
            tvalor = reader("valor")
        End While
        reader.Close()
        reader = Nothing

        ' An empty value is turned into 0, so callers get a number-like value instead of an empty
        ' string.
        If tvalor = "" Then
            tvalor = 0
        End If
        DBCon.Close()
    End Sub
    ''' <summary>
    ''' Writes the in-memory fingerprint database to a fixed file name under the folder in
    ''' My.Settings.ruta_bd_h, showing progress in the status strip and the result in ListBox1.
    ''' </summary>
    Public Sub cmdSaveDB_Click()
        ToolStripStatusLabel1.Text = "Guardando Huellas"
        Dim ruta As String = ""

        '//Start SaveDB
        ruta = My.Settings.ruta_bd_h & "\" & "VELTEVIKRhubc.fdb"
        ' The status label briefly shows the full path before the save result overwrites it.
        ToolStripStatusLabel1.Text = ruta

        If Not ruta = "" Then
            ' A result of 0 counts as saved; any other result is an error.
            If NSDK.NSDK_SaveDB(ruta) = 0 Then
                ListBox1.Items.Add("La base de datos de huellas se grabo correctamente !")
                ToolStripStatusLabel1.Text = "Guardado Correctamente"
            Else
                ListBox1.Items.Add("Error grabando la base de datos!")
                ToolStripStatusLabel1.Text = "Error Guardando"
            End If
        Else
            ListBox1.Items.Add("Error grabando la base de datos!")
            ToolStripStatusLabel1.Text = "Error Guardando"

        End If
        ' Runs after both outcomes so altausuario.Text1 shows the module's current record count;
        ' Str puts a leading space before a non-negative number.
        ActInfoDB()

    End Sub
    ''' <summary>
    ''' Rebuilds temporal_total with one row per usuarios entry, each holding that user's total
    ''' worked time between the two dates typed in fichtotal, then shows it in the grid. Totals come
    ''' from pairing each Entrada row with the next non-Entrada row in the user's time-ordered
    ''' fichajes.
    ''' </summary>
    Sub creartablatempfichajestotales()
        Dim drt As IDataReader
        Dim aux1 As String
        Dim auxf1 As Date
        Dim auxf2 As Date
        Dim nombre As String
        Dim cmdtabla As MySqlCommand
        Dim sql4 As String
        Dim tablatemp As String
        Dim minutov3 As String
        Dim segundov3 As String
        Dim horasTrabajadas As Date
        Dim totalv3 As String
        Dim horav3 As String

        Dim er1 As Exception
        Dim auxff1 As Date
        Dim er2 As Exception
        Dim er22 As Exception
        Dim er4 As Exception

        '//CONECTO A DCPR
        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If
        DBCon.Open()

        tablatemp = "temporal_total"

        '//drop created table
        Try
            ' The drop runs inside a Try with an empty Catch, so a first run, when the table does
            ' not exist yet, still carries on to the CREATE.
            Dim cmdborrar As MySqlCommand
            cmdborrar = New MySqlCommand
            Dim sql10 As String = "drop table " & tablatemp
            cmdborrar.CommandText = sql10
            cmdborrar.CommandType = CommandType.Text
            cmdborrar.Connection = DBCon
            cmdborrar.ExecuteNonQuery()
        Catch

        End Try

        ' The table starts with only the auto-increment id, and the ALTER statements below add the
        ' five text columns one by one, all varchar(40), so every stored value, the hours
        ' included, is text.
        sql4 = "CREATE TABLE `DCPR`.`" & tablatemp & "` (" & _
                    "  `id` int(11) NOT NULL AUTO_INCREMENT," & _
                    "  PRIMARY KEY (`id`)" & _
                    ") ENGINE=InnoDB;"

        cmdtabla = New MySqlCommand
        cmdtabla.CommandText = sql4
        cmdtabla.CommandType = CommandType.Text
        cmdtabla.Connection = DBCon
        cmdtabla.ExecuteNonQuery()


        sql4 = "ALTER TABLE `DCPR`.`" & tablatemp & "` ADD COLUMN `codusuario` varchar(40) NULL DEFAULT NULL;"

        cmdtabla = New MySqlCommand
        cmdtabla.CommandText = sql4
        cmdtabla.CommandType = CommandType.Text
        cmdtabla.Connection = DBCon
        cmdtabla.ExecuteNonQuery()

        sql4 = "ALTER TABLE `DCPR`.`" & tablatemp & "` ADD COLUMN `usuario` varchar(40) NULL DEFAULT NULL;"

        cmdtabla = New MySqlCommand
        cmdtabla.CommandText = sql4
        cmdtabla.CommandType = CommandType.Text
        cmdtabla.Connection = DBCon
        cmdtabla.ExecuteNonQuery()

        sql4 = "ALTER TABLE `DCPR`.`" & tablatemp & "` ADD COLUMN `fecha_inicio` varchar(40) NULL DEFAULT NULL;"

        cmdtabla = New MySqlCommand
        cmdtabla.CommandText = sql4
        cmdtabla.CommandType = CommandType.Text
        cmdtabla.Connection = DBCon
        cmdtabla.ExecuteNonQuery()

        sql4 = "ALTER TABLE `DCPR`.`" & tablatemp & "` ADD COLUMN `fecha_fin` varchar(40) NULL DEFAULT NULL;"

        cmdtabla = New MySqlCommand
        cmdtabla.CommandText = sql4
        cmdtabla.CommandType = CommandType.Text
        cmdtabla.Connection = DBCon
        cmdtabla.ExecuteNonQuery()

        sql4 = "ALTER TABLE `DCPR`.`" & tablatemp & "` ADD COLUMN `Horas_Trabajadas` varchar(40) NULL DEFAULT NULL;"

        cmdtabla = New MySqlCommand
        cmdtabla.CommandText = sql4
        cmdtabla.CommandType = CommandType.Text
        cmdtabla.Connection = DBCon
        cmdtabla.ExecuteNonQuery()
        DBCon.Close()

        '////////////////////////////// AGREGO ELEMENTOS AL GRID
        If Not DBCon3 Is Nothing Then
            DBCon3.Close()
        End If
        ' Users are read on DBCon3 while DBCon is reopened per user for the fichajes query and the
        ' insert, because a MySQL connection with an open DataReader cannot run another command.
        DBCon3.Open()

        Dim cmdusuarios As MySqlCommand
        cmdusuarios = New MySqlCommand
        cmdusuarios.Connection = DBCon3
        cmdusuarios.CommandText = "SELECT * FROM usuarios"
        cmdusuarios.CommandType = CommandType.Text

        Try
            drt = cmdusuarios.ExecuteReader

        Catch
            ListBox1.Items.Add("Error")
            Exit Sub
        End Try

        While drt.Read

            '//establezco auxf2 y auxf1 a 0
            auxff1 = CDate("00:00:00")
            ' Each user's accumulator and pair times restart at 00:00:00, which CDate places on
            ' the first day of Date.MinValue; the day count used later is measured from that day.
            auxf1 = CDate("00:00:00")
            horasTrabajadas = CDate("00:00:00")
            auxf2 = CDate("00:00:00")

            aux1 = drt("id")
            nombre = drt("nombre")

            Dim cmdfichajes As MySqlCommand
            Dim drfichajes As IDataReader

            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If

            DBCon.Open()

            cmdfichajes = New MySqlCommand
            cmdfichajes.Connection = DBCon
            ' BETWEEN includes both end dates; the dates are bound as the raw text of the two
            ' fields. Rows come in time order, so each exit pairs with the entry before it.
            cmdfichajes.CommandText = "SELECT * FROM fichajes where (codusuario = @codusuario) and (fecha between @fecha1 And @fecha2) order by fecha, time(hora)"
            cmdfichajes.Parameters.AddWithValue("@codusuario", aux1)
            cmdfichajes.Parameters.AddWithValue("@fecha1", My.Forms.fichtotal.fechalistadosemp1.Text)
            cmdfichajes.Parameters.AddWithValue("@fecha2", My.Forms.fichtotal.fechalistadosemp2.Text)
            cmdfichajes.CommandType = CommandType.Text

            Try
                drfichajes = cmdfichajes.ExecuteReader
            Catch
                ListBox1.Items.Add("Error")
                Exit Sub
            End Try

            While drfichajes.Read

                '//En varaible ES recoge el estado
                Dim ES As String
                ES = drfichajes("ES")


                ' Rows are paired in time order: an entry sets the start, and any other ES value
                ' closes the span from the last entry.
                If ES = "Entrada" Then

                    'hallar mayor y menor hora
                    Try
                        ' An Entrada that follows another Entrada replaces the start, so only the
                        ' latest entry before an exit counts. If hora cannot be read, the error is
                        ' reported and auxf1 keeps its previous value.
                        auxf1 = drfichajes("hora")
                    Catch er1
                        gestion_de_error(er1.ToString)
                        MsgBox("Error " & er1.ToString)
                    End Try

                Else

                    Try
                        auxf2 = drfichajes("hora")
                    Catch er2
                        gestion_de_error(er2.ToString)
                        MsgBox("Error " & er2.ToString)
                    End Try

                    Try
                        ' The Date returned here is used only through its Hour, Minute and Second,
                        ' which are added to the total below; if sTiempo throws, the Catch
                        ' rebuilds the span from sTiempo with the arguments swapped.
                        auxff1 = sTiempo(auxf1, auxf2)

                    Catch

                        auxff1 = CDate("00:00:00")


                        Try
                            Dim ff As Date
                            'SumarHoras
                            ff = sTiempo(auxf2, auxf1)
                            ' Worked example: if ff is 02:30:00, then 00:00:00 plus 24 hours,
                            ' minus 2 hours and minus 30 minutes, gives 21:30:00, and that time is
                            ' what gets added to the total.
                            auxff1 = auxff1.AddHours(24)
                            auxff1 = auxff1.AddHours(-ff.Hour)
                            auxff1 = auxff1.AddMinutes(-ff.Minute)
                            auxff1 = auxff1.AddSeconds(-ff.Second)

                            '//primera hora mayor que la ultima

                        Catch er22
                            gestion_de_error(er22.ToString)
                            MsgBox("Error " & er22.ToString)
                        End Try



                    End Try


                    'SumarHoras
                    Try
                        ' Adding hour, minute and second separately lets the total roll past
                        ' midnight into later days instead of wrapping, which the day count below
                        ' relies on; for example, 20:00:00 plus 06:30:00 becomes 02:30:00 one day
                        ' later.
                        horasTrabajadas = horasTrabajadas.AddHours(auxff1.Hour)
                        horasTrabajadas = horasTrabajadas.AddMinutes(auxff1.Minute)
                        horasTrabajadas = horasTrabajadas.AddSeconds(auxff1.Second)
                        ' Clearing both times after each exit stops the next pair from reusing
                        ' this pair's start; an Entrada with no later exit adds nothing.
                        auxf1 = CDate("00:00:00")
                        auxf2 = CDate("00:00:00")

                    Catch er4
                        gestion_de_error(er4.ToString)
                        MsgBox("Error " & er4.ToString)
                    End Try

                End If

            End While
            drfichajes.Close()
            drfichajes = Nothing

            DBCon.Close()

            ' A user with no matching fichajes still gets a row: horasTrabajadas stays at zero and
            ' the total is "00:00:00".
            totalv3 = "0"
            horav3 = "0"
            minutov3 = "0"
            segundov3 = "0"


            ' Total hours are 24 * (whole days since the starting day) + Hour; 26h30m lands one day
            ' on, Hour 2, giving 24 + 2 = 26 and "26:30:00", and a month or more keeps its days.
            horav3 = 24 * (horasTrabajadas - Date.MinValue).Days

            horav3 = Int(horav3) + horasTrabajadas.Hour

            ' Only single-character parts get a leading zero, so 7 hours becomes "07" while 123
            ' hours stays "123".
            If Len(horav3) = 1 Then
                horav3 = "0" & horav3
            End If

            minutov3 = horasTrabajadas.Minute

            If Len(minutov3) = 1 Then
                minutov3 = "0" & minutov3
            End If
            segundov3 = horasTrabajadas.Second
            If Len(segundov3) = 1 Then
                segundov3 = "0" & segundov3
            End If
            totalv3 = horav3 & ":" & minutov3 & ":" & segundov3


            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If

            DBCon.Open()

            Dim cmdinsertar As MySqlCommand

            cmdinsertar = New MySqlCommand
            ' The table name is joined into the SQL, while the user id, name, both date texts and
            ' the formatted total are bound as parameters; the dates are stored as the text typed
            ' in the form, not as parsed dates.
            Dim sql6 As String = "INSERT INTO " & tablatemp & " (codusuario,usuario,fecha_inicio,fecha_fin, horas_trabajadas) values(@codusuario, @usuario, @fecha_inicio, @fecha_fin, @horas_trabajadas)"
            cmdinsertar.CommandText = sql6
            cmdinsertar.Parameters.AddWithValue("@codusuario", aux1)
            cmdinsertar.Parameters.AddWithValue("@usuario", nombre)
            cmdinsertar.Parameters.AddWithValue("@fecha_inicio", My.Forms.fichtotal.fechalistadosemp1.Text)
            cmdinsertar.Parameters.AddWithValue("@fecha_fin", My.Forms.fichtotal.fechalistadosemp2.Text)
            cmdinsertar.Parameters.AddWithValue("@horas_trabajadas", totalv3)
            cmdinsertar.CommandType = CommandType.Text
            cmdinsertar.Connection = DBCon
            cmdinsertar.ExecuteNonQuery()

            DBCon.Close()

        End While
        drt = Nothing
        DBCon3.Close()
        ' The grid is refreshed only after every user has been inserted; an Exit Sub on a failed
        ' read skips this refresh.
        showgridtotal()
    End Sub

    ''' <summary>
    ''' Loads all of temporal_total into a new DataSet and binds the first table's DefaultView to
    ''' fichtotal.DataGrid4. A failure adds "Error" to ListBox1 and leaves the grid's previous
    ''' source in place.
    ''' </summary>
    Private Sub showgridtotal()
        Dim adaptador As MySqlDataAdapter
        Dim cmd As New MySqlCommand
        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If
        DBCon.Open()
        cmd.Connection = DBCon
        cmd.CommandText = "SELECT * FROM temporal_total"

        cmd.CommandType = CommandType.Text
        cmd.Connection = DBCon
        adaptador = New MySqlDataAdapter(cmd)
        Dim ds As New DataSet()
        Try

            adaptador.Fill(ds)

            fichtotal.DataGrid4.DataSource = ds.Tables(0).DefaultView
        Catch

            ListBox1.Items.Add("Error")
            Exit Sub
        End Try
        DBCon.Close()

    End Sub

#Region "Manejo de la huella"
    ''' <summary>
    ''' Creates the NBioBSP object and keeps its Device, Extraction, Matching and FPData parts in
    ''' shared fields. It then enumerates devices, closes whatever device is currently open and
    ''' opens the fixed device ID passed to Open.
    ''' </summary>
    Public Sub iniciar_bar()
        objNBioBSP = New NBioBSPClass
        objDevice = objNBioBSP.Device
        objExtraction = objNBioBSP.Extraction
        objMatching = objNBioBSP.Matching
        objFPData = objNBioBSP.FPData
        objDevice.Enumerate()
        For i As Integer = 0 To objDevice.EnumCount - 1

        Next
        objDevice.Close(objDevice.OpenedDeviceID)

        objDevice.Open(4)
        ' ErrorCode 0 is taken as a successful open; only then does the continuous reader run.
        If objDevice.ErrorCode = 0 Then
            ListBox1.Items.Add("Device Open Success !")

            lector_continuo()

        Else

            ListBox1.Items.Add("NO se inicio")
        End If
    End Sub
#End Region

    ''' <summary>
    ''' End stops the whole process at once, so closing this form ends the application immediately.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        End
    End Sub
    ''' <summary>
    ''' Builds a new MySqlConnection into dbCon_ext on every call, from the shared serv, usu, PASS
    ''' and bd values. Open failures are swallowed, so callers can receive a closed connection and
    ''' their commands then fail inside their own Try blocks.
    ''' </summary>
    Private Sub Conexion_externa()
        Dim MyConString As String = "server=" & serv & ";uid=" & usu & ";password=" & PASS & ";database=" & bd
        dbCon_ext = New MySqlConnection(MyConString)

        Try
            dbCon_ext.Close()
            dbCon_ext.Open()
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Looks up the licence's user id first so the incident inserted by enviar_error carries it;
    ''' the description gets a fixed prefix.
    ''' </summary>
    Public Sub gestion_de_error(ByVal desc_error As String)
        sacar_id_usuario_licencia()

        enviar_error("VELTEVIK Retail - " & desc_error)
    End Sub


    ''' <summary>
    ''' Reads id_usuario from the licence table row whose ID is My.Settings.ID_licencia into the
    ''' shared id_usuario_licencia. Any failure is ignored and the field keeps its earlier value,
    ''' which may be Nothing.
    ''' </summary>
    Sub sacar_id_usuario_licencia()
        Dim msMysqlConn As IDataReader

        If Not dbCon_ext Is Nothing Then
            dbCon_ext.Close()
        End If
        Conexion_externa()
        Try

            Dim MysqlConn As MySqlCommand
            MysqlConn = New MySqlCommand
            MysqlConn.Connection = dbCon_ext
            MysqlConn.CommandText = "SELECT * FROM `n_licenciabdc946111b3` WHERE ID = @id;"
            MysqlConn.Parameters.AddWithValue("@id", My.Settings.ID_licencia)
            MysqlConn.CommandType = CommandType.Text
            msMysqlConn = MysqlConn.ExecuteReader
            While msMysqlConn.Read
                id_usuario_licencia = msMysqlConn("id_usuario")
            End While
            msMysqlConn.Close()
            msMysqlConn = Nothing

        Catch
        End Try
        dbCon_ext.Close()
    End Sub
    ''' <summary>
    ''' Inserts one incident row with the licence id, user id, description, current local time and
    ''' estado '0', then reports the outcome in the aviso label: green when the insert succeeds, red
    ''' when it fails.
    ''' </summary>
    Sub enviar_error(ByVal desc_error As String)

        If Not dbCon_ext Is Nothing Then
            dbCon_ext.Close()
        End If

        Conexion_externa()

        Dim fecha4 As String
        Dim horax4 As String
        'calculo la fecha y hora actual
        horax4 = Now.Hour.ToString & ":" & Now.Minute.ToString & ":" & Now.Second.ToString
        fecha4 = Format(Now.Date, "yyyy/MM/dd") & " " & horax4

        Dim comando As MySqlCommand

        comando = New MySqlCommand
        comando.Connection = dbCon_ext

        Dim sql As String = "INSERT INTO incidencias_licenciabdc946111b3 (id_licencia,id_usuario,descripcion_error,fecha,estado) values(@id_licencia, @id_usuario, @descripcion_error, @fecha, '0')"
        comando.CommandText = sql
        comando.Parameters.AddWithValue("@id_licencia", My.Settings.ID_licencia)
        ' If substitutes an empty string when the lookup left the field as Nothing, so the
        ' parameter still gets a value.
        comando.Parameters.AddWithValue("@id_usuario", If(id_usuario_licencia, ""))
        comando.Parameters.AddWithValue("@descripcion_error", If(desc_error, ""))
        comando.Parameters.AddWithValue("@fecha", fecha4)
        comando.CommandType = CommandType.Text

        Try
            comando.ExecuteNonQuery()

            aviso.ForeColor = Color.Green
            aviso.Text = "Fue enviado un informe sobre el error a Velnenix, puede consultar su estado entrando en el 'Area Privada' de www.velnenix.com."

            aviso.Visible = True
        Catch ex As Exception
            aviso.ForeColor = Color.Red
            aviso.Text = "No pudo ser enviado un informe sobre el error a Velnenix, puede deberse a que no tiene conexion libre a internet."

            aviso.Visible = True
        End Try

        ' The external connection is closed after both outcomes, since the insert's failure is
        ' caught above and does not leave the method early.
        dbCon_ext.Close()
    End Sub


End Class
