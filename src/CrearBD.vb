' Builds the DCPR MySQL schema from scratch on a button click, then stores the server name and
' password for the rest of the program. The click handler opens one root connection to the server
' typed into serv and issues CREATE DATABASE. It then creates each table with only an
' auto-increment id, adds the columns one ALTER TABLE at a time, and seeds a few tables with
' default rows. PB reports progress at fixed milestones along that sequence. When the checkbox
' skips schema creation, or once creation completes, the handler writes the server and password to
' My.Settings and to Form1's text boxes, saves, and ends the application.
Imports MySql.Data.MySqlClient
   
Public Class CrearBD
    ''' <summary>
    ''' Loop counter for the two seeding loops that fill CONFITERMINALES and CONFIGURACION. As a
    ''' class field it keeps its value between clicks, so each loop resets it to 0 before it starts.
    ''' </summary>
    Dim x As Integer
    ''' <summary>
    ''' Loop counter for seeding Tipos_Incidencia. It is reset to 1 just before that loop, so a
    ''' value left over from an earlier click never matters.
    ''' </summary>
    Dim y As Integer

    ''' <summary>
    ''' Runs the whole setup in one synchronous pass on the UI thread: optional schema creation,
    ''' then persisting the connection settings and terminating the program. The form stays
    ''' unresponsive until the last statement returns.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A checked CheckBox1 skips every database statement and goes straight to saving serv and
        ' pass. The empty Then branch produces this skip, so the settings can be stored without
        ' building anything.
        If CheckBox1.Checked = True Then
        Else

            ' PB is shown only on the creation path and is hidden again after the last table is
            ' built.
            PB.Visible = True

            Dim Cadena_de_Conexion As String

            Dim DBC As MySqlConnection

            Dim SqlCommand As MySqlCommand

            Dim Sql As String


            ' The bar runs from 0 to 100 and moves in coarse steps (10, 20, 30, 35, 40, then
            ' straight to 100). Its position shows which block of tables has been reached, not how
            ' many statements have run.
            PB.Maximum = 100

            PB.Minimum = 0

            ' Connects as root with the password from pass and an empty database name, so no
            ' schema is selected. That is why every later statement qualifies its table as
            ' `DCPR`.`name`.
            Cadena_de_Conexion = "server=" & serv.Text & ";uid=root;password=" & pass.Text & ";database="
            ' Constructing the connection does not contact the server; the first network access is
            ' the Open call below.
            DBC = New MySqlConnection(Cadena_de_Conexion)

            Try
                ' If Open fails, execution continues. The next ExecuteNonQuery then fails on the
                ' unopened connection, and the Catch around it shows the connection-error message
                ' and leaves the handler early.
                DBC.Open()
            Catch ex As MySqlException
                ' Form1.gestion_de_error receives the full exception text including the stack
                ' trace, while the message box below shows the user only the short message.
                Form1.gestion_de_error(ex.ToString())
                MsgBox(ex.Message)
            End Try

            PB.Value = 10
            ' This is the step that fails on a rerun. If DCPR already exists the server rejects
            ' the statement, and the Catch below reports it and leaves the handler before any
            ' table work or settings save.
            Sql = "CREATE DATABASE `DCPR`;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            ' CommandType.Text sends CommandText as a plain SQL statement. Every command in this
            ' method uses that setting together with the shared connection DBC.
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC


            Try
                ' This is the only guarded statement after Open. The bare Catch handles every
                ' exception type, not just MySqlException.
                SqlCommand.ExecuteNonQuery()
            Catch
                MsgBox("Error de Conexion.")
                ' Closing here is needed because Exit Sub skips the Close at the end of the
                ' creation path.
                DBC.Close()
                Exit Sub
            End Try

            ' From here on no statement has its own Try, so an exception from any of them leaves
            ' the handler. Settings are therefore saved, and the program ended, only when every
            ' statement succeeds. MySQL commits each CREATE and ALTER on its own, so tables built
            ' before such a failure stay in the database.
            PB.Value = 20

            ' Each table is made in two stages: CREATE TABLE with only the auto-increment primary
            ' key id, then one ALTER TABLE ... ADD COLUMN per column. The ALTERs must come after
            ' their CREATE, and their order fixes the column order after id.
            Sql = "CREATE TABLE `DCPR`.`USUARIOS` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"

            ' A new MySqlCommand is built for each statement while DBC is reused, so all
            ' statements run in one session, in the order written.
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()


            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `NOMBRE` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `APELLIDOS` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `TELEFONO` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' FECHAALTA is a DATE column, unlike the varchar columns around it. It is nullable
            ' because no NOT NULL is given.
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `FECHAALTA` DATE;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' From here on the columns omit the NULL DEFAULT NULL clause. In MySQL a column
            ' without NOT NULL is nullable with a NULL default anyway, so these definitions differ
            ' from the earlier ones only in length.
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `EMAIL` varchar(90);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `Anacimiento` varchar(30);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `Cargo` varchar(30);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `infoextra` varchar(30);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' Departamento and Seccion are plain varchar(30) text. No constraint links them to the
            ' DEPARTAMENTOS or secciones tables created later.
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `Departamento` varchar(30);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `Seccion` varchar(30);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `Horario` varchar(30);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' Activo is varchar(30), so any flag kept here is held as text rather than as a
            ' numeric or boolean type.
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `Activo` varchar(30);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            'Campo DiaFijo
            Sql = "ALTER TABLE `DCPR`.`USUARIOS` ADD COLUMN `DF` varchar(30);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()


            ' 30 marks the end of USUARIOS. empresa, CONFITERMINALES and DEPARTAMENTOS are all
            ' built before the bar moves again.
            PB.Value = 30

            ' empresa holds its descriptive fields as varchar plus a file name and a binary file
            ' column, and is given exactly one row below.
            Sql = "CREATE TABLE `DCPR`.`empresa`(  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `empresa` varchar(40);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `nif` varchar(40);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `direccion` varchar(100);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `telefono` varchar(40);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `file_name` varchar(64);"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' MEDIUMBLOB holds up to 2^24 − 1 bytes (about 16 MB) of binary content. The matching
            ' file_name column above allows 64 characters.
            Sql = "ALTER TABLE `DCPR`.`empresa`  ADD COLUMN `file`MEDIUMBLOB NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' Seeds a single row, id 1 on a fresh table, with '0' in the four text fields and
            ' empty strings for file_name and file, so the table starts with exactly one row.
            Sql = "INSERT INTO DCPR.empresa(empresa,nif,direccion,telefono,file_name,file) values( '0','0','0','0','','' )"

            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()


            ' CONFITERMINALES has only IP besides id, and it is pre-filled with blank rows instead
            ' of being left empty.
            Sql = "CREATE TABLE `DCPR`.`CONFITERMINALES` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`CONFITERMINALES` ADD COLUMN `IP` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' Do ... Loop While tests after the body, so the insert runs before the first check. x
            ' takes 0, 1, 2, 3, 4, 5, which gives six rows with IP '' and, on a new table, ids 1
            ' to 6. A bound of n yields n + 1 rows.
            x = 0
            Do
                Sql = "INSERT INTO DCPR.CONFITERMINALES(IP) values( '' )"
                SqlCommand = New MySqlCommand
                SqlCommand.CommandText = Sql
                SqlCommand.CommandType = CommandType.Text
                SqlCommand.Connection = DBC
                SqlCommand.ExecuteNonQuery()
                x = x + 1
            Loop While x <= 5

            ' DEPARTAMENTOS, like secciones below, starts empty; only its structure is created.
            Sql = "CREATE TABLE `DCPR`.`DEPARTAMENTOS` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`DEPARTAMENTOS` ADD COLUMN `descripcion` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' 35 is set once DEPARTAMENTOS exists; secciones follows.
            PB.Value = 35
            Sql = "CREATE TABLE `DCPR`.`secciones` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' No FOREIGN KEY is declared on ndepartamento, so MySQL does not check its values
            ' against DEPARTAMENTOS.
            Sql = "ALTER TABLE `DCPR`.`secciones` ADD COLUMN `ndepartamento` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`secciones` ADD COLUMN `seccion` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' 40 is the last intermediate step. Every remaining table is created before the bar
            ' jumps to 100.
            PB.Value = 40

            ' CONFIGURACION has no key column besides id, so a row can be picked out only by its
            ' id, as the UPDATE below does with id 4.
            Sql = "CREATE TABLE `DCPR`.`CONFIGURACION` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`CONFIGURACION` ADD COLUMN `VALOR` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' Same post-tested loop: x runs from 0 through 50, inserting 51 blank rows with ids 1
            ' to 51 on a fresh table. These inserts are what make row 4 exist for the UPDATE
            ' below.
            x = 0
            Do
                Sql = "INSERT INTO DCPR.CONFIGURACION(VALOR) values( '' )"
                SqlCommand = New MySqlCommand
                SqlCommand.CommandText = Sql
                SqlCommand.CommandType = CommandType.Text
                SqlCommand.Connection = DBC
                SqlCommand.ExecuteNonQuery()
                x = x + 1
            Loop While x <= 50
            ' Sets VALOR of row 4 to '1.14'. The id is given as the string '4'; MySQL converts it
            ' when comparing with the integer column, so it matches id 4.
            Sql = "update DCPR.configuracion set valor ='1.14' where id = '4'"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' Tipos_Incidencia gets one descripcion column and nine identical seed rows.
            Sql = "CREATE TABLE `DCPR`.`Tipos_Incidencia` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Tipos_Incidencia` ADD COLUMN `descripcion` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' y starts at 1 and the loop stops once y reaches 10, so the body runs for y = 1..9.
            ' That gives nine rows, all with descripcion 'Incidencia', ids 1 to 9 on a fresh
            ' table.
            y = 1
            Do
                Sql = "INSERT INTO DCPR.Tipos_Incidencia(descripcion) values( 'Incidencia' )"
                SqlCommand = New MySqlCommand
                SqlCommand.CommandText = Sql
                SqlCommand.CommandType = CommandType.Text
                SqlCommand.Connection = DBC
                SqlCommand.ExecuteNonQuery()
                y = y + 1
            Loop While y <= 9
            ' fichajes stores Codusuario and Usuario as separate varchar columns. No constraint
            ' ties either one to USUARIOS.id.
            Sql = "CREATE TABLE `DCPR`.`fichajes` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`fichajes` ADD COLUMN `Codusuario` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`fichajes` ADD COLUMN `Usuario` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' Fecha is DATE, while Hora and the remaining columns are varchar(40), so times are
            ' stored here as text.
            Sql = "ALTER TABLE `DCPR`.`fichajes` ADD COLUMN `Fecha` date;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`fichajes` ADD COLUMN `Hora` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`fichajes` ADD COLUMN `ES` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`fichajes` ADD COLUMN `Retraso` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`fichajes` ADD COLUMN `Anticipo` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' Horarios gets seven groups of six varchar(10) columns. Each group has a one-letter
            ' prefix (L, M, X, J, V, S, D) followed by HE1, HS1, HE2, HS2, L and RM, which gives
            ' 42 columns after id.
            Sql = "CREATE TABLE `DCPR`.`Horarios` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `LHE1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `LHS1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `LHE2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `LHS2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `LL` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `LRM` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()


            ' The M group repeats the L pattern exactly, and each later group does the same with
            ' its own prefix. The INSERT below lists all 42 columns in this same order.
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `MHE1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `MHS1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `MHE2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `MHS2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `ML` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `MRM` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `XHE1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `XHS1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `XHE2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `XHS2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `XL` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `XRM` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `JHE1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `JHS1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `JHE2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `JHS2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `JL` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `JRM` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `VHE1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `VHS1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `VHE2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `VHS2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `VL` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `VRM` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `SHE1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `SHS1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `SHE2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `SHS2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `SL` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `SRM` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' D is the last group. The column count must stay at 42 to match the 42 values in the
            ' INSERT that follows.
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `DHE1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `DHS1` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `DHE2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `DHS2` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `DL` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`Horarios` ADD COLUMN `DRM` varchar(10) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' Inserts the single Horarios row; values map to columns by position. Each group gets
            ' '09:00', '13:00', '15:00', '19:00' for HE1, HS1, HE2, HS2, then its L value, then
            ' '00:10' for RM. The L value is '1' for the L, M, X, J and V groups and '0' for S and
            ' D. Adding or removing a column means editing both lists together.
            Sql = "INSERT INTO DCPR.Horarios(LHE1,LHS1,LHE2,LHS2,LL,LRM,MHE1,MHS1,MHE2,MHS2,ML,MRM,XHE1,XHS1,XHE2,XHS2,XL,XRM,JHE1,JHS1,JHE2,JHS2,JL,JRM,VHE1,VHS1,VHE2,VHS2,VL,VRM,SHE1,SHS1,SHE2,SHS2,SL,SRM,DHE1,DHS1,DHE2,DHS2,DL,DRM) values( '09:00','13:00','15:00','19:00','1','00:10','09:00','13:00','15:00','19:00','1','00:10','09:00','13:00','15:00','19:00','1','00:10','09:00','13:00','15:00','19:00','1','00:10','09:00','13:00','15:00','19:00','1','00:10','09:00','13:00','15:00','19:00','0','00:10','09:00','13:00','15:00','19:00','0','00:10')"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' incidencias repeats the codusuario, Usuario and Fecha layout of fichajes, then adds
            ' a start time, an end time and two incidence text fields.
            Sql = "CREATE TABLE `DCPR`.`incidencias` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`incidencias` ADD COLUMN `codusuario` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`incidencias` ADD COLUMN `Usuario` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`incidencias` ADD COLUMN `Fecha` date;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' Apart from id, Hora_Inicio is the only column in the schema declared NOT NULL, and
            ' it has no default. The table is still empty here, so adding it cannot fail on
            ' existing rows.
            Sql = "ALTER TABLE `DCPR`.`incidencias` ADD COLUMN `Hora_Inicio` varchar(40) Not NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            ' Hora_Final stays nullable, so a row can be stored with Hora_Inicio set and
            ' Hora_Final empty.
            Sql = "ALTER TABLE `DCPR`.`incidencias` ADD COLUMN `Hora_Final` varchar(40) Null default NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`incidencias` ADD COLUMN `Incidencia` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()
            Sql = "ALTER TABLE `DCPR`.`incidencias` ADD COLUMN `nombre_incidencia` varchar(40) NULL DEFAULT NULL;"
            SqlCommand = New MySqlCommand
            SqlCommand.CommandText = Sql
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Connection = DBC
            SqlCommand.ExecuteNonQuery()

            ' The bar jumps from 40 straight to 100 and is hidden on the next line.
            PB.Value = 100

            PB.Visible = False

            ' This Close is reached only when every statement has succeeded. The skip branch never
            ' opens a connection, so it has nothing to close.
            DBC.Close()
        End If
        ' Reached after a full build and also when CheckBox1 is checked. The values saved are
        ' whatever serv and pass hold at this moment; on the skip path they are never tried
        ' against the server.
        My.Settings.password = pass.Text
        ' Copies the same two values into the password and server text boxes of Form1's default
        ' instance, keeping them in line with the saved settings.
        Form1.password.Text = pass.Text
        My.Settings.servidor = serv.Text
        Form1.server.Text = serv.Text
        ' Save persists My.Settings explicitly. End below stops the process without the normal
        ' application shutdown, so a save at shutdown would not happen.
        My.Settings.Save()
        ' The message box blocks until it is acknowledged. End then terminates the whole
        ' application at once, which is why the message asks for a restart.
        MsgBox("Proceso Finalizado, es preciso reiniciar el programa")
        End
        Me.Close()
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    Private Sub CrearBD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
