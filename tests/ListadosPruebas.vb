Imports System.IO
Imports CalvaRio.My

''' <summary>
''' Listados, empleados presentes y fichajes manuales, por las ventanas del programa. Los usuarios
''' van directos a la tabla (el alta con huella no es de estas pruebas) y fichan con "Fichar" de
''' fich_man; "Guardar Cambios" lleva cada fichaje a su dia y hora. Cada prueba usa sus fechas.
''' </summary>
<Collection("Programa")>
Public Class ListadosPruebas

    ''' <summary>
    ''' xUnit passes the shared Programa fixture of the "Programa" collection; the constructor asks
    ''' for it only so the fixture exists before these tests run, and keeps nothing.
    ''' </summary>
    Public Sub New(ByVal p As Programa)
    End Sub

    ''' <summary>Abre la ventana como lo hace el programa y, abierta, le hace la accion y la cierra.</summary>
    Private Shared Sub Ventana(Of T As Form)(ByVal abrir As Action, ByVal accion As Action(Of T))
        ' An exception thrown by the action is stored here instead of escaping the responder
        ' callback, and is rethrown below once the window has been handled.
        Dim fallo As Exception = Nothing
        ' The responder is registered under the form's type name before the window is opened, so
        ' it is already in place when the form appears.
        Interfaz.Responder(GetType(T).Name, Sub(f)
            Try
                accion(CType(f, T))
            Catch ex As Exception
                fallo = ex
            Finally
                ' Actions may close the form themselves, as Manual does, so Close is called only
                ' while it is still showing; the Finally also closes it after a failed action.
                If f.Visible Then f.Close()
            End Try
        End Sub)
        Interfaz.Ejecutar(abrir)
        ' The type name goes into the message and the original exception becomes the
        ' InnerException, so a failure points at the window it happened in.
        If fallo IsNot Nothing Then Throw New Exception("En " & GetType(T).Name, fallo)
    End Sub

    ''' <summary>
    ''' Every manual-punch step in these tests runs through here: fich_man is reached from the main
    ''' window's menu, as a user would open it.
    ''' </summary>
    Private Shared Sub Manual(ByVal accion As Action(Of CalvaRio.fich_man))
        ' Se cierra con su "Cerrar".
        Ventana(Of CalvaRio.fich_man)(Sub() Programa.Form1().FichajesEIncidenciasManualesToolStripMenuItem.PerformClick(), Sub(m)
            accion(m)
            m.Button5.PerformClick()
        End Sub)
    End Sub

    ''' <summary>Un usuario nuevo con horario 1 y Fuera; da su id (y su nombre unico en nombre).</summary>
    Private Shared Function Alta(ByRef nombre As String) As String
        ' Six hex characters of a new GUID are appended, so "Ana" becomes "Ana" plus six hex
        ' digits. The name is then unique across runs, and ByRef hands it back to the caller.
        nombre &= Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Las mismas columnas que llena Guardaralta.
        Programa.Sql("INSERT INTO usuarios (nombre, apellidos, telefono, fechaalta, EMAIL, ANACIMIENTO, CARGO, INFOEXTRA, DEPARTAMENTO, seccion, HORARIO, DF, ACTIVO) " &
                     "VALUES (@0, 'Prueba', '', CURDATE(), '', '', '', '', '0', '0', '1', 'f', '1')", nombre)
        ' The id is read back by that unique name and returned as text, because the combo boxes
        ' are searched by item text.
        Return CStr(Programa.Sql("SELECT id FROM usuarios WHERE nombre = @0", nombre).Rows(0)(0))
    End Function

    Private Shared Function Indice(ByVal lista As ComboBox, ByVal id As String) As Integer
        ' The loop starts at 1 because item 0 is the all-users entry (the listing test selects
        ' it). Matching the prefix id & " - " keeps id 1 from matching an item for id 12.
        For i = 1 To lista.Items.Count - 1
            If lista.Items(i).ToString().StartsWith(id & " - ") Then Return i
        Next
        Throw New Exception("No esta el usuario " & id)
    End Function

    ''' <summary>"Cargar Fichajes" del usuario, de ayer a mañana.</summary>
    Private Shared Sub Cargar(ByVal m As CalvaRio.fich_man, ByVal id As String)
        ' Yesterday to tomorrow takes in any punch just made with Fichar, which is dated today.
        m.usuarioslistados.SelectedIndex = Indice(m.usuarioslistados, id)
        m.MC1.SetDate(Today.AddDays(-1))
        m.MC2.SetDate(Today.AddDays(1))
        m.Button6.PerformClick()
    End Sub

    ''' <summary>Cada marca ("yyyy-MM-dd HH:mm"): "Fichar" y, con "Guardar Cambios", a su dia y hora.</summary>
    Private Shared Sub Jornada(ByVal id As String, ByVal ParamArray marcas() As String)
        Manual(Sub(m)
            ' Each mark needs a fresh punch: Fichar (Button1) records one for the current time,
            ' which is then loaded and moved to the mark.
            For Each marca In marcas
                m.usuarioslistados.SelectedIndex = Indice(m.usuarioslistados, id)
                m.Button1.PerformClick()
                Cargar(m, id)
                ' Row 0 is taken as the new punch. Earlier marks of the same call have already
                ' been moved to their own dates, which lie outside the loaded range when the
                ' callers use fixed years.
                Interfaz.ClicFila(m.DataGrid4, 0)
                ' For "2031-01-06 12:30", n_hora gets "12:30:00" and mc3 gets 2031-01-06 before
                ' Button3 saves them.
                Dim t = Date.Parse(marca)
                m.n_hora.Text = t.ToString("HH:mm:ss")
                m.mc3.SetDate(t.Date)
                m.Button3.PerformClick()
            Next
        End Sub)
    End Sub

    ''' <summary>
    ''' 33 dias seguidos de 00:00 a 23:00 (759 horas) desde el dia dado, directos a la tabla: solo la
    ''' primera entrada trae retraso (una hora); las demas marcas lo tienen vacio.
    ''' </summary>
    Private Shared Sub Meses(ByVal id As String, ByVal desde As Date)
        For d = 0 To 32
            ' Anticipo follows the same rule as retraso: 0:00:00 on day 0 and NULL everywhere
            ' else. The totals can therefore come out to exactly 01:00:00 and 00:00:00 only if
            ' NULL rows add nothing.
            Programa.Sql("INSERT INTO fichajes (codusuario, usuario, fecha, hora, ES, retraso, anticipo) VALUES (@0, 'Meses', @1, '0:00:00', 'Entrada', @2, @3), (@0, 'Meses', @1, '23:00:00', 'Salida', NULL, NULL)",
                         id, desde.AddDays(d).ToString("yyyy-MM-dd"), If(d = 0, CObj("1:00:00"), DBNull.Value), If(d = 0, CObj("0:00:00"), DBNull.Value))
        Next
    End Sub

    ''' <summary>El ultimo "c:\Informes\Informe - fecha.csv" (bajo Mono, un nombre de archivo en la carpeta de trabajo).</summary>
    Private Shared Function UltimoInforme() As String()
        ' On Linux the backslashes are ordinary file-name characters, so the pattern matches names
        ' in Programa.Carpeta that start with the whole path text. The newest by write time is
        ' read; with no match, Last throws.
        Return File.ReadAllLines(Directory.GetFiles(Programa.Carpeta, "c:\Informes\Informe - *").OrderBy(Function(x) File.GetLastWriteTime(x)).Last())
    End Function

    <Fact>
    Public Sub Listado_de_fichajes_de_un_usuario_o_de_todos_entre_dos_fechas_y_a_Excel()
        ' The first user has two marks on 6 January and one on the 9th. The second has one on the
        ' 7th. The 6–8 January range leaves the 9 January mark out.
        Dim a = Alta("Ana"), b = Alta("Beto")
        Jornada(a, "2031-01-06 08:00", "2031-01-06 12:30", "2031-01-09 09:00")
        Jornada(b, "2031-01-07 10:00")
        Dim deA, deTodos As List(Of String)
        ' Messages left by earlier tests are cleared, so the last assertion sees only this
        ' window's.
        Interfaz.LimpiarMensajes()
        Ventana(Of CalvaRio.listfich)(Sub() Programa.Form1().ListadoDeFichaesToolStripMenuItem.PerformClick(), Sub(l)
            l.MC1.SetDate(New Date(2031, 1, 6))
            l.MC2.SetDate(New Date(2031, 1, 8))
            l.usuarioslistados.SelectedIndex = Indice(l.usuarioslistados, a)
            l.Button1.PerformClick()
            deA = Interfaz.Columna(l.DataGrid4, "hora")
            l.usuarioslistados.SelectedIndex = 0
            l.Button1.PerformClick()
            deTodos = Interfaz.Columna(l.DataGrid4, "hora")
            ' Button2 exports the listing currently shown, which covers all users.
            l.Button2.PerformClick()
        End Sub)
        Assert.Equal({"08:00:00", "12:30:00"}, deA)
        Assert.Equal({"08:00:00", "12:30:00", "10:00:00"}, deTodos)
        Dim csv = UltimoInforme()
        Assert.Equal("id;Codusuario;Usuario;Fecha;Hora;ES;Retraso;Anticipo", csv(0))
        ' A header and three data rows. csv(2) is the first user's second punch, saved as a
        ' Salida.
        Assert.Equal(4, csv.Length)
        Assert.Contains(";" & a & ";", csv(2))
        Assert.Contains(";12:30:00;Salida;", csv(2))
        ' Sin xdg-open (ni gnome-open, kfmclient) Mono no tiene con que abrir el informe.
        Assert.Equal({"Cannot find the specified file"}, Interfaz.Mensajes)
    End Sub

    <Fact>
    Public Sub Fichajes_emparejados_de_un_usuario_con_sus_horas_y_el_turno_que_pasa_la_medianoche()
        Dim a = Alta("Carla")
        ' 08:00–12:30 on 3 February gives 4:30. 22:00 on the 4th to 06:00 on the 5th gives 8:00
        ' across midnight. Together they make 12:30.
        Jornada(a, "2031-02-03 08:00", "2031-02-03 12:30", "2031-02-04 22:00", "2031-02-05 06:00")
        Dim m = Alta("Meses")
        ' 33 days from 1 January 2033 end on 2 February, inside the 1 January–28 February range
        ' used below.
        Meses(m, New Date(2033, 1, 1))
        Dim horas As List(Of String), total As String, totalesMeses As String = Nothing
        Interfaz.LimpiarMensajes()
        Ventana(Of CalvaRio.fichemp)(Sub() Programa.Form1().ListadoDeFichajesEmparejadosToolStripMenuItem.PerformClick(), Sub(e)
            e.MC1.SetDate(New Date(2031, 2, 3))
            e.MC2.SetDate(New Date(2031, 2, 5))
            ' Clicking Button1 before any user is chosen raises the "Por favor Seleccione Usuario"
            ' message checked afterwards.
            e.Button1.PerformClick()
            e.usuariosempa.SelectedIndex = Indice(e.usuariosempa, a)
            e.Button1.PerformClick()
            horas = Interfaz.Columna(e.DataGrid4, "Horas_Trabajadas")
            total = e.thoras.Text
            e.Button2.PerformClick()
            e.MC1.SetDate(New Date(2033, 1, 1))
            e.MC2.SetDate(New Date(2033, 2, 28))
            e.usuariosempa.SelectedIndex = Indice(e.usuariosempa, m)
            e.Button1.PerformClick()
            totalesMeses = String.Join(" / ", e.thoras.Text, e.tretraso.Text, e.tanticipo.Text)
        End Sub)
        Assert.Equal("Por favor Seleccione Usuario", Interfaz.Mensajes(0))
        Assert.Equal({"4:30:00", "8:00:00"}, horas)
        Assert.Equal("Total Horas Trabajadas : 12:30:00", total)
        ' Mas de un mes de horas, y las marcas sin retraso no repiten el de la anterior.
        Assert.Equal("Total Horas Trabajadas : 759:00:00 / Total Horas Perdidas del Horario: 01:00:00 / Total Horas Añadidas al Horario: 00:00:00", totalesMeses)
        Assert.Equal("id;codusuario;usuario;fecha;Entrada;Salida;Horas_Trabajadas", UltimoInforme()(0))
    End Sub

    <Fact>
    Public Sub Fichajes_totales_da_las_horas_de_cada_empleado_entre_dos_fechas()
        Dim a = Alta("Dario"), b = Alta("Elena")
        ' The pairs give 4:30 on 3 March and 8:15 on the 4th. The 6 March pair is outside 3–5
        ' March, so the total is 12:45.
        Jornada(a, "2031-03-03 08:00", "2031-03-03 12:30", "2031-03-04 09:00", "2031-03-04 17:15", "2031-03-06 09:00", "2031-03-06 10:00")
        ' A night shift from 22:00 on 3 March to 06:00 on the 4th counts 8:00.
        Jornada(b, "2031-03-03 22:00", "2031-03-04 06:00")
        Dim m = Alta("Meses")
        Meses(m, New Date(2034, 1, 1))
        Dim filas As New Dictionary(Of String, String)
        Ventana(Of CalvaRio.fichtotal)(Sub() Programa.Form1().ListadoDeFichajesTotalesToolStripMenuItem.PerformClick(), Sub(t)
            t.MC1.SetDate(New Date(2031, 3, 3))
            t.MC2.SetDate(New Date(2031, 3, 5))
            t.Button1.PerformClick()
            For Each r As DataGridViewRow In t.DataGrid4.Rows
                filas(CStr(r.Cells("codusuario").Value)) = CStr(r.Cells("Horas_Trabajadas").Value)
            Next
            ' Mas de un mes de horas.
            t.MC1.SetDate(New Date(2034, 1, 1))
            t.MC2.SetDate(New Date(2034, 2, 28))
            t.Button1.PerformClick()
            For Each r As DataGridViewRow In t.DataGrid4.Rows
                ' Only the Meses user is taken from the second range, so the other two keep their
                ' first-range values.
                If CStr(r.Cells("codusuario").Value) = m Then filas(m) = CStr(r.Cells("Horas_Trabajadas").Value)
            Next
        End Sub)
        Assert.Equal("12:45:00", filas(a))
        Assert.Equal("08:00:00", filas(b))
        Assert.Equal("759:00:00", filas(m))
    End Sub

    <Fact>
    Public Sub Listado_de_incidencias_de_un_usuario_entre_dos_fechas_con_el_total_de_horas()
        Dim a = Alta("Fede")
        ' This opens a second incidence, dated today, so the listing below has two rows.
        Manual(Sub(m)
            m.usuarioslistados.SelectedIndex = Indice(m.usuarioslistados, a)
            m.linci.SelectedIndex = 3
            m.Button2.PerformClick()
        End Sub)
        ' Una de hace dos dias: el programa solo anota incidencias con la fecha de hoy.
        Programa.Sql("INSERT INTO incidencias (codusuario, usuario, fecha, hora_inicio, hora_final, incidencia, nombre_incidencia) VALUES (@0, 'Fede', @1, '10:00:00', '11:30:00', '3', 'Incidencia')", a, Today.AddDays(-2).ToString("yyyy-MM-dd"))
        Dim filas As List(Of String), total As String
        Interfaz.LimpiarMensajes()
        Ventana(Of CalvaRio.Listadoinci)(Sub() Programa.Form1().ListadoDeIncidenciasToolStripMenuItem.PerformClick(), Sub(l)
            l.MC1.SetDate(Today.AddDays(-3))
            l.MC2.SetDate(Today.AddDays(1))
            l.Button1.PerformClick()
            l.usuariosempa.SelectedIndex = Indice(l.usuariosempa, a)
            l.Button1.PerformClick()
            ' Index 1 is the inserted 10:00–11:30 incidence, worth 1:30:00.
            filas = Interfaz.Columna(l.DataGrid4, "Horas_de_Incidencia")
            total = l.thoras.Text
            l.Button2.PerformClick()
        End Sub)
        Assert.Equal("Por favor Seleccione Usuario", Interfaz.Mensajes(0))
        Assert.Equal(2, filas.Count)
        Assert.Equal("1:30:00", filas(1))
        ' Only hours and minutes of the total are fixed; the seconds are not compared.
        Assert.StartsWith("Total Horas en Incidencias: 1:30:", total)
        Assert.Equal("id;codusuario;usuario;fecha;incidencia;nombre_incidencia;Entrada;Salida;Horas_de_Incidencia", UltimoInforme()(0))
    End Sub

    <Fact>
    Public Sub Empleados_trabajando_separa_dentro_y_fuera_y_Actualizar_recarga()
        ' The names are kept because the lists show names; Alta appends the unique suffix to these
        ' variables.
        Dim na = "Gema", nb = "Hugo"
        Dim a = Alta(na), b = Alta(nb)
        ' Only the first user punches, at 08:00 today, so they start inside and the second user
        ' starts outside.
        Jornada(a, Today.ToString("yyyy-MM-dd") & " 08:00")
        Dim antes, despues As Object()
        Ventana(Of CalvaRio.empleact)(Sub() Programa.Form1().Button6.PerformClick(), Sub(e)
            antes = {e.ListBox1.Items.Contains(na), e.ListBox2.Items.Contains(nb), e.ListBox1.Items.Count, e.emplet.Text}
            ' Hugo ficha (como "Fichar" de fich_man) con la ventana abierta.
            Programa.Form1().tipo = "Fichaje"
            Programa.Form1().UserIdentifymanual(b)
            e.Button1.PerformClick()
            despues = {e.ListBox1.Items.Contains(nb), e.ListBox1.Items.Count, e.emplet.Text}
        End Sub)
        ' Other tests leave users inside too, so the count is compared with itself, and emplet
        ' must show that same number as text.
        Assert.Equal({True, True, antes(2), CStr(antes(2))}, antes)
        ' After Actualizar the second user is inside, and both the count and the label have grown
        ' by one.
        Assert.Equal({True, antes(2) + 1, CStr(antes(2) + 1)}, despues)
    End Sub

    <Fact>
    Public Sub Empleados_en_incidencia_lista_las_incidencias_abiertas_y_Actualizar_recarga()
        Dim n = "Ines"
        Dim a = Alta(n)
        Manual(Sub(m)
            m.usuarioslistados.SelectedIndex = Indice(m.usuarioslistados, a)
            ' The incidence opened here has no end yet, so the window lists it as the name, a tab
            ' and "Incidencia".
            m.linci.SelectedIndex = 5
            m.Button2.PerformClick()
        End Sub)
        Dim antes, despues As Boolean
        Ventana(Of CalvaRio.empleinci)(Sub() Programa.Form1().Button7.PerformClick(), Sub(e)
            antes = e.ListBox1.Items.Contains(n & vbTab & "Incidencia")
            ' La segunda marca de la incidencia (como "Incidencia" de fich_man) le pone hora final.
            Programa.Form1().inci = 5
            Programa.Form1().tipo = "Incidencia"
            Programa.Form1().UserIdentifymanual(a)
            e.Button1.PerformClick()
            despues = e.ListBox1.Items.Contains(n & vbTab & "Incidencia")
        End Sub)
        Assert.True(antes)
        Assert.False(despues)
    End Sub

    <Fact>
    Public Sub Fichajes_manuales_estado_fichar_incidencia_cambiar_y_eliminar()
        Dim a = Alta("Juan")
        Dim estados As New List(Of String)
        Manual(Sub(m)
            For i = 1 To 2
                m.usuarioslistados.SelectedIndex = Indice(m.usuarioslistados, a)
                ' The state is read before each Fichar, so it records Fuera and then Dentro.
                estados.Add(m.estadoact.Text)
                m.Button1.PerformClick()
            Next
            ' Otra hora para la entrada de hoy; se elimina la salida y vuelve a estar dentro.
            Cargar(m, a)
            ' Both punches are today's, so the load shows just the entry (row 0) and the exit (row
            ' 1).
            Assert.Equal(2, m.DataGrid4.RowCount)
            Interfaz.ClicFila(m.DataGrid4, 0)
            m.n_hora.Text = "07:45:00"
            m.Button3.PerformClick()
            Interfaz.ClicFila(m.DataGrid4, 1)
            m.Button4.PerformClick()
            estados.Add(m.estadoact.Text)
            m.linci.SelectedIndex = 2
            m.Button2.PerformClick()
        End Sub)
        Assert.Equal({"Fuera", "Dentro", "Dentro"}, estados)
        Dim fich = Programa.Sql("SELECT DATE_FORMAT(fecha, '%Y-%m-%d'), hora, ES FROM fichajes WHERE codusuario = @0", a)
        Assert.Equal(1, fich.Rows.Count)
        ' DATE_FORMAT turns the date into text, so all three values compare as strings.
        Assert.Equal({Today.ToString("yyyy-MM-dd"), "07:45:00", "Entrada"}, fich.Rows(0).ItemArray.Select(Function(x) CStr(x)))
        ' DF changes from 'f', set by Alta, to 'd' once the entry is made.
        Assert.Equal("d", Programa.Sql("SELECT DF FROM usuarios WHERE id = @0", a).Rows(0)(0))
        Dim inc = Programa.Sql("SELECT incidencia, hora_final FROM incidencias WHERE codusuario = @0", a)
        Assert.Equal("2", inc.Rows(0)(0))
        Assert.True(IsDBNull(inc.Rows(0)(1)))
        ' Una marca antes de las 10 como la escribe el programa (H:mm:ss); solo se le cambia el dia.
        Programa.Sql("UPDATE fichajes SET hora = '9:00:00' WHERE codusuario = @0", a)
        Dim caja As String = Nothing
        Manual(Sub(m)
            Cargar(m, a)
            Interfaz.ClicFila(m.DataGrid4, 0)
            ' The box shows the stored 9:00:00 padded as 09:00:00. Saving with only the day
            ' changed stores the hour in that padded form.
            caja = m.n_hora.Text
            m.mc3.SetDate(Today.AddDays(-1))
            m.Button3.PerformClick()
        End Sub)
        Assert.Equal("09:00:00", caja)
        fich = Programa.Sql("SELECT DATE_FORMAT(fecha, '%Y-%m-%d'), hora FROM fichajes WHERE codusuario = @0", a)
        Assert.Equal({Today.AddDays(-1).ToString("yyyy-MM-dd"), "09:00:00"}, fich.Rows(0).ItemArray.Select(Function(x) CStr(x)))
    End Sub
End Class
