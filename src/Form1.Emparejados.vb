' Builds a report of worked time for one employee by pairing entry and exit records from the
' fichajes table. Each pair is written into a table named temporal, which is rebuilt on every run
' and then shown through showgrid5 in a grid on the fichemp form, along with hour totals. Other
' methods load and save the nine incident type descriptions of tipos_incidencia in the tipoinici
' form, sort users into two lists on empleact by their df column, and fill dialogs before showing
' them. Every database step shares the form's DBCon connection, closing and reopening it around
' each query, and DBCon2 is used only while a reader holds DBCon open. Messages follow idioma,
' where 0 gives Spanish text and 1 gives English text.
Imports System.Data.Odbc
Imports System.Drawing.Color
Imports MySql.Data.MySqlClient
Imports System.Web.HttpUtility
Imports System.Windows
Imports System.Windows.Forms
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the selected user's records between the two dates on fichemp, in time order. Each
    ''' Entrada row stores its hour in fe, and each later non-Entrada row is taken as the exit. The
    ''' duration from fe to that exit is inserted as one row of temporal and added to the worked
    ''' total. After the loop, three totals are written as H:MM:SS text to labels on fichemp.
    ''' Because temporal is dropped and rebuilt on each call, it only holds the latest report.
    ''' </summary>
    Public Sub creartablatempfichajesemparaejados()

        ' Index 0 of the user list is treated as no selection, so the first item can never be
        ' reported on.
        If fichemp.usuariosempa.SelectedIndex = 0 Then
            ' An idioma other than 0 or 1 shows no message, but the method still exits.
            Select Case idioma
                Case 0
                    MsgBox("Por favor Seleccione Usuario")
                Case 1
                    MsgBox("Please, Select User")
            End Select
            Exit Sub

        End If

        ' These Date values start at Date.MinValue and act as running totals: ntempfi for worked
        ' time, ntempfeRR for retraso and ntempfeANTI for anticipo. Only the Hour, Minute and
        ' Second of each added value are used, so any day part of an added value is lost.
        Dim ntempfi As Date
        Dim ntempff As Date
        Dim ntempfe As Date
        Dim ntempfeANTI As Date
        Dim ntempfeRR As Date
        Dim ntempall As Date
        Dim fe As Date
        Dim fs As Date


        Dim usu As String
        Dim estadofich As String
        Dim fecha As String
        Dim retraso As DateTime
        Dim anticipo As DateTime
        Dim codusu As String
        Dim h As String

        ' The same name is hard-coded in the query of showgrid5, so both must change together.
        Dim tablatemp As String = "temporal"

        Select Case idioma
            Case 0
                ToolStripStatusLabel1.Text = "Procesando..."
            Case 1
                ToolStripStatusLabel1.Text = "Procesing..."
        End Select

        Try


            ' The Nothing check guards only Close, and Open runs either way, so DBCon must already
            ' exist and is always freshly opened here.
            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()
            Dim command2 As MySqlCommand


            ' The drop runs inside a Try with an empty Catch, so that a missing table on the first
            ' run does not stop the rebuild below.
            command2 = New MySqlCommand
            command2.CommandText = "drop table " & tablatemp
            command2.CommandType = CommandType.Text
            command2.Connection = DBCon
            command2.ExecuteNonQuery()
            DBCon.Close()
        Catch

        End Try

        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If
        DBCon.Open()

        ' The table starts with only an auto-increment id. The six report columns are added by
        ' separate ALTER statements, all as nullable varchar(40), so dates, times and durations
        ' are all stored as text.
        h = ("CREATE TABLE `" & tablatemp & "` (  `id` int(11) NOT NULL AUTO_INCREMENT,  PRIMARY KEY (`id`)) ENGINE=InnoDB;")
        Dim command As MySqlCommand

        command = New MySqlCommand
        command.CommandText = h
        command.CommandType = CommandType.Text
        command.Connection = DBCon
        command.ExecuteNonQuery()

        h = ("ALTER TABLE `" & tablatemp & "` ADD COLUMN `codusuario` varchar(40) NULL DEFAULT NULL;")
        command = New MySqlCommand
        command.CommandText = h
        command.CommandType = CommandType.Text
        command.Connection = DBCon
        command.ExecuteNonQuery()

        h = ("ALTER TABLE `" & tablatemp & "` ADD COLUMN `usuario` varchar(40) NULL DEFAULT NULL;")
        command = New MySqlCommand
        command.CommandText = h
        command.CommandType = CommandType.Text
        command.Connection = DBCon
        command.ExecuteNonQuery()

        h = ("ALTER TABLE `" & tablatemp & "` ADD COLUMN `fecha` varchar(40) NULL DEFAULT NULL;")
        command = New MySqlCommand
        command.CommandText = h
        command.CommandType = CommandType.Text
        command.Connection = DBCon
        command.ExecuteNonQuery()


        h = ("ALTER TABLE `" & tablatemp & "` ADD COLUMN `Entrada` varchar(40) NULL DEFAULT NULL;")
        command = New MySqlCommand
        command.CommandText = h
        command.CommandType = CommandType.Text
        command.Connection = DBCon
        command.ExecuteNonQuery()


        h = ("ALTER TABLE `" & tablatemp & "` ADD COLUMN `Salida` varchar(40) NULL DEFAULT NULL;")
        command = New MySqlCommand
        command.CommandText = h
        command.CommandType = CommandType.Text
        command.Connection = DBCon
        command.ExecuteNonQuery()


        h = ("ALTER TABLE `" & tablatemp & "` ADD COLUMN `Horas_Trabajadas` varchar(40) NULL DEFAULT NULL;")
        command = New MySqlCommand
        command.CommandText = h
        command.CommandType = CommandType.Text
        command.Connection = DBCon
        command.ExecuteNonQuery()

        DBCon.Close()

        With fichemp
            Dim command3 As MySqlCommand
            Dim dr As IDataReader

            command3 = New MySqlCommand
            Dim caracter As String
            Dim largo As Integer
            Dim f As Integer

            Dim rest As Integer


            ' The user code is the text before the first space of the selected item; for example,
            ' "12 Juan" gives "12". With no space, codusu stays Nothing and the query runs with an
            ' empty code, and a leading space also gives an empty code.
            largo = Len(.usuariosempa.SelectedItem.ToString)
            For f = 1 To largo
                caracter = Mid(.usuariosempa.SelectedItem.ToString, f, 1)
                If caracter = " " Then
                    rest = f - 1
                    codusu = Mid(.usuariosempa.SelectedItem.ToString, 1, rest)
                    Exit For
                End If
            Next

            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()


            command3.Connection = DBCon
            ' BETWEEN includes both end dates. The dates are passed as the text shown in the date
            ' controls, so the comparison uses that text format. Rows come in time order, so each
            ' exit pairs with the entry before it.
            command3.CommandText = ("SELECT * FROM fichajes where (codusuario = @codusuario) and (fecha between @fecha1 And @fecha2) order by fecha, time(hora)")
            command3.Parameters.AddWithValue("@codusuario", If(codusu, ""))
            command3.Parameters.AddWithValue("@fecha1", fichemp.fechalistadosemp1.Text)
            command3.Parameters.AddWithValue("@fecha2", fichemp.fechalistadosemp2.Text)

            command3.CommandType = CommandType.Text

            ' If the query fails, the error goes to ListBox1 and the method ends with DBCon still
            ' open and the status label still showing the processing text.
            Try
                dr = command3.ExecuteReader
            Catch
                ListBox1.Items.Add("Error " & Err.Description)
                Exit Sub
            End Try

            Do While dr.Read

                usu = dr("usuaRIO")
                estadofich = dr("ES")
                fecha = dr("fecha")
                ' If the column cannot be read into a DateTime (for example a NULL value), the
                ' Catch sets midnight, so this row adds nothing.
                Try
                    retraso = dr("retraso")
                Catch
                    retraso = Nothing
                End Try
                Try
                    anticipo = dr("anticipo")
                Catch
                    anticipo = Nothing
                End Try

                ' Any ES value other than Entrada is handled as an exit. Entry rows only add their
                ' retraso and anticipo to the totals, and fe keeps the entry hour across loop
                ' passes until an exit uses it.
                If estadofich = "Entrada" Then
                    fe = dr("hora")
                    Try
                        ntempfeRR = ntempfeRR.AddHours(retraso.Hour)
                        ntempfeRR = ntempfeRR.AddMinutes(retraso.Minute)
                        ntempfeRR = ntempfeRR.AddSeconds(retraso.Second)

                        ntempfeANTI = ntempfeANTI.AddHours(anticipo.Hour)
                        ntempfeANTI = ntempfeANTI.AddMinutes(anticipo.Minute)
                        ntempfeANTI = ntempfeANTI.AddSeconds(anticipo.Second)

                    Catch ex As Exception

                        gestion_de_error(ex.ToString)
                        MsgBox("Error " & ex.ToString)
                    End Try


                Else

                    ' An exit pairs with whatever fe holds, which is the latest entry read so far;
                    ' if no entry came before it in the results, fe is still the default Date.
                    fs = dr("hora")
                    Try
                        ' If the text of sTiempo(fe, fs) is no Date (an exit before its entry gives
                        ' negative parts), the duration is taken as 24 hours minus sTiempo(fs, fe).
                        ntempall = sTiempo(fe, fs)
                    Catch
                        Try
                            ' Example: if sTiempo(fs, fe) gives 02:30:00, ntempall moves from
                            ' midnight to the next midnight and back 2 h 30 min, ending at
                            ' 21:30:00, so 21:30 is added. If it gives 00:00:00, ntempall stays at
                            ' the next midnight, whose Hour, Minute and Second are all zero.
                            ntempall = "00:00:00"
                            Dim ntempex As Date = sTiempo(fs, fe)
                            ntempall = ntempall.AddHours(24)
                            ntempall = ntempall.AddHours(-ntempex.Hour)
                            ntempall = ntempall.AddMinutes(-ntempex.Minute)
                            ntempall = ntempall.AddSeconds(-ntempex.Second)

                            ntempff = ntempff.AddHours(ntempall.Hour)
                            ntempff = ntempff.AddMinutes(ntempall.Minute)
                            ntempff = ntempff.AddSeconds(ntempall.Second)

                        Catch ex As Exception

                            gestion_de_error(ex.ToString)
                            MsgBox("Error " & ex.ToString)
                        End Try
                    End Try


                    Try

                        ' Only the time of day of ntempall is added, so its date part never counts
                        ' toward the worked total.
                        ntempfi = ntempfi.AddHours(ntempall.Hour)
                        ntempfi = ntempfi.AddMinutes(ntempall.Minute)
                        ntempfi = ntempfi.AddSeconds(ntempall.Second)

                        ' Exit rows add their own retraso and anticipo as well, so both rows of a
                        ' pair contribute to these two totals.
                        ntempfeRR = ntempfeRR.AddHours(retraso.Hour)
                        ntempfeRR = ntempfeRR.AddMinutes(retraso.Minute)
                        ntempfeRR = ntempfeRR.AddSeconds(retraso.Second)

                        ntempfeANTI = ntempfeANTI.AddHours(anticipo.Hour)
                        ntempfeANTI = ntempfeANTI.AddMinutes(anticipo.Minute)
                        ntempfeANTI = ntempfeANTI.AddSeconds(anticipo.Second)
                    Catch ex As Exception

                        gestion_de_error(ex.ToString)
                        MsgBox("Error " & ex.ToString)
                    End Try

                    ' Inserts go through DBCon2 because DBCon still holds the open reader dr, and
                    ' a MySql.Data connection cannot run a second command while a reader is open
                    ' on it.
                    If Not DBCon2 Is Nothing Then
                        DBCon2.Close()
                    End If
                    DBCon2.Open()

                    ' One row is inserted per exit. fe, fs and ntempall are stored as text through
                    ' CStr, so their format follows the current culture settings.
                    Dim dads As New MySqlCommand
                    dads.CommandText = ("INSERT INTO `" & tablatemp & "`(codusuario,usuario,fecha,entrada,salida, horas_trabajadas) values(@codusuario, @usuario, @fecha, @entrada, @salida, @horas)")
                    dads.Parameters.AddWithValue("@codusuario", If(codusu, ""))
                    dads.Parameters.AddWithValue("@usuario", If(usu, ""))
                    dads.Parameters.AddWithValue("@fecha", If(fecha, ""))
                    dads.Parameters.AddWithValue("@entrada", CStr(fe))
                    dads.Parameters.AddWithValue("@salida", CStr(fs))
                    dads.Parameters.AddWithValue("@horas", CStr(ntempall))
                    dads.CommandType = CommandType.Text
                    dads.Connection = DBCon2
                    dads.ExecuteNonQuery()
                    DBCon2.Close()
                End If
            Loop
            dr = Nothing
            DBCon.Close()

            Dim h1 As String = "0"
            Dim h2 As String = "0"
            Dim h3 As String = "0"
            Dim h4 As String = "0"
            ' Whole days since the starting day become hours. For example, 30 hours is held as day
            ' 2 at 06:00, which gives 24 * 1 + 6 = 30. The days are counted from the starting day,
            ' so totals of a month or more keep their hours.
            h2 = 24 * (ntempfi - Date.MinValue).Days
            h2 = Int(h2) + ntempfi.Hour
            ' Only a single digit is padded, so 5 becomes 05 while 125 stays 125; the minutes and
            ' seconds below are padded the same way.
            If Len(h2) = 1 Then
                h2 = "0" & h2
            End If
            h3 = ntempfi.Minute
            If Len(h3) = 1 Then
                h3 = "0" & h3

            End If
            h4 = ntempfi.Second
            If Len(h4) = 1 Then
                h4 = "0" & h4

            End If

            h1 = h2 & ":" & h3 & ":" & h4

            Dim e1 As String = "0"
            Dim e2 As String = "0"
            Dim e3 As String = "0"
            Dim e4 As String = "0"
            ' The same day-to-hours conversion turns the retraso total into e1, shown on the
            ' lost-time label.
            e2 = 24 * (ntempfeRR - Date.MinValue).Days
            e2 = Int(e2) + ntempfeRR.Hour
            If Len(e2) = 1 Then
                e2 = "0" & e2
            End If
            e3 = ntempfeRR.Minute
            If Len(e3) = 1 Then
                e3 = "0" & e3

            End If
            e4 = ntempfeRR.Second
            If Len(e4) = 1 Then
                e4 = "0" & e4

            End If

            e1 = e2 & ":" & e3 & ":" & e4


            Dim k1 As String = "0"
            Dim k2 As String = "0"
            Dim k3 As String = "0"
            Dim k4 As String = "0"
            ' The same conversion turns the anticipo total into k1, shown on the added-time label.
            k2 = 24 * (ntempfeANTI - Date.MinValue).Days
            k2 = Int(k2) + ntempfeANTI.Hour
            If Len(k2) = 1 Then
                k2 = "0" & k2
            End If
            k3 = ntempfeANTI.Minute
            If Len(k3) = 1 Then
                k3 = "0" & k3

            End If
            k4 = ntempfeANTI.Second
            If Len(k4) = 1 Then
                k4 = "0" & k4

            End If

            k1 = k2 & ":" & k3 & ":" & k4

            ' The grid is refreshed from temporal only after the reader loop has finished all
            ' inserts.
            showgrid5()

            Select Case idioma
                Case 0
                    .tretraso.Text = "Total Horas Perdidas del Horario: " & e1
                    .tanticipo.Text = "Total Horas Añadidas al Horario: " & k1
                    .thoras.Text = "Total Horas Trabajadas : " & h1
                Case 1
                    .thoras.Text = "Total Hours Worked:" & h1
                    .tretraso.Text = "Total Hours Lost Time:" & e1
                    .tanticipo.Text = "Total Overtime:" & k1
            End Select
            ToolStripStatusLabel1.Text = ""
        End With

    End Sub


    ''' <summary>
    ''' Adds the hours and minutes of h2 to the time h1, both given as "H:MM" text; any seconds are
    ''' ignored. The sum starts on 1 Jan 1900 and only the short time is returned, so results past
    ''' midnight wrap: 20:30 plus 05:45 gives 02:15, shown in the culture's short time format. h1
    ''' needs hours from 0 to 23 and minutes from 0 to 59, or the DateTime constructor throws. Both
    ''' strings need at least one colon, or the indexing fails. The parts of h2 may exceed those
    ''' ranges, since they are added rather than constructed.
    ''' </summary>
    Public Function SumarHoras(ByVal h1 As String, ByVal h2 As String) As String

        Dim Hora1() As String = h1.Split(CChar(":"))
        Dim Hora2() As String = h2.Split(CChar(":"))
        Dim Fecha As New System.DateTime(1900, 1, 1, Integer.Parse(Hora1(0)), Integer.Parse(Hora1(1)), 0)

        Fecha = Fecha.AddHours(Integer.Parse(Hora2(0)))
        Fecha = Fecha.AddMinutes(Integer.Parse(Hora2(1)))
        Return Fecha.ToShortTimeString
    End Function
    ''' <summary>
    ''' Loads all rows of temporal into a DataSet and binds the first table's default view to
    ''' DataGrid4 on fichemp. If the fill fails, the error is added to ListBox1 and the method
    ''' returns with DBCon left open.
    ''' </summary>
    Private Sub showgrid5()
        If Not DBCon Is Nothing Then
            DBCon.Close()
        End If
        DBCon.Open()
        With fichemp
            Dim command As MySqlCommand
            Dim da As MySqlDataAdapter
            Dim ds As DataSet
            Dim dr As IDataReader
            command = New MySqlCommand
            command.Connection = DBCon
            command.CommandText = "SELECT * FROM temporal"
            command.CommandType = CommandType.Text
            command.Connection = DBCon
            da = New MySqlDataAdapter(command)

            ds = New DataSet

            Try
                da.Fill(ds)
                .DataGrid4.DataSource = ds.Tables(0).DefaultView

            Catch

                ListBox1.Items.Add("Error " & Err.Description)
                Exit Sub
            End Try
            DBCon.Close()


            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()


            command = New MySqlCommand
            command.Connection = DBCon
            command.CommandText = "SELECT * FROM temporal"
            command.CommandType = CommandType.Text

            Try
                dr = command.ExecuteReader
            Catch
                ListBox1.Items.Add("Error " & Err.Description)
                Exit Sub
            End Try

            DBCon.Close()


        End With
    End Sub


    Private Sub CrearBaseDeDatosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrearBaseDeDatosToolStripMenuItem.Click

        CrearBD.ShowDialog()
    End Sub

    ''' <summary>
    ''' The lists are filled before ShowDialog, since the modal dialog blocks until it is closed.
    ''' </summary>
    Private Sub EmpleadosTrabajandoActualmenteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmpleadosTrabajandoActualmenteToolStripMenuItem.Click
        empleadostrabajando()
        empleact.ShowDialog()
    End Sub
    ''' <summary>
    ''' Reads every row of usuarios and sorts the names by the df column. Rows whose df is exactly
    ''' "d" go to ListBox1 of empleact and all others to ListBox2, and the two counts are shown in
    ''' emplet and emplea. Both lists are cleared first, so repeated calls do not duplicate names.
    ''' Estado is written for each row and keeps the last row's value afterward.
    ''' </summary>
    Public Sub empleadostrabajando()
        With empleact
            If Not DBCon Is Nothing Then

                DBCon.Close()
            End If
            DBCon.Open()

            .ListBox1.Items.Clear()
            .ListBox2.Items.Clear()
            Dim command As MySqlCommand
            Dim dr As IDataReader
            command = New MySqlCommand
            command.Connection = DBCon
            command.CommandText = "SELECT * FROM usuarios"
            command.CommandType = CommandType.Text
            Try
                dr = command.ExecuteReader
            Catch
                ' Without a leading dot, this is Form1's own ListBox1, not the one on empleact.
                ListBox1.Items.Add("Error " & Err.Description)
                Exit Sub
            End Try

            Do While dr.Read
                Estado = dr("df")
                If Estado = "d" Then
                    .ListBox1.Items.Add(dr("nombre"))
                Else
                    .ListBox2.Items.Add(dr("nombre"))
                End If
            Loop
            dr.Close()
            dr = Nothing
            DBCon.Close()
            .emplet.Text = .ListBox1.Items.Count
            .emplea.Text = .ListBox2.Items.Count

            If Not DBCon Is Nothing Then

                DBCon.Close()
            End If
            DBCon.Open()

            Dim command1 As MySqlCommand
            Dim dr2 As IDataReader
            command1 = New MySqlCommand
            command1.Connection = DBCon
            command1.CommandText = "SELECT * FROM  usuarios "
            command1.CommandType = CommandType.Text
            Try
                dr2 = command1.ExecuteReader
            Catch
                ListBox1.Items.Add("Error " & Err.Description)
                Exit Sub
            End Try

            DBCon.Close()

        End With

    End Sub
    Private Sub FichajesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FichajesToolStripMenuItem.Click


    End Sub

    ''' <summary>
    ''' The nine descriptions are loaded before the dialog opens modally; saving them back is done
    ''' by actualizarinci.
    ''' </summary>
    Private Sub TiposDeIncidenciaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TiposDeIncidenciaToolStripMenuItem.Click
        SHOWDATAinci()
        tipoinici.ShowDialog()

    End Sub
    ''' <summary>
    ''' Copies the descripcion of tipos_incidencia rows with id 1 to 9 into the text boxes t1 to t9
    ''' of tipoinici. Rows with other ids are skipped. A text box whose id has no row keeps its
    ''' previous text.
    ''' </summary>
    Private Sub SHOWDATAinci()
        With tipoinici
            If Not DBCon Is Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()
            Dim command As MySqlCommand
            Dim dr As IDataReader
            command = New MySqlCommand
            command.Connection = DBCon
            command.CommandText = ("SELECT * FROM tipos_incidencia")
            command.CommandType = CommandType.Text
            Try
                dr = command.ExecuteReader
            Catch
                ' Without a leading dot, errors go to Form1's own ListBox1, not to tipoinici.
                ListBox1.Items.Add("Error " & Err.Description)

                Exit Sub
            End Try
            Do While dr.Read
                Dim nro = dr("id")

                If nro = 1 Then
                    .t1.Text = dr("descripcion")
                ElseIf nro = 2 Then
                    .t2.Text = dr("descripcion")
                ElseIf nro = 3 Then
                    .t3.Text = dr("descripcion")
                ElseIf nro = 4 Then
                    .t4.Text = dr("descripcion")
                ElseIf nro = 5 Then
                    .t5.Text = dr("descripcion")
                ElseIf nro = 6 Then
                    .t6.Text = dr("descripcion")
                ElseIf nro = 7 Then
                    .t7.Text = dr("descripcion")
                ElseIf nro = 8 Then
                    .t8.Text = dr("descripcion")
                ElseIf nro = 9 Then
                    .t9.Text = dr("descripcion")
                End If
            Loop
            dr.Close()
            dr = Nothing
            DBCon.Close()
        End With

    End Sub
    ''' <summary>
    ''' Writes t1 to t9 back to the rows with ID 1 to 9, one UPDATE each on the same open
    ''' connection. The updates run without a transaction, so if one throws, the earlier ones stay
    ''' saved and the later ones do not run. An ID with no row is simply not updated, and no row is
    ''' inserted for it.
    ''' </summary>
    Public Sub actualizarinci()
        If Not DBCon Is Nothing Then

            DBCon.Close()
        End If
        DBCon.Open()
        With tipoinici
            Dim dad As MySqlCommand
            dad = New MySqlCommand
            dad.CommandText = "update tipos_incidencia set descripcion= @descripcion Where ID = '1'"
            dad.Parameters.AddWithValue("@descripcion", .t1.Text)
            dad.CommandType = CommandType.Text
            dad.Connection = DBCon
            dad.ExecuteNonQuery()

            dad = New MySqlCommand
            dad.CommandText = "update tipos_incidencia set descripcion= @descripcion Where ID = '2'"
            dad.Parameters.AddWithValue("@descripcion", .t2.Text)
            dad.CommandType = CommandType.Text
            dad.Connection = DBCon
            dad.ExecuteNonQuery()

            dad = New MySqlCommand
            dad.CommandText = "update tipos_incidencia set descripcion= @descripcion Where ID = '3'"
            dad.Parameters.AddWithValue("@descripcion", .t3.Text)
            dad.CommandType = CommandType.Text
            dad.Connection = DBCon
            dad.ExecuteNonQuery()

            dad = New MySqlCommand
            dad.CommandText = "update tipos_incidencia set descripcion= @descripcion Where ID = '4'"
            dad.Parameters.AddWithValue("@descripcion", .t4.Text)
            dad.CommandType = CommandType.Text
            dad.Connection = DBCon
            dad.ExecuteNonQuery()

            dad = New MySqlCommand
            dad.CommandText = "update tipos_incidencia set descripcion= @descripcion Where ID = '5'"
            dad.Parameters.AddWithValue("@descripcion", .t5.Text)
            dad.CommandType = CommandType.Text
            dad.Connection = DBCon
            dad.ExecuteNonQuery()

            dad = New MySqlCommand
            dad.CommandText = "update tipos_incidencia set descripcion= @descripcion Where ID = '6'"
            dad.Parameters.AddWithValue("@descripcion", .t6.Text)
            dad.CommandType = CommandType.Text
            dad.Connection = DBCon
            dad.ExecuteNonQuery()

            dad = New MySqlCommand
            dad.CommandText = "update tipos_incidencia set descripcion= @descripcion Where ID = '7'"
            dad.Parameters.AddWithValue("@descripcion", .t7.Text)
            dad.CommandType = CommandType.Text
            dad.Connection = DBCon
            dad.ExecuteNonQuery()

            dad = New MySqlCommand
            dad.CommandText = "update tipos_incidencia set descripcion= @descripcion Where ID = '8'"
            dad.Parameters.AddWithValue("@descripcion", .t8.Text)
            dad.CommandType = CommandType.Text
            dad.Connection = DBCon
            dad.ExecuteNonQuery()

            dad = New MySqlCommand
            dad.CommandText = "update tipos_incidencia set descripcion= @descripcion Where ID = '9'"
            dad.Parameters.AddWithValue("@descripcion", .t9.Text)
            dad.CommandType = CommandType.Text
            dad.Connection = DBCon
            dad.ExecuteNonQuery()

            DBCon.Close()

        End With
    End Sub
    ''' <summary>
    ''' llenarusuarios runs before the modal dialog opens, so Listadoinci is shown only after that
    ''' call returns.
    ''' </summary>
    Private Sub ListadoDeIncidenciasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListadoDeIncidenciasToolStripMenuItem.Click
        llenarusuarios()
        Listadoinci.ShowDialog()
    End Sub

End Class
