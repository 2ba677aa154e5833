Imports System.IO
Imports CalvaRio.My

''' <summary>
''' All tests in the "Programa" collection share one Programa fixture, and xUnit runs them one after
''' another. So each test sees the database and settings state the earlier ones left behind.
''' </summary>
<Collection("Programa")>
Public Class ArranquePruebas
    Private ReadOnly programa As Programa

    Public Sub New(ByVal p As Programa)
        programa = p
    End Sub

    <Fact>
    Public Sub El_programa_abre_Form1_y_llega_a_DCPR_con_su_propia_conexion()
        Dim f = Programa.Form1()
        Assert.True(Interfaz.Ejecutar(Function() f.Visible))
        ' The checkbd text shows Form1 found the schema at version 1.14. The trial flag must
        ' already be "1", the value registro's Button3 stores.
        Assert.Equal("Base Datos version 1.14 - Ok", Interfaz.Ejecutar(Function() f.checkbd.Text))
        Assert.Equal("1", Interfaz.Ejecutar(Function() MySettings.Default.prueba))
        ' La conexion del propio programa abre y lee DCPR.
        Dim usuarios = Interfaz.Ejecutar(Function()
                                             f.DBCon.Open()
                                             Dim n = New MySqlCommand("SELECT COUNT(*) FROM usuarios", f.DBCon).ExecuteScalar()
                                             f.DBCon.Close()
                                             Return n
                                         End Function)
        ' The count is read through f.DBCon, the program's own connection, so a non-null result
        ' shows its settings reach the usuarios table.
        Assert.NotNull(usuarios)
    End Sub

    <Fact>
    Public Sub CrearBD_construye_DCPR_con_sus_tablas_y_filas_y_pide_reiniciar()
        ' SalidaCrearBD is the output of the database-creation run. It must ask for a restart and
        ' must not have opened Form1.
        Assert.Contains("MENSAJE: Proceso Finalizado, es preciso reiniciar el programa", programa.SalidaCrearBD)
        Assert.DoesNotContain("FORM1 ABIERTO", programa.SalidaCrearBD)
        ' Row 4 of configuracion holds the schema version. The nine incident types and schedule 1
        ' are rows the later tests depend on.
        Assert.Equal("1.14", Programa.Sql("SELECT valor FROM configuracion WHERE id = 4").Rows(0)(0))
        Assert.Equal(9, Programa.Sql("SELECT * FROM tipos_incidencia").Rows.Count)
        Assert.Equal(1, Programa.Sql("SELECT * FROM horarios WHERE id = 1").Rows.Count)
    End Sub

    <Fact>
    Public Sub El_arranque_siguiente_con_la_prueba_en_curso_llega_a_la_ventana_principal()
        ' Reusing ConfigPrimerArranque keeps the settings of the started trial, so this run
        ' reports day 0 of 30 and reaches Form1.
        Dim salida = Procesos.Lanzar(Programa.ConfigPrimerArranque, "inicio")
        Assert.Contains("MENSAJE: Lleva 0 de prueba de los 30 totales.", salida)
        Assert.Contains("FORM1 ABIERTO: Base Datos version 1.14 - Ok", salida)
    End Sub

    <Fact>
    Public Sub Una_base_de_datos_1_12_se_actualiza_y_el_paso_que_falla_se_repite_en_el_arranque_siguiente()
        ' DCPR de la version 1.12 (sin nombre_incidencia) en la que el paso de la 1.13 falla: la tabla empresa ya esta.
        Programa.Sql("ALTER TABLE incidencias DROP COLUMN nombre_incidencia")
        ' The asserts expect the failing start to still leave version 1.13 with nombre_incidencia
        ' added. A second start, once empresa is dropped, must finish at 1.14 with one empresa
        ' row.
        Programa.Sql("UPDATE configuracion SET valor = '1.12' WHERE id = 4")
        Dim primera = Procesos.Lanzar(Programa.ConfigPrimerArranque, "inicio")
        Dim version = Programa.Sql("SELECT valor FROM configuracion WHERE id = 4").Rows(0)(0)
        Dim columna = Programa.Sql("SHOW COLUMNS FROM incidencias LIKE 'nombre_incidencia'").Rows.Count
        Programa.Sql("DROP TABLE empresa")
        Dim segunda = Procesos.Lanzar(Programa.ConfigPrimerArranque, "inicio")
        Assert.Contains("FALLO EN EL ARRANQUE: Table 'empresa' already exists", primera)
        Assert.Equal({"1.13", "1"}, {version, CStr(columna)})
        Assert.Contains("FORM1 ABIERTO", segunda)
        Assert.Equal("1.14", Programa.Sql("SELECT valor FROM configuracion WHERE id = 4").Rows(0)(0))
        Assert.Equal(1, Programa.Sql("SELECT * FROM empresa").Rows.Count)
    End Sub

    <Fact>
    Public Sub Con_la_prueba_acabada_el_registro_no_deja_seguir()
        ' A fresh settings folder must show the end-of-trial message and a disabled Button3, and
        ' must never open Form1. With no registration and no trial, registro_FormClosing ends the
        ' program.
        Dim salida = Procesos.Lanzar(Path.Combine(Programa.Carpeta, "config-" & Guid.NewGuid().ToString("N")), "prueba-acabada")
        Assert.Contains("MENSAJE: Fin de periodo de prueba.", salida)
        Assert.Contains("BOTON3: False", salida)
        Assert.DoesNotContain("FORM1 ABIERTO", salida)
    End Sub

    <Fact>
    Public Sub Solo_memorizar_password_guarda_el_servidor_y_el_siguiente_arranque_entra()
        Dim config = Path.Combine(Programa.Carpeta, "config-" & Guid.NewGuid().ToString("N"))
        Dim primera = Procesos.Lanzar(config, "inicio-nuevo", Programa.Servidor, Programa.Clave, "solo")
        Assert.Contains("MENSAJE: Proceso Finalizado, es preciso reiniciar el programa", primera)
        Assert.Contains("FORM1 ABIERTO: Base Datos version 1.14 - Ok", Procesos.Lanzar(config, "inicio"))
    End Sub

    <Fact>
    Public Sub CrearBD_con_una_password_erronea_da_su_error_y_no_crea_nada()
        Interfaz.LimpiarMensajes()
        ' The handler gives CrearBD the right server but a wrong password. Both the server's
        ' "Access denied" text and "Error de Conexion." must appear among the messages.
        Interfaz.Responder("CrearBD", Sub(f)
                                          Dim c = CType(f, CalvaRio.CrearBD)
                                          c.serv.Text = Programa.Servidor
                                          c.pass.Text = "no-es-la-clave"
                                          c.Button1.PerformClick()
                                          c.Close()
                                      End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().CrearBaseDeDatosToolStripMenuItem.PerformClick())
        Assert.Contains(Interfaz.Mensajes, Function(m) m.Contains("Access denied"))
        Assert.Contains("Error de Conexion.", Interfaz.Mensajes)
    End Sub

    <Fact>
    Public Sub Registrar_desde_el_menu_rechaza_un_numero_de_serie_que_no_es_el_de_la_maquina()
        Interfaz.LimpiarMensajes()
        ' boton3 starts True, so the assertion fails if the handler never ran.
        Dim boton3 As Boolean = True
        Interfaz.Responder("registro", Sub(f)
                                           Dim r = CType(f, CalvaRio.registro)
                                           boton3 = r.Button3.Enabled
                                           ' A serial different from Label9 leaves registrado
                                           ' unchanged. Because the trial is still running,
                                           ' registro_FormClosing doesn't end the program, so
                                           ' Form1 stays visible.
                                           r.nserie.Text = "DCPR-0-0-0-0"
                                           r.Button1.PerformClick()
                                           r.Close()
                                       End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().RegistrarCalvaRioToolStripMenuItem.PerformClick())
        Assert.False(boton3)
        Assert.Contains("Numero de serie erroneo", Interfaz.Mensajes)
        Assert.NotEqual("1", Interfaz.Ejecutar(Function() MySettings.Default.registrado))
        Assert.True(Interfaz.Ejecutar(Function() Programa.Form1().Visible))
    End Sub
    <Fact>
    Public Sub Un_correo_que_no_se_pudo_enviar_se_guarda_y_se_envia_en_el_arranque_siguiente()
        Dim config = Path.Combine(Programa.Carpeta, "config-" & Guid.NewGuid().ToString("N"))
        ' A unique body lets the received mail be matched to this test alone.
        Dim cuerpo = "Empresa: Pruebas " & Guid.NewGuid().ToString("N")
        ' Sin receptor de correo en 127.0.0.1:2525 (app.config) el envio falla y queda pendiente.
        Assert.Contains("CORREO ENVIADO: False PENDIENTE: " & cuerpo, Procesos.Lanzar(config, "correo-pendiente", Programa.Servidor, Programa.Clave, """" & cuerpo & """"))
        ' aiosmtpd's Debugging handler prints each received message to standard output. That
        ' output is read asynchronously, so the pipe never stalls the server.
        Dim receptor As New ProcessStartInfo("/usr/bin/python3", "-u -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Debugging") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using smtp = Process.Start(receptor)
            Dim recibido = smtp.StandardOutput.ReadToEndAsync()
            ' The pause gives the receiver time to start listening before the next start resends
            ' the pending body.
            Threading.Thread.Sleep(1500)
            Dim salida = Procesos.Lanzar(config, "inicio")
            ' Killing the receiver closes its output, which lets recibido.Result complete. The
            ' mail must hold the stored body under the resend subject, and the pending body must
            ' now be empty.
            smtp.Kill()
            Assert.Contains("CORREO ENVIADO: True PENDIENTE: " & vbLf, salida)
            Assert.Contains(cuerpo, recibido.Result)
            Assert.Contains("Subject: reenvio con conexion", recibido.Result)
        End Using
    End Sub
End Class
