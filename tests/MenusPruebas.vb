Imports System.IO
Imports CalvaRio.My

''' <summary>Los menus de la ventana principal: Acerca de, Idioma, Minimizar, Ayuda, licencia, errores y consola.</summary>
<Collection("Programa")>
Public Class MenusPruebas

    ''' <summary>
    ''' The shared Programa fixture is requested only so it exists before these tests run; nothing
    ''' is kept.
    ''' </summary>
    Public Sub New(ByVal p As Programa)
    End Sub

    <Fact>
    Public Sub Acerca_de_muestra_version_base_de_datos_y_serie_y_Button1_cierra()
        Dim textos As String() = Nothing
        ' The responder for "acercade" reads the three labels while the window is open, then
        ' closes it with Button1.
        Interfaz.Responder("acercade", Sub(f)
                                           Dim a = CType(f, CalvaRio.acercade)
                                           textos = {a.version.Text, a.versiondb.Text, a.nserie.Text}
                                           a.Button1.PerformClick()
                                       End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().AcercaDeCalvaRioToolStripMenuItem1.PerformClick())
        ' The serial number is compared with the n_serie setting, read through Interfaz.Ejecutar
        ' like the other form and setting reads.
        Assert.Equal({"1.14", "1.14", Interfaz.Ejecutar(Function() MySettings.Default.n_serie)}, textos)
        Assert.False(Interfaz.Ejecutar(Function() MyProject.Forms.acercade.Visible))
    End Sub

    <Fact>
    Public Sub Ingles_cambia_los_textos_y_el_siguiente_arranque_sigue_en_ingles_hasta_volver_al_espanol()
        ' The Finally restores Spanish even when an assertion fails, so later tests find the
        ' Spanish texts.
        Try
            Interfaz.Ejecutar(Sub() Programa.Form1().InglesToolStripMenuItem.PerformClick())
            Assert.Equal("Files", Interfaz.Ejecutar(Function() Programa.Form1().ArchivoToolStripMenuItem.Text))
            Assert.Equal("Departments", Interfaz.Ejecutar(Function() MyProject.Forms.departamentos.Text))
            ' The child runs "inicio", which matches no case in Procesos.Main, so it only shows
            ' Form1. The English message proves the language choice carries into a new start.
            Assert.Contains("MENSAJE: You are in the 0th day of the 30 test", Procesos.Lanzar(Programa.ConfigPrimerArranque, "inicio"))
        Finally
            Interfaz.Ejecutar(Sub() Programa.Form1().EspañolToolStripMenuItem.PerformClick())
        End Try
        Assert.Equal("Archivo", Interfaz.Ejecutar(Function() Programa.Form1().ArchivoToolStripMenuItem.Text))
        Assert.Equal("Departamentos", Interfaz.Ejecutar(Function() MyProject.Forms.departamentos.Text))
        ' A new start after switching back shows the Spanish message.
        Assert.Contains("MENSAJE: Lleva 0 de prueba de los 30 totales.", Procesos.Lanzar(Programa.ConfigPrimerArranque, "inicio"))
    End Sub

    <Fact>
    Public Sub Minimizar_oculta_la_ventana_y_Restaurar_del_icono_la_muestra_y_la_oculta()
        Interfaz.Ejecutar(Sub() Programa.Form1().MinimizarToolStripMenuItem.PerformClick())
        Assert.False(Interfaz.Ejecutar(Function() Programa.Form1().Visible))
        ' Restaurar toggles the window: the first click shows it, and the second hides it again.
        Interfaz.Ejecutar(Sub() Programa.Form1().RestaurarCalvaRioToolStripMenuItem.PerformClick())
        Assert.True(Interfaz.Ejecutar(Function() Programa.Form1().Visible))
        Interfaz.Ejecutar(Sub() Programa.Form1().RestaurarCalvaRioToolStripMenuItem.PerformClick())
        Assert.False(Interfaz.Ejecutar(Function() Programa.Form1().Visible))
        ' The main window is shown again so later tests find it visible.
        Interfaz.Ejecutar(Sub() Programa.Form1().Show())
    End Sub

    <Fact>
    Public Sub Ayuda_abre_el_fichero_de_ayuda_de_la_carpeta_del_programa_con_el_visor()
        ' La carpeta de trabajo como la del programa instalado; el "visor" copia lo que recibe.
        Dim recursos = Path.Combine(Path.GetDirectoryName(New Uri(GetType(Programa).Assembly.CodeBase).LocalPath), "Resources")
        My.Computer.FileSystem.CopyDirectory(recursos, Path.Combine(Programa.Carpeta, "Resources"), True)
        Dim visor = Path.Combine(Programa.Carpeta, "visor.sh")
        ' The script receives the help file path as $1 and copies it to visto.chm in the working
        ' folder.
        File.WriteAllText(visor, "#!/bin/sh" & vbLf & "cp ""$1"" """ & Programa.Carpeta & "/visto.chm""" & vbLf)
        Process.Start("chmod", "+x """ & visor & """").WaitForExit()
        ' The variable points at the script before Ayuda is clicked, so the help file is expected
        ' to reach the script.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", visor)
        Interfaz.Ejecutar(Sub() Programa.Form1().AyudaToolStripMenuItem.PerformClick())
        Dim visto = Path.Combine(Programa.Carpeta, "visto.chm")
        ' The viewer runs as a separate process, so the copy is polled up to 50 times at 100 ms,
        ' about five seconds, until it exists and is not empty.
        For i = 1 To 50
            If File.Exists(visto) AndAlso New FileInfo(visto).Length > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The copy must match the help file from Resources byte for byte.
        Assert.Equal(File.ReadAllBytes(Path.Combine(recursos, "Ayuda VELTEVIK Retail.chm")), File.ReadAllBytes(visto))
    End Sub

    <Fact>
    Public Sub La_ID_de_licencia_se_guarda_y_un_error_notificado_se_archiva_con_aviso_verde_o_rojo()
        Dim id = "LIC-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The "Form" responder types the id into the prompt that the menu opens.
        Interfaz.Responder("Form", Interfaz.Escribir(id))
        Interfaz.Ejecutar(Sub() Programa.Form1().IntroducirLaIDDeLicenciaToolStripMenuItem.PerformClick())
        Assert.Equal(id, Interfaz.Ejecutar(Function() MySettings.Default.ID_licencia))

        Interfaz.Responder("Form", Interfaz.Escribir("Fallo al fichar " & id))
        Interfaz.Ejecutar(Sub() Programa.Form1().NotificarDeUnErrorToolStripMenuItem.PerformClick())
        Dim filas = Programa.Sql("SELECT id_licencia, descripcion_error FROM incidencias_licenciabdc946111b3 WHERE id_licencia = @0", id)
        ' The stored description is the typed text behind a fixed prefix.
        Assert.Equal("VELTEVIK Retail - Fallo al fichar " & id, filas.Rows(0)(1))
        Assert.Equal(Color.Green, Interfaz.Ejecutar(Function() Programa.Form1().aviso.ForeColor))

        ' Sin las tablas del fabricante el aviso es rojo.
        Programa.Sql("RENAME TABLE incidencias_licenciabdc946111b3 TO aparte")
        ' With the table renamed away the notification cannot be stored; the Finally renames it
        ' back so the table exists for other tests.
        Try
            Interfaz.Responder("Form", Interfaz.Escribir("Otro fallo"))
            Interfaz.Ejecutar(Sub() Programa.Form1().NotificarDeUnErrorToolStripMenuItem.PerformClick())
            Assert.Equal(Color.Red, Interfaz.Ejecutar(Function() Programa.Form1().aviso.ForeColor))
        Finally
            Programa.Sql("RENAME TABLE aparte TO incidencias_licenciabdc946111b3")
        End Try
    End Sub

    <Fact>
    Public Sub Consola_con_un_codigo_erroneo_no_se_abre()
        Interfaz.LimpiarMensajes()
        Interfaz.Responder("Form", Interfaz.Escribir("no-es-el-codigo"))
        Interfaz.Ejecutar(Sub() Programa.Form1().ToolStripSplitButton1.PerformButtonClick())
        Assert.Contains("Codigo de Acceso a Consola Erroneo", Interfaz.Mensajes)
        ' After the refusal the console form must stay hidden.
        Assert.False(Interfaz.Ejecutar(Function() MyProject.Forms.consola.Visible))
    End Sub

    <Fact>
    Public Sub Impresora_de_partes_guarda_la_impresora_elegida_y_la_muestra()
        ' La impresora PDF de cups-pdf (.ci/impresora), la unica de esta maquina.
        Interfaz.Responder("DialogForm", Sub(f) f.AcceptButton.PerformClick())
        Interfaz.Ejecutar(Sub() Programa.Form1().ImpresoraDePartesToolStripMenuItem.PerformClick())
        Assert.Equal("PDF", Interfaz.Ejecutar(Function() MySettings.Default.impresora_facturas))
        Assert.Equal("PDF", Interfaz.Ejecutar(Function() Programa.Form1().impre.Text))
    End Sub
End Class
