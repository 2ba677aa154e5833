' Runs the main form's startup. It reads saved settings and the language choice, checks
' registration or trial state against stored machine and serial values, then opens the MySQL
' connections and raises the database schema to the version set in code. Settings values land in
' shared fields such as PASS, serv, regi, regipru, MREG and SREG, which later steps read, so the
' order inside Form1_Load matters: Conexion needs serv and PASS, and the schema steps need the
' DBCon it creates. Each database helper closes and reopens the shared DBCon before its command
' and closes it afterwards. Fingerprint work goes through the NSDK_* calls, and UserIdentify turns
' a match into a user lookup and a clock-in action.
Imports MySql.Data.MySqlClient
Imports System.Management
Imports System.IO


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Startup sequence: folder and language first, then licence checks, then fingerprint SDK and
    ''' database, then the schema upgrade, then company data; each stage reads fields filled by the
    ''' stage before it.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'creamos la carpeta
        Try
            ' MkDir throws when the folder already exists, and the empty Catch ignores that. The
            ' language file read next lives in this folder.
            MkDir("c:\infoDCPR")
        Catch ex As Exception
        End Try
        ' Called here, before the licence checks; NSDK_Ini is only called later, at the salir
        ' label.
        Call NSDK_Fin()

        ' Must run before any message, because every Select Case idioma below picks its text from
        ' the value this sets; 0 is Spanish and 1 is English.
        comprobaridioma()

        'conseguimos la contenseña del Sql y almacenamos
        password.Text = My.Settings.password
        ' PASS and serv are copied out of the text boxes because Conexion builds its connection
        ' string from these fields, not from the controls.
        PASS = password.Text
        server.Text = My.Settings.servidor
        serv = server.Text
        Dim n As Integer
        ' An empty printer setting is shown as "Ninguna" rather than as a blank label.
        If My.Settings.impresora_facturas <> "" Then
            impre.Text = My.Settings.impresora_facturas
        Else
            impre.Text = "Ninguna"

        End If
        ' The menu item for entering a licence ID only becomes visible while no ID is stored.
        If My.Settings.ID_licencia = "" Then
            IntroducirLaIDDeLicenciaToolStripMenuItem.Visible = True
        End If

        ' Fills modelo_disco from the first disk that reports a model; this happens before the
        ' machine and serial comparisons further down.
        ObtenerSerie()

        'asignar la version desde aqui en cada actualizacion.
        versiondcpr = "1.14"
        versionbd = "1.14"
        ver.Text = versiondcpr
        inicio.version.Text = ver.Text
        acercade.version.Text = ver.Text
        acercade.versiondb.Text = versionbd

        ' *********************************************************** pasar la contenseña de administrador del own VELTEVIK a variable de administrador ( esto es para el hacer compatible las dos versiones con una sola ) *****
        '*************************************************************** se borrara en un futuro ********************************************************************
        pass_Ad.Text = My.Settings.cod_Admin
        pass_usu.Text = My.Settings.cod_usu ' no hace falta pero esta dolorado desde que no se daban de alta los usuarios.

        '************************************************************************

        'elegimos si tenemos que identificarnos por huella o codigo
        If My.Settings.identificaciones = "1" Then
            configuracion.CheckBox1.Checked = True
            If pass_Ad.Text = "" Then
                GroupBox3.Visible = True
                MenuStrip1.Enabled = True
            Else
                MenuStrip1.Enabled = False
            End If
        Else
            configuracion.CheckBox1.Checked = False
            MenuStrip1.Enabled = True

            GroupBox3.Visible = False
        End If

        'comprobamos si esta registrado el VELTEVIK
        comprobar_registro()
        comprobar_prueba()

        ' Three outcomes: registered goes on to the checks; trial with days left shows the splash
        ' and jumps to salir; expired or neither falls through to the checks, which end by showing
        ' the registration dialog.
        If regi = "1" Then
            'esta registrado ...
        ElseIf regipru = "1" Then
            ' le quedan n dias.
            'calculamos las fechas
            Dim YY, YOYO As Integer
            ' Whole days since the stored trial start. If the trial started 10 days ago, YY is 10,
            ' so a message is shown and control jumps to salir. At 31 days, or when the clock is
            ' earlier than the start date (negative), Button3 on the registration form is
            ' disabled.
            YY = DateDiff(DateInterval.Day, regipru2, Now) ' tiempo que lleva

            If YY > 30 Or YY < 0 Then
                registro.Button3.Enabled = False
                MsgBox("Fin de periodo de prueba.")
            Else
                Select Case idioma
                    Case 0
                        MsgBox("Lleva " & YY & " de prueba de los 30 totales.")
                    Case 1
                        MsgBox("You are in the " & YY & "th day of the 30 test")

                End Select

                inicio.Timer1.Enabled = True
                inicio.ShowDialog()
                ' A running trial skips the company, machine and serial comparisons and goes
                ' straight to database startup.
                GoTo salir
            End If
        End If
        ' Registered and expired-trial paths load the stored company, machine and serial values
        ' into the registration, splash and about forms.
        aREG = My.Settings.empresa

        registro.registradoa.Text = aREG
        inicio.REGISTRADOA.Text = registro.registradoa.Text
        MREG = My.Settings.maquina
        VolumeSerialNumber()

        registro.anmaquina.Text = MREG
        inicio.nmaquina.Text = MREG
        ' A mismatch between the stored machine value and registro.nmaquina opens the registration
        ' dialog modally; this form is hidden only after that dialog closes.
        If registro.anmaquina.Text <> registro.nmaquina.Text Then
            registro.ShowDialog()
            Me.Hide()
        End If

        SREG = My.Settings.n_serie
        registro.nserie.Text = SREG
        inicio.nserie.Text = SREG
        acercade.nserie.Text = SREG
        ' Same check for the serial, compared against registro.Label9.
        If SREG <> registro.Label9.Text Then
            registro.ShowDialog()
            Me.Hide()
        End If

        ' A registered copy gets the splash with its timer and loses the register menu entry; any
        ' other state shows the registration dialog again.
        If regi <> "1" Then
            registro.ShowDialog()
        Else
            inicio.Timer1.Enabled = True
            inicio.ShowDialog()
            RegistrarCalvaRioToolStripMenuItem.Enabled = False
        End If

' Both the running-trial path and the normal path meet here before the fingerprint SDK and
' database start.
salir:

        'Inion SDk
        Call NSDK_Ini()

        ' Carga base de datos
        cmdLoadDB_Click()

        ' Must come before recuperar_configuracion, which reads through DBCon.
        Conexion()

        ' Row 4 of CONFIGURACION holds the schema version; the read leaves it in tvalor.
        recuperar_configuracion(4)


        bdnec = tvalor

        ' Val compares the values as numbers, e.g. Val("1.12") = 1.12 < 1.14. A fresh install
        ' stores "0", so it also enters this branch, and its Case does nothing.
        If Val(bdnec) < Val(versionbd) Then
            'hay que actualizar la estructura de la base de datos.
            Select Case idioma
                Case 0
                    ListBox1.Items.Add("Por actualizacion de version de VELTEVIK es preciso actualizar la base de datos." & vbNewLine & "Este proceso se realizará automaticamente.")
                Case 1
                    ListBox1.Items.Add("For updated version of the VELTEVIK is necessary to update the database." & vbNewLine & "This will happen automatically.")
            End Select
            ' pasamos de la version 1.12 a la 1.13
Bupdate:
            ' Works as a loop: each step runs its SQL, stores the next version and jumps back. A
            ' stored "1.12" adds the column, becomes "1.13", then builds the company table and
            ' stores versionbd. A value with no matching Case leaves the schema untouched, but
            ' still reaches the "updated" message.
            Select Case bdnec
                Case "0"
                    ' Nueva instalacion, no hace nada de nada - codigo vacio a proposito -
                    GoTo ubupdate
                Case "1.12"
                    ' The connection is closed first so that Open starts from a closed state even
                    ' if an earlier call left it open.
                    If DBCon Is Nothing = False Then DBCon.Close()
                    DBCon.Open()
                    Dim consulta As String = "ALTER TABLE `DCPR`.`incidencias` ADD COLUMN `nombre_incidencia` varchar(40) NULL DEFAULT NULL;"
                    Dim comando As New MySqlCommand
                    comando.CommandText = consulta
                    comando.CommandType = CommandType.Text
                    comando.Connection = DBCon

                    comando.ExecuteNonQuery()
                    ' This stores 1.13 in row 4, so a failed 1.13 step runs again at the next start.
                    ' The local bdnec is then set by hand so the loop goes on to the 1.13 step.
                    UPDATE_CONFIGURACION("1.13", 4)
                    bdnec = "1.13"
                    GoTo Bupdate
                Case "1.13"

                    If DBCon Is Nothing = False Then DBCon.Close()
                    DBCon.Open()
                    Dim consul As String

                    ' The company table is created with only its key; each further column is added
                    ' by its own ALTER statement on the same connection.
                    consul = "CREATE TABLE `DCPR`.`empresa`(  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
                    Dim comand As New MySqlCommand
                    comand.CommandText = consul
                    comand.CommandType = CommandType.Text
                    comand.Connection = DBCon
                    comand.ExecuteNonQuery()

                    consul = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `empresa` varchar(40);"
                    comand = New MySqlCommand
                    comand.CommandText = consul
                    comand.CommandType = CommandType.Text
                    comand.Connection = DBCon
                    comand.ExecuteNonQuery()

                    consul = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `nif` varchar(40);"
                    comand = New MySqlCommand
                    comand.CommandText = consul
                    comand.CommandType = CommandType.Text
                    comand.Connection = DBCon
                    comand.ExecuteNonQuery()

                    consul = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `direccion` varchar(100);"
                    comand = New MySqlCommand
                    comand.CommandText = consul
                    comand.CommandType = CommandType.Text
                    comand.Connection = DBCon
                    comand.ExecuteNonQuery()

                    consul = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `telefono` varchar(40);"
                    comand = New MySqlCommand
                    comand.CommandText = consul
                    comand.CommandType = CommandType.Text
                    comand.Connection = DBCon
                    comand.ExecuteNonQuery()

                    consul = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `file_name` varchar(64);"
                    comand = New MySqlCommand
                    comand.CommandText = consul
                    comand.CommandType = CommandType.Text
                    comand.Connection = DBCon
                    comand.ExecuteNonQuery()

                    consul = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `file`MEDIUMBLOB NULL DEFAULT NULL;"
                    comand = New MySqlCommand
                    comand.CommandText = consul
                    comand.CommandType = CommandType.Text
                    comand.Connection = DBCon
                    comand.ExecuteNonQuery()

                    ' Seeds one placeholder row. In the new AUTO_INCREMENT table it receives id 1,
                    ' which is the row showempresa reads.
                    consul = "INSERT INTO DCPR.empresa(empresa,nif,direccion,telefono,file_name,file) values( '0','0','0','0','','' )"
                    comand = New MySqlCommand
                    comand.CommandText = consul
                    comand.CommandType = CommandType.Text
                    comand.Connection = DBCon
                    comand.ExecuteNonQuery()

                    ' Stores versionbd rather than a literal, so the final step always records the
                    ' version set at the top of Form1_Load.
                    UPDATE_CONFIGURACION(versionbd, 4)
                    DBCon.Close()

            End Select
' Reached from the fresh-install Case by GoTo, and by falling out of the Select after the last
' step.
ubupdate:
            ' Read again, so the label shows the version the upgrade stored.
            recuperar_configuracion(4)

            Select Case idioma
                Case 0
                    ListBox1.Items.Add("Base de Datos actualizada")
                    checkbd.Text = "Base Datos version " & tvalor & " - Ok"
                Case 1
                    ListBox1.Items.Add("Database Updated")
                    checkbd.Text = "Database version " & tvalor & " - Ok"
            End Select

        Else
            Select Case idioma
                Case 0
                    checkbd.Text = "Base Datos version " & tvalor & " - Ok"
                Case 1
                    checkbd.Text = "Database version " & tvalor & " - Ok"
            End Select
        End If

        Try
            ' The setting is assigned straight to CheckState; if the conversion fails, the empty
            ' Catch leaves the checkbox as it was.
            CheckBox1.CheckState = My.Settings.Hamster2
        Catch : End Try


        ' Resends an email left pending by an earlier run, marked by enviado_email being False.
        If My.Settings.enviado_email = False Then
            registro.enviar_Email("reenvio con conexion", My.Settings.email_pendiente)

        End If

        showempresa()

    End Sub

    ''' <summary>
    ''' Loads company row id 1 into the fields of the empresa form, reading through the shared
    ''' DBCon.
    ''' </summary>
    Sub showempresa()
        If DBCon Is Nothing = False Then DBCon.Close()
        DBCon.Open()

        Dim consulta As String
        Dim comando = New MySqlCommand
        Dim reader As IDataReader
        comando.Connection = DBCon

        consulta = "SELECT * FROM empresa where id ='1'"
        comando.CommandText = consulta
        Try
            ' If the query fails, an "Error" box is shown and the method returns before any field
            ' is filled.
            reader = comando.ExecuteReader()
        Catch
            MsgBox("Error")
            Exit Sub
        End Try

        While reader.Read
            ' One Try covers all four fields, so a failing column read (for example a NULL value)
            ' stops the fields after it from being filled for that row.
            Try
                empresa.nempresa.Text = reader("empresa")
                empresa.nif.Text = reader("nif")
                empresa.direccion.Text = reader("direccion")
                empresa.telefono.Text = reader("telefono")

            Catch
            End Try
        End While
        reader.Close()
        reader = Nothing
        DBCon.Close()
    End Sub

    ''' <summary>
    ''' This writes valor into the valor column of the CONFIGURACION row whose ID is idconfig.
    ''' Values go through parameters, not string joins.
    ''' </summary>
    Sub UPDATE_CONFIGURACION(ByVal valor As String, ByVal idconfig As Integer)

        Dim comando = New MySqlCommand

        ' Same close-then-open pattern as the other helpers, so the update always runs on a
        ' freshly opened connection.
        If DBCon Is Nothing = False Then DBCon.Close()
        DBCon.Open()

        comando.Connection = DBCon
        comando.CommandText = "update CONFIGURACION set valor = @valor Where ID = @id"
        comando.Parameters.AddWithValue("@valor", valor)
        comando.Parameters.AddWithValue("@id", idconfig)
        comando.CommandType = CommandType.Text
        comando.ExecuteNonQuery()
        DBCon.Close()


    End Sub

    ''' <summary>
    ''' Reads the first line of the language file into idioma and applies it to the menus and texts.
    ''' Values other than 0 and 1 change nothing, and any error is swallowed, leaving idioma as it
    ''' was.
    ''' </summary>
    Private Sub comprobaridioma()
        Try
            Dim fs As FileStream
            Dim rs As StreamReader
            Dim archivo As String
            archivo = "c:\infoDCPR\idiomadcpr.dp"

            ' OpenOrCreate lets a first run proceed without the file; a missing or empty first
            ' line then matches neither Case.
            fs = File.Open(archivo, FileMode.OpenOrCreate, FileAccess.Read)
            rs = New StreamReader(fs)


            idioma = rs.ReadLine

            rs.Close()

            Select Case idioma
                Case 0
                    EspañolToolStripMenuItem.CheckState = CheckState.Checked
                    InglesToolStripMenuItem.CheckState = CheckState.Unchecked
                    idioma0()
                Case 1
                    EspañolToolStripMenuItem.CheckState = CheckState.Unchecked
                    InglesToolStripMenuItem.CheckState = CheckState.Checked
                    idioma1()
            End Select
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Queries Win32_DiskDrive through WMI and keeps the model of the first drive that reports a
    ''' non-empty one, then passes it to PasaANumerosH.
    ''' </summary>
    Private Sub ObtenerSerie()

        'list the Hard Disk Device Object containing the physical disk drive
        Dim mc As New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")

        Dim disco As discoduro
        For Each d As ManagementObject In mc.Get
            disco = New discoduro

            'get the Interface Type
            'add Interface data to the struct
            disco.Tipo = d("InterfaceType").ToString

            'get the object model
            'add text to the struct
            disco.Modelo = d("Model").ToString
            ' Assigned on every pass, so if every drive reports an empty model, the last drive's
            ' value is what gets passed on.
            modelo_disco = disco.Modelo

            If disco.Modelo <> "" Then
                Exit For
            End If
        Next

        PasaANumerosH(modelo_disco)

    End Sub

    ''' <summary>
    ''' Copies the registration flag into regi, which Form1_Load compares with "1".
    ''' </summary>
    Private Sub comprobar_registro()
        regi = My.Settings.registrado
    End Sub

    ''' <summary>
    ''' Trial flag and start date go into regipru and regipru2, used for the day count in
    ''' Form1_Load.
    ''' </summary>
    Private Sub comprobar_prueba()
        regipru = My.Settings.prueba
        regipru2 = My.Settings.f_prueba
    End Sub

    ''' <summary>
    ''' Writes the week shown on the listhorarios form to the horarios row with the given id.
    ''' Control suffixes 0 to 6 match column prefixes l, m, x, j, v, s, d; each day gets two
    ''' entry/exit pairs plus a working-day flag.
    ''' </summary>
    Public Sub updatehorario(ByVal id As Integer)
        Dim laborable_0, laborable_1, laborable_2, laborable_3, laborable_4, laborable_5, laborable_6 As Integer

        ' Works on the form's default instance, so it reads whatever that open form currently
        ' shows.
        Dim horario As listhorarios = listhorarios

        laborable_0 = 0
        laborable_1 = 0
        laborable_2 = 0
        laborable_3 = 0
        laborable_4 = 0
        laborable_5 = 0
        laborable_6 = 0

        ' Each checkbox becomes a 1/0 flag; for example, labo_2 checked sends @xl = 1.
        If horario.labo_0.Checked Then
            laborable_0 = 1

        End If

        If horario.labo_1.Checked Then
            laborable_1 = 1
        End If

        If horario.labo_2.Checked Then
            laborable_2 = 1

        End If

        If horario.labo_3.Checked Then
            laborable_3 = 1

        End If

        If horario.labo_4.Checked Then
            laborable_4 = 1

        End If

        If horario.labo_5.Checked Then
            laborable_5 = 1

        End If

        If horario.labo_6.Checked Then
            laborable_6 = 1

        End If
        If DBCon Is Nothing = False Then DBCon.Close()
        DBCon.Open()
        Dim comando = New MySqlCommand


        ' Every column is set through a parameter, and the time texts are sent exactly as typed.
        comando.CommandText = "update horarios set lhe1= @lhe1, lhs1 = @lhs1, lhe2 = @lhe2, lhs2 = @lhs2, ll = @ll,mhe1= @mhe1, mhs1 = @mhs1, mhe2 = @mhe2, mhs2 = @mhs2, ml = @ml, xhe1= @xhe1, xhs1 = @xhs1, xhe2 = @xhe2, xhs2 = @xhs2, xl = @xl, jhe1= @jhe1, jhs1 = @jhs1, jhe2 = @jhe2, jhs2 = @jhs2, jl = @jl, vhe1= @vhe1, vhs1 = @vhs1, vhe2 = @vhe2, vhs2 = @vhs2, vl = @vl, she1= @she1, shs1 = @shs1, she2 = @she2, shs2 = @shs2, sl = @sl ,dhe1= @dhe1, dhs1 = @dhs1, dhe2 = @dhe2, dhs2 = @dhs2, dl = @dl Where ID = @id"
        comando.Parameters.AddWithValue("@lhe1", horario.hentr1_0.Text)
        comando.Parameters.AddWithValue("@lhs1", horario.hsal1_0.Text)
        comando.Parameters.AddWithValue("@lhe2", horario.hentr2_0.Text)
        comando.Parameters.AddWithValue("@lhs2", horario.hsal2_0.Text)
        comando.Parameters.AddWithValue("@ll", laborable_0)
        comando.Parameters.AddWithValue("@mhe1", horario.hentr1_1.Text)
        comando.Parameters.AddWithValue("@mhs1", horario.hsal1_1.Text)
        comando.Parameters.AddWithValue("@mhe2", horario.hentr2_1.Text)
        comando.Parameters.AddWithValue("@mhs2", horario.hsal2_1.Text)
        comando.Parameters.AddWithValue("@ml", laborable_1)
        comando.Parameters.AddWithValue("@xhe1", horario.hentr1_2.Text)
        comando.Parameters.AddWithValue("@xhs1", horario.hsal1_2.Text)
        comando.Parameters.AddWithValue("@xhe2", horario.hentr2_2.Text)
        comando.Parameters.AddWithValue("@xhs2", horario.hsal2_2.Text)
        comando.Parameters.AddWithValue("@xl", laborable_2)
        comando.Parameters.AddWithValue("@jhe1", horario.hentr1_3.Text)
        comando.Parameters.AddWithValue("@jhs1", horario.hsal1_3.Text)
        comando.Parameters.AddWithValue("@jhe2", horario.hentr2_3.Text)
        comando.Parameters.AddWithValue("@jhs2", horario.hsal2_3.Text)
        comando.Parameters.AddWithValue("@jl", laborable_3)
        comando.Parameters.AddWithValue("@vhe1", horario.hentr1_4.Text)
        comando.Parameters.AddWithValue("@vhs1", horario.hsal1_4.Text)
        comando.Parameters.AddWithValue("@vhe2", horario.hentr2_4.Text)
        comando.Parameters.AddWithValue("@vhs2", horario.hsal2_4.Text)
        comando.Parameters.AddWithValue("@vl", laborable_4)
        comando.Parameters.AddWithValue("@she1", horario.hentr1_5.Text)
        comando.Parameters.AddWithValue("@shs1", horario.hsal1_5.Text)
        comando.Parameters.AddWithValue("@she2", horario.hentr2_5.Text)
        comando.Parameters.AddWithValue("@shs2", horario.hsal2_5.Text)
        comando.Parameters.AddWithValue("@sl", laborable_5)
        comando.Parameters.AddWithValue("@dhe1", horario.hentr1_6.Text)
        comando.Parameters.AddWithValue("@dhs1", horario.hsal1_6.Text)
        comando.Parameters.AddWithValue("@dhe2", horario.hentr2_6.Text)
        comando.Parameters.AddWithValue("@dhs2", horario.hsal2_6.Text)
        comando.Parameters.AddWithValue("@dl", laborable_6)
        comando.Parameters.AddWithValue("@id", id)

        comando.CommandType = CommandType.Text
        comando.Connection = DBCon

        comando.ExecuteNonQuery()

        DBCon.Close()

        ' Only clears the local reference; the form itself stays open.
        horario = Nothing

    End Sub
    ''' <summary>
    ''' Builds one connection string from serv, PASS, a fixed database and user, then opens three
    ''' separate connections to it. Timer1 starts only if all three opened; a MySqlException logs
    ''' the error, shows a message and opens CrearBD. Other exception types are not caught here.
    ''' </summary>
    Private Sub Conexion()

        Dim Cadena_de_Conexion As String
        bd = "DCPR"
        usu = "root" 'en un uso normal es mejro que no sea as
        Cadena_de_Conexion = "server=" & serv & ";uid=" & usu & ";password=" & PASS & ";database=" & bd
        DBCon = New MySqlConnection(Cadena_de_Conexion)
        DBCon2 = New MySqlConnection(Cadena_de_Conexion)
        DBCon3 = New MySqlConnection(Cadena_de_Conexion)
        Try

            DBCon.Open()
            DBCon2.Open()
            DBCon3.Open()
            Timer1.Enabled = True
        Catch ex As MySqlException
            gestion_de_error(ex.ToString)
            Select Case idioma
                Case 0
                    ListBox1.Items.Add("No se creo la base de datos." & vbNewLine & ex.Message)

                Case 1
                    ListBox1.Items.Add("Database Not Builded" & vbNewLine & ex.Message)
            End Select
            CrearBD.ShowDialog()


        End Try

    End Sub

    ''' <summary>
    ''' Loads the fingerprint database file from the folder in settings and reports the result in
    ''' the list and status bar; ActInfoDB runs afterwards whatever the outcome.
    ''' </summary>
    Private Sub cmdLoadDB_Click()

        ToolStripStatusLabel1.Text = "Cargando Huellas"

        ' From here on, any runtime error moves execution to the next statement instead of leaving
        ' the method.
        On Error Resume Next

        Dim ruta As String

        ruta = ""
        ' Pedimos seleccionar BD
        ruta = My.Settings.ruta_bd_h & "\" & "VELTEVIKRhubc.fdb"

        ToolStripStatusLabel1.Text = ruta

        If ruta <> "" Then ' Si hay algo hacemos

            ' A return of 0 is taken as a successful load; any other return is an error.
            If NSDK_LoadDB(ruta) = 0 Then
                ListBox1.Items.Add("Se cargo la base de Datos de Huellas Correctamente !")
                ToolStripStatusLabel1.Text = "Cargado Correctamente"
            Else
                ListBox1.Items.Add("Error Cargando la base de datos de huella, quizas aun no existe !")
                ToolStripStatusLabel1.Text = "Error Cargando Huellas"
            End If
        Else
            ListBox1.Items.Add("Error Cargando la base de datos de huella, quizas aun no existe !")
            ToolStripStatusLabel1.Text = "Error Cargando Huellas"

        End If

        'Actualizamos Info DB
        ActInfoDB()

    End Sub

    ' IDENTIFICACION
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clears the shown ID, captures a fingerprint and hands it to UserIdentify.
        textcompro.Text = ""
        Dim uFIR As String

        uFIR = NSDK_GetHuella()

        UserIdentify(uFIR)


    End Sub

    ''' <summary>
    ''' Identifies a fingerprint. An empty result from NSDK_IdentifyUser means no match, shown as
    ''' "----" and "Desconocido". On a match it looks up the user's name, then acts on the shared
    ''' tipo value.
    ''' </summary>
    Function UserIdentify(ByVal sUserFIR As String) As String
        'Indentificar Usuario
        Dim sUserID As String = NSDK_IdentifyUser(sUserFIR, 5)
        If sUserID <> "" Then
            If DBCon Is Nothing = False Then DBCon.Close()
            DBCon.Open()
            ' Only the last four characters are kept as the user id; for example, "00001234"
            ' becomes "1234", which is then used for the usuarios lookup.
            sUserID = Microsoft.VisualBasic.Right(sUserID, 4)
            textcompro.Text = sUserID

            Dim consulta As String
            Dim comando = New MySqlCommand
            Dim reader As IDataReader

            comando.Connection = DBCon

            consulta = "SELECT * FROM usuarios where id = @id"
            comando.CommandText = consulta
            comando.Parameters.AddWithValue("@id", sUserID)
            comando.CommandType = CommandType.Text
            Try
                reader = comando.ExecuteReader()
            Catch
                ListBox1.Items.Add("Error " & Err.Description)

                Exit Function
            End Try


            While reader.Read
                ' With several rows the last name wins; with none, the previous name stays in the
                ' box.
                textcompro2.Text = reader("Nombre")

            End While
            reader = Nothing

            ' "Fichaje" and "Incidencia" both go through anotar_fichaje, "Comprobacion" only shows
            ' GroupBox1, and any other value is displayed as-is.
            Select Case tipo
                Case "Comprobacion"

                    GroupBox1.Visible = True

                Case "Fichaje"
                    anotar_fichaje(sUserID)
                Case "Incidencia"
                    anotar_fichaje(sUserID)
                Case Else
                    MsgBox(tipo)
            End Select


        Else
            textcompro.Text = "----"
            textcompro2.Text = "Desconocido"

        End If
        ' Runs on both the match and no-match paths, but the early Exit Function after a query
        ' error skips it.
        DBCon.Close()


    End Function

End Class
