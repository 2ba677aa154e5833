Imports System.IO
Imports CalvaRio.My

''' <summary>Los trabajos del lector: alta de usuario, fichar, comprobar huella, incidencias, configuracion y codigos de acceso.</summary>
<Collection("Programa")>
Public Class HuellaPruebas

    ''' <summary>
    ''' The text in this file plays the finger on the reader: each test writes a user's finger text
    ''' here just before a reading, or deletes the file so that no finger is found.
    ''' </summary>
    Private Shared ReadOnly Dedo As String = Path.Combine(Programa.Carpeta, "huella.txt")

    ''' <summary>
    ''' The Programa fixture instance is not kept; the tests reach the program only through
    ''' Programa's shared members.
    ''' </summary>
    Public Sub New(ByVal p As Programa)
    End Sub

    ''' <summary>Da de alta un usuario por su ventana con el dedo dado; devuelve codalta y lo que mostraba.</summary>
    Private Shared Function Alta(ByVal nombre As String, ByVal dedoTexto As String) As String()
        ' Filled inside the response, which runs on the interface thread while the altausuario
        ' dialog is modal. The Ejecutar call below blocks until the menu click returns, so vistos
        ' is set by the time it is returned. If the dialog never opens, Nothing comes back.
        Dim vistos As String() = Nothing
        ' Queued for the next visible modal altausuario window; the Interfaz timer finds that
        ' window, removes this action from the queue and runs it once.
        Interfaz.Responder("altausuario", Sub(f)
                                              Dim a = CType(f, CalvaRio.altausuario)
                                              ' Taken before any finger is read, so the test can
                                              ' check that saving starts disabled.
                                              Dim antes = a.Button2.Enabled
                                              a.nombrealta.Text = nombre
                                              ' IndexOf looks up the boxed Integer 1 among the
                                              ' combo items. The first test then checks that
                                              ' horario 1 was stored.
                                              a.horarioALTA.SelectedIndex = a.horarioALTA.Items.IndexOf(1)
                                              ' The finger must be in the file before Button1 is
                                              ' clicked, because that click is what reads it.
                                              File.WriteAllText(Dedo, dedoTexto)
                                              a.Button1.PerformClick()
                                              ' Order of the result: 0 the new user code, 1 the
                                              ' trimmed Text1 value, 2 Button2 enabled before the
                                              ' reading, 3 Button2 enabled after it.
                                              vistos = {a.codalta.Text, a.Text1.Text.Trim(), antes.ToString(), a.Button2.Enabled.ToString()}
                                              ' Button2 saves the user. Only after this does the
                                              ' modal dialog close and the menu click at the end
                                              ' return.
                                              a.Button2.PerformClick()
                                          End Sub)
        ' The menu click shows the dialog modally and returns only when the queued response has
        ' closed it.
        Interfaz.Ejecutar(Sub() Programa.Form1().AltaDeUsuarioToolStripMenuItem.PerformClick())
        Return vistos
    End Function

    Private Shared Function Fichajes(ByVal codigo As String) As DataTable
        ' Ordered by id, so Rows(0) is the user's first punch and the last row is the most recent
        ' one.
        Return Programa.Sql("SELECT ES, Hora, Retraso, Anticipo, Usuario FROM fichajes WHERE Codusuario = @0 ORDER BY id", codigo)
    End Function

    <Fact>
    Public Sub Nuevo_usuario_da_de_alta_dos_usuarios_cada_uno_con_su_huella()
        ' A GUID suffix gives each run fresh names, so rows left in the shared database by earlier
        ' runs cannot match.
        Dim n1 = "Ana" & Guid.NewGuid().ToString("N").Substring(0, 8), n2 = "Luis" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim a1 = Alta(n1, "dedo " & n1)
        Dim a2 = Alta(n2, "dedo " & n2)
        ' Save is disabled until a finger has been read, and enabled right after.
        Assert.Equal({"False", "True"}, {a1(2), a1(3)})
        ' The second enrolment shows the next number: if the first showed 41, the second must show
        ' 42.
        Assert.Equal(CInt(a1(1)) + 1, CInt(a2(1)))
        Assert.Equal(n1, Programa.Sql("SELECT nombre FROM usuarios WHERE id = @0", a1(0)).Rows(0)(0))
        Assert.Equal(n2, Programa.Sql("SELECT nombre FROM usuarios WHERE id = @0", a2(0)).Rows(0)(0))
        Assert.Equal(1, Programa.Sql("SELECT horario FROM usuarios WHERE id = @0", a2(0)).Rows(0)(0))
        ' Reads the fingerprint store under Carpeta plus the ruta_bd_h setting. The setting is
        ' read on the interface thread, like all other program state.
        Dim bd = File.ReadAllLines(Path.Combine(Programa.Carpeta, Interfaz.Ejecutar(Function() MySettings.Default.ruta_bd_h) & "\VELTEVIKRhubc.fdb"))
        ' Each enrolled finger is kept as one line beginning with the user code and a tab.
        Assert.Contains(bd, Function(l) l.StartsWith(a1(0) & vbTab))
        Assert.Contains(bd, Function(l) l.StartsWith(a2(0) & vbTab))
        ' El dedo de cada uno lo identifica a el.
        File.WriteAllText(Dedo, "dedo " & n2)
        Interfaz.Ejecutar(Sub() Programa.Form1().ComprobacionDeHuellasToolStripMenuItem.PerformClick())
        ' textcompro shows the identified code and textcompro2 the name.
        Assert.Equal({a2(0), n2}, Interfaz.Ejecutar(Function() {Programa.Form1().textcompro.Text, Programa.Form1().textcompro2.Text}))
        Interfaz.Ejecutar(Sub() Programa.Form1().ok.PerformClick())
    End Sub

    <Fact>
    Public Sub Nuevo_usuario_sin_dedo_no_deja_guardar_y_Cancelar_no_guarda_nada()
        ' Cleared first, so the message check below sees only what this test produced.
        Interfaz.LimpiarMensajes()
        Dim nombre = "Sin" & Guid.NewGuid().ToString("N").Substring(0, 8), seccion = "Sec" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The department takes the same unique text as the user, so it can be found by name in the
        ' combo.
        Programa.Sql("INSERT INTO departamentos (descripcion) VALUES (@0)", nombre)
        ' guardar starts True, so the assertion against it fails if the response never runs.
        Dim guardar As Boolean = True, secciones As Object() = Nothing
        Interfaz.Responder("altausuario", Sub(f)
                                              Dim a = CType(f, CalvaRio.altausuario)
                                              ' The section row is linked by the department's
                                              ' combo index. For example, if the new department is
                                              ' item 4, the section gets ndepartamento 4.
                                              Dim i = a.departamentoALTA.Items.IndexOf(nombre)
                                              Programa.Sql("INSERT INTO secciones (ndepartamento, seccion) VALUES (@0, @1)", i, seccion)
                                              ' The index is selected only after the section
                                              ' exists, so the section list loaded on selection
                                              ' includes it after the "Escoja Seccion" entry.
                                              a.departamentoALTA.SelectedIndex = i
                                              secciones = a.seccionalta.Items.Cast(Of Object)().ToArray()
                                              a.nombrealta.Text = nombre
                                              ' With no finger file, the reading must fail and
                                              ' show its message instead of enabling save.
                                              File.Delete(Dedo)
                                              a.Button1.PerformClick()
                                              guardar = a.Button2.Enabled
                                              ' Button3 cancels. The checks below expect the
                                              ' window hidden and no user row stored.
                                              a.Button3.PerformClick()
                                          End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().AltaDeUsuarioToolStripMenuItem.PerformClick())
        Assert.Equal({"Escoja Seccion", seccion}, secciones)
        Assert.False(guardar)
        Assert.Contains("No se detecto ninguna huella, vuelva a intentarlo", Interfaz.Mensajes)
        ' My.Forms default instances belong to each thread, so the form is looked up on the
        ' interface thread.
        Assert.False(Interfaz.Ejecutar(Function() MyProject.Forms.altausuario.Visible))
        Assert.Equal(0, Programa.Sql("SELECT * FROM usuarios WHERE nombre = @0", nombre).Rows.Count)
    End Sub

    <Fact>
    Public Sub Fichar_anota_entrada_y_luego_salida_con_retraso_y_anticipo_segun_su_horario()
        Dim nombre = "Fich" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim cod = Alta(nombre, "dedo " & nombre)(0)
        ' Un horario propio cuya primera franja cubre todo el dia de hoy: la entrada llega tarde justo la hora del
        ' fichaje. Los demas dias (y el horario z, todos) acaban a las 00:00.
        Dim columnas = String.Join(",", "LMXJVSD".Select(Function(d) d & "HE1," & d & "HS1," & d & "HE2," & d & "HS2," & d & "L"))
        ' DayOfWeek counts Sunday as 0. Adding 6 modulo 7 makes Monday 0 and Sunday 6, matching
        ' the L M X J V S D column order; a Wednesday (3) gives 9 Mod 7 = 2, which is X.
        Dim hoy = (CInt(Today.DayOfWeek) + 6) Mod 7
        ' Each day takes five values for its five columns. Today gets entry 00:00, first exit
        ' 23:59, a second slot of 23:59 to 23:59, and '1'. LAST_INSERT_ID returns the new horario
        ' id.
        Dim h = Programa.Sql("INSERT INTO horarios (" & columnas & ") VALUES (" & String.Join(",", Enumerable.Range(0, 7).Select(Function(d) If(d = hoy, "@0,@1,@1,@1,'1'", "@0,@0,@0,@0,'1'"))) & "); SELECT LAST_INSERT_ID()", "00:00", "23:59").Rows(0)(0)
        ' Every slot of every day is 00:00, so any punch falls after the schedule has ended.
        Dim z = Programa.Sql("INSERT INTO horarios (" & columnas & ") VALUES (" & String.Join(",", Enumerable.Repeat("@0,@0,@0,@0,'1'", 7)) & "); SELECT LAST_INSERT_ID()", "00:00").Rows(0)(0)
        ' Alta enrolled the user with horario 1; here the user is switched to the schedule just
        ' made.
        Programa.Sql("UPDATE usuarios SET horario = @0 WHERE id = @1", h, cod)
        File.WriteAllText(Dedo, "dedo " & nombre)
        Interfaz.Ejecutar(Sub() Programa.Form1().FicharToolStripMenuItem.PerformClick())
        Assert.Equal({cod, nombre}, Interfaz.Ejecutar(Function() {Programa.Form1().textcompro.Text, Programa.Form1().textcompro2.Text}))
        Assert.StartsWith("Ultimo registro Entrada " & nombre, Interfaz.Ejecutar(Function() Programa.Form1().ToolStripStatusLabel1.Text))
        File.WriteAllText(Dedo, "dedo " & nombre)
        ' The same finger punched again records a Salida after the open Entrada.
        Interfaz.Ejecutar(Sub() Programa.Form1().Button1.PerformClick())
        Assert.StartsWith("Ultimo registro Salida " & nombre, Interfaz.Ejecutar(Function() Programa.Form1().ToolStripStatusLabel1.Text))
        Dim t = Fichajes(cod)
        Assert.Equal({"Entrada", "Salida"}, {t.Rows(0)("ES"), t.Rows(1)("ES")})
        Assert.Equal(nombre, t.Rows(0)("Usuario"))
        ' With the shift starting at 00:00, lateness equals the punch time: a 10:15:00 entry
        ' stores a Retraso of 10:15:00.
        Assert.Equal(TimeSpan.Parse(t.Rows(0)("Hora")), TimeSpan.Parse(t.Rows(0)("Retraso")))
        Assert.Equal(TimeSpan.Zero, TimeSpan.Parse(t.Rows(0)("Anticipo")))
        ' For the Salida, the Retraso column must hold the time left until 23:59, within one
        ' second. Leaving at 10:15:30 gives 13:43:30.
        Assert.InRange((TimeSpan.Parse("23:59") - TimeSpan.Parse(t.Rows(1)("Hora")) - TimeSpan.Parse(t.Rows(1)("Retraso"))).TotalSeconds, -1, 1)
        ' Con el horario ya acabado la entrada no se mide: ni retraso ni anticipo, tampoco los de la salida de antes.
        Programa.Sql("UPDATE usuarios SET horario = @0 WHERE id = @1", z, cod)
        File.WriteAllText(Dedo, "dedo " & nombre)
        Interfaz.Ejecutar(Sub() Programa.Form1().Button1.PerformClick())
        ' Row 2 is the entry taken under the ended schedule z.
        Dim r = Fichajes(cod).Rows(2)
        Assert.Equal("Entrada", r("ES"))
        Assert.Equal({TimeSpan.Zero, TimeSpan.Zero}, {TimeSpan.Parse(r("Retraso")), TimeSpan.Parse(r("Anticipo"))})
        Programa.Sql("UPDATE usuarios SET horario = @0 WHERE id = @1", h, cod)
        File.WriteAllText(Dedo, "dedo " & nombre)
        ' Back on h, this punch closes the open entry, so each loop pass below starts with an
        ' Entrada.
        Interfaz.Ejecutar(Sub() Programa.Form1().Button1.PerformClick())
        ' Una semana que empieza el domingo, o la fecha con el mes delante, no cambian el dia del horario.
        Dim espanol = Interfaz.Ejecutar(Function() Threading.Thread.CurrentThread.CurrentCulture)
        ' Clones are changed, so the running culture itself is never altered.
        Dim domingo = CType(espanol.Clone(), Globalization.CultureInfo), mesDelante = CType(espanol.Clone(), Globalization.CultureInfo)
        domingo.DateTimeFormat.FirstDayOfWeek = DayOfWeek.Sunday
        mesDelante.DateTimeFormat.ShortDatePattern = "MM/dd/yyyy"
        For Each cultura In {domingo, mesDelante}
            File.WriteAllText(Dedo, "dedo " & nombre)
            Interfaz.Ejecutar(Sub()
                                  ' Only the interface thread gets the altered culture, and only
                                  ' for this punch. Finally restores it even if the click throws.
                                  Threading.Thread.CurrentThread.CurrentCulture = cultura
                                  Try
                                      Programa.Form1().Button1.PerformClick()
                                  Finally
                                      Threading.Thread.CurrentThread.CurrentCulture = espanol
                                  End Try
                              End Sub)
            t = Fichajes(cod)
            Dim entrada = t.Rows(t.Rows.Count - 1)
            Assert.Equal("Entrada", entrada("ES"))
            ' Retraso still equals Hora, so today's slot was picked under both cultures.
            Assert.Equal(TimeSpan.Parse(entrada("Hora")), TimeSpan.Parse(entrada("Retraso")))
            File.WriteAllText(Dedo, "dedo " & nombre)
            ' Closes the entry so the next culture starts again with an Entrada.
            Interfaz.Ejecutar(Sub() Programa.Form1().Button1.PerformClick())
        Next
    End Sub

    <Fact>
    Public Sub Un_dedo_desconocido_muestra_Desconocido_y_no_anota_nada()
        Dim antes = Programa.Sql("SELECT COUNT(*) FROM fichajes").Rows(0)(0)
        ' A random text that no user was enrolled with.
        File.WriteAllText(Dedo, "nadie " & Guid.NewGuid().ToString())
        Interfaz.Ejecutar(Sub() Programa.Form1().MarcarFichajeToolStripMenuItem.PerformClick())
        ' An unknown finger shows "----" and "Desconocido", and the row count is compared with the
        ' one taken before.
        Assert.Equal({"----", "Desconocido"}, Interfaz.Ejecutar(Function() {Programa.Form1().textcompro.Text, Programa.Form1().textcompro2.Text}))
        Assert.Equal(antes, Programa.Sql("SELECT COUNT(*) FROM fichajes").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Comprobar_huella_muestra_codigo_y_nombre_y_OK_lo_oculta_sin_anotar_nada()
        Dim nombre = "Comp" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim cod = Alta(nombre, "dedo " & nombre)(0)
        File.WriteAllText(Dedo, "dedo " & nombre)
        Interfaz.Ejecutar(Sub() Programa.Form1().ComprobacionDeHuellasToolStripMenuItem.PerformClick())
        ' GroupBox1 holds the check result; OK must hide it again.
        Assert.True(Interfaz.Ejecutar(Function() Programa.Form1().GroupBox1.Visible))
        Assert.Equal({cod, nombre}, Interfaz.Ejecutar(Function() {Programa.Form1().textcompro.Text, Programa.Form1().textcompro2.Text}))
        Interfaz.Ejecutar(Sub() Programa.Form1().ok.PerformClick())
        Assert.False(Interfaz.Ejecutar(Function() Programa.Form1().GroupBox1.Visible))
        ' Checking a finger writes neither punches nor incidences.
        Assert.Equal(0, Fichajes(cod).Rows.Count)
        Assert.Equal(0, Programa.Sql("SELECT * FROM incidencias WHERE codusuario = @0", cod).Rows.Count)
    End Sub

    ''' <summary>
    ''' Opens listinci from Form1's Button2, selects the given list index, puts the finger in place
    ''' and presses the named button. Pulsar finds the button by name anywhere in the form.
    ''' </summary>
    Private Shared Sub Incidencia(ByVal dedoTexto As String, ByVal indice As Integer, ByVal boton As String)
        Interfaz.Responder("listinci", Sub(f)
                                           CType(f, CalvaRio.listinci).linci.SelectedIndex = indice
                                           ' Written inside the response so the finger is in place
                                           ' right when the button reads it.
                                           File.WriteAllText(Dedo, dedoTexto)
                                           Interfaz.Pulsar(boton)(f)
                                       End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().Button2.PerformClick())
    End Sub

    <Fact>
    Public Sub Incidencia_empieza_y_la_siguiente_del_mismo_tipo_la_acaba_y_Cancelar_no_anota()
        Dim nombre = "Inci" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim cod = Alta(nombre, "dedo " & nombre)(0)
        Incidencia("dedo " & nombre, 2, "Button1")
        Dim t = Programa.Sql("SELECT incidencia, hora_final, nombre_incidencia, usuario FROM incidencias WHERE codusuario = @0", cod)
        Assert.Equal(1, t.Rows.Count)
        ' List index 2 is stored as incidence 2, together with the user's name.
        Assert.Equal({"2", nombre}, {CStr(t.Rows(0)(0)), t.Rows(0)(3)})
        Assert.Equal(Programa.Sql("SELECT descripcion FROM tipos_incidencia WHERE id = 2").Rows(0)(0), t.Rows(0)(2))
        ' A just-started incidence has no final time.
        Assert.True(IsDBNull(t.Rows(0)(1)))
        Incidencia("dedo " & nombre, 2, "Button2")
        ' Cancel leaves the finger file where it was.
        Assert.True(File.Exists(Dedo))
        ' A second incidence of the same type closes the open one instead of adding a row.
        Incidencia("dedo " & nombre, 2, "Button1")
        t = Programa.Sql("SELECT hora_final FROM incidencias WHERE codusuario = @0", cod)
        Assert.Equal(1, t.Rows.Count)
        Assert.False(IsDBNull(t.Rows(0)(0)))
        Assert.StartsWith("Ultima incidencia Nº 2", Interfaz.Ejecutar(Function() Programa.Form1().ToolStripStatusLabel1.Text))
        File.Delete(Dedo)
    End Sub

    ''' <summary>
    ''' CheckBox1 sets identificaciones to "1" or "0", and CheckBox2 sets Hamster2. Button1 saves
    ''' and closes the dialog.
    ''' </summary>
    Private Shared Sub Configurar(ByVal ruta As String, ByVal codigos As Boolean, ByVal continuo As Boolean)
        Interfaz.Responder("configuracion", Sub(f)
                                                Dim c = CType(f, CalvaRio.configuracion)
                                                c.ruta_bd_h.Text = ruta
                                                c.CheckBox1.Checked = codigos
                                                c.CheckBox2.Checked = continuo
                                                c.Button1.PerformClick()
                                            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().ConfiguracionToolStripMenuItem1.PerformClick())
    End Sub

    <Fact>
    Public Sub Configuracion_guarda_ruta_e_identificaciones_y_el_lector_continuo_ficha_solo_hasta_desmarcarlo()
        Dim nombre = "Cont" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim cod = Alta(nombre, "dedo " & nombre)(0)
        ' The current path is kept so Finally can put it back for the tests that follow.
        Dim ruta = Interfaz.Ejecutar(Function() MySettings.Default.ruta_bd_h)
        Try
            Configurar(Programa.Carpeta, True, True)
            Assert.Equal({Programa.Carpeta, "1", "Checked"}, Interfaz.Ejecutar(Function() {MySettings.Default.ruta_bd_h, MySettings.Default.identificaciones, MySettings.Default.Hamster2.ToString()}))
            Assert.True(Interfaz.Ejecutar(Function() Programa.Form1().CheckBox1.Checked))
            File.WriteAllText(Dedo, "dedo " & nombre)
            ' Waits up to 100 × 100 ms = 10 s for the continuous reader to record a punch with no
            ' click at all.
            For i = 1 To 100
                If Fichajes(cod).Rows.Count > 0 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal(1, Fichajes(cod).Rows.Count)
            Assert.Equal({cod, nombre}, Interfaz.Ejecutar(Function() {Programa.Form1().textcompro.Text, Programa.Form1().textcompro2.Text}))
            ' El dedo sigue en el lector mientras Timer3 cuenta: la ventana sigue atendida y, acabada la cuenta, lo toma.
            File.WriteAllText(Dedo, "dedo " & nombre)
            ' Read at once, before the second punch: the name from the first punch is still shown.
            Assert.Equal(nombre, Interfaz.Ejecutar(Function() Programa.Form1().textcompro2.Text))
            ' Same 10 s wait for the second punch, which must be a Salida.
            For i = 1 To 100
                If Fichajes(cod).Rows.Count > 1 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("Salida", Fichajes(cod).Rows(1)("ES"))
        Finally
            ' Restored in Finally, so a failing assertion does not leave continuous reading on for
            ' other tests.
            Configurar(ruta, False, False)
        End Try
        Assert.Equal({"0", "Unchecked"}, Interfaz.Ejecutar(Function() {MySettings.Default.identificaciones, MySettings.Default.Hamster2.ToString()}))
        ' Desmarcado, el dedo se queda en el lector sin que nadie lo tome.
        File.WriteAllText(Dedo, "dedo " & nombre)
        ' Two seconds give a continuous reader time to act. The file must still be there and the
        ' count must stay at 2.
        Threading.Thread.Sleep(2000)
        Assert.True(File.Exists(Dedo))
        Assert.Equal(2, Fichajes(cod).Rows.Count)
        ' Removed so later tests start with no finger on the reader.
        File.Delete(Dedo)
    End Sub

    ''' <summary>
    ''' Rb1 picks the administrator role and Rb2 the user role; Button3 checks the code against the
    ''' chosen role.
    ''' </summary>
    Private Shared Sub Identificar(ByVal administrador As Boolean, ByVal codigo As String)
        Interfaz.Ejecutar(Sub()
                              Programa.Form1().Rb1.Checked = administrador
                              Programa.Form1().Rb2.Checked = Not administrador
                              Programa.Form1().pass_usu_Ad.Text = codigo
                              Programa.Form1().Button3.PerformClick()
                          End Sub)
    End Sub

    <Fact>
    Public Sub Codigos_de_acceso_se_guardan_y_abren_todo_o_menos_y_un_codigo_erroneo_da_su_mensaje()
        ' Cleared so the message lists below hold only this test's messages, in order.
        Interfaz.LimpiarMensajes()
        Interfaz.Ejecutar(Sub()
                              ' Como la deja Form1_Load con identificaciones "1" y aun sin codigos.
                              Programa.Form1().GroupBox3.Visible = True
                              ' The administrator codes match but the user codes differ, so the
                              ' first click must answer "Los passwords no coinciden".
                              Programa.Form1().pwa1.Text = "adm1" : Programa.Form1().pwa2.Text = "adm1" : Programa.Form1().pwy1.Text = "usu1" : Programa.Form1().pwu2.Text = "usu2"
                              Programa.Form1().Button4.PerformClick()
                              ' With both pairs matching, the second click stores the codes and
                              ' shows "Memorizado".
                              Programa.Form1().pwu2.Text = "usu1"
                              Programa.Form1().Button4.PerformClick()
                          End Sub)
        Assert.Equal({"Los passwords no coinciden", "Memorizado"}, Interfaz.Mensajes)
        Assert.Equal({"adm1", "usu1"}, Interfaz.Ejecutar(Function() {MySettings.Default.cod_Admin, MySettings.Default.cod_usu}))
        Assert.False(Interfaz.Ejecutar(Function() Programa.Form1().GroupBox3.Visible))
        Identificar(True, "adm1")
        ' Button5 ends the session, which leaves the menu disabled.
        Interfaz.Ejecutar(Sub() Programa.Form1().Button5.PerformClick())
        Assert.False(Interfaz.Ejecutar(Function() Programa.Form1().MenuStrip1.Enabled))
        ' A code is accepted only for its own role. The administrator code under the user role
        ' fails, and so does the user code under the administrator role.
        Identificar(False, "adm1")
        Identificar(True, "usu1")
        Assert.Equal({"Los passwords no coinciden", "Memorizado", "Codigo de Usuario erroneo", "Codigo de Adminstrador erroneo"}, Interfaz.Mensajes)
        Assert.False(Interfaz.Ejecutar(Function() Programa.Form1().MenuStrip1.Enabled))
        Identificar(False, "usu1")
        ' User access enables the menu but keeps Configuracion disabled.
        Assert.Equal({"True", "False", "Sistema de Usuario"}, Interfaz.Ejecutar(Function() {Programa.Form1().MenuStrip1.Enabled.ToString(), Programa.Form1().ConfiguracionToolStripMenuItem.Enabled.ToString(), Programa.Form1().est_Sis.Text}))
        Interfaz.Ejecutar(Sub() Programa.Form1().Button5.PerformClick())
        Identificar(True, "adm1")
        ' After leaving the session, the administrator code enables everything, including
        ' Configuracion.
        Assert.Equal({"True", "True", "Sistema de Administrador"}, Interfaz.Ejecutar(Function() {Programa.Form1().MenuStrip1.Enabled.ToString(), Programa.Form1().ConfiguracionToolStripMenuItem.Enabled.ToString(), Programa.Form1().est_Sis.Text}))
    End Sub
End Class
