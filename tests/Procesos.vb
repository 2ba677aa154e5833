Imports System.IO
Imports CalvaRio.My

''' <summary>
''' Arranques completos del programa en un proceso hijo (este mismo ensamblado lanzado con mono y
''' el nombre del paso), porque CrearBD y el registro acaban con End. Cada hijo tiene la
''' configuracion de usuario de la carpeta dada (XDG_DATA_HOME); dos hijos con la misma carpeta son
''' dos arranques seguidos del mismo usuario.
''' </summary>
Public Module Procesos

    Public Function Lanzar(ByVal config As String, ByVal ParamArray args() As String) As String
        Dim inicio As New ProcessStartInfo("mono", """" & New Uri(GetType(Procesos).Assembly.CodeBase).LocalPath & """ " & String.Join(" ", args)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = Environment.CurrentDirectory}
        inicio.EnvironmentVariables("XDG_DATA_HOME") = config
        Using p = Process.Start(inicio)
            Dim errores = p.StandardError.ReadToEndAsync()
            Dim salida = p.StandardOutput.ReadToEnd()
            If Not p.WaitForExit(180000) Then p.Kill()
            Return salida & errores.Result
        End Using
    End Function

    Public Sub Main(ByVal args() As String)
        Interfaz.Eco = True
        ' Un error del arranque (Windows Forms lo pasa a ThreadException) se escribe y el hijo acaba.
        AddHandler System.Windows.Forms.Application.ThreadException, Sub(o, e)
                                                                         Console.WriteLine("FALLO EN EL ARRANQUE: " & e.Exception.Message)
                                                                         Console.Out.Flush()
                                                                         Environment.Exit(1)
                                                                     End Sub
        Select Case args(0)
            Case "inicio-nuevo"
                ' Primer arranque: registro (se inicia la prueba), DCPR no existe y se abre CrearBD.
                Interfaz.Responder("registro", Interfaz.Pulsar("Button3"))
                Interfaz.Responder("CrearBD", Sub(f)
                                                  Dim c = CType(f, CalvaRio.CrearBD)
                                                  c.serv.Text = args(1)
                                                  c.pass.Text = args(2)
                                                  c.CheckBox1.Checked = args.Length > 3
                                                  c.Button1.PerformClick()
                                              End Sub)
            Case "prueba-acabada"
                Interfaz.Ejecutar(Sub()
                                      MySettings.Default.prueba = "1"
                                      MySettings.Default.f_prueba = Now.AddDays(-31)
                                  End Sub)
                Interfaz.Responder("registro", Sub(f)
                                                   Console.WriteLine("BOTON3: " & CType(f, CalvaRio.registro).Button3.Enabled)
                                                   f.Close()
                                               End Sub)
            Case "correo-pendiente"
                ' Prueba en curso, con un correo que no se pudo enviar.
                Interfaz.Ejecutar(Sub()
                                      MySettings.Default.prueba = "1"
                                      MySettings.Default.f_prueba = Now
                                      MySettings.Default.servidor = args(1)
                                      MySettings.Default.password = args(2)
                                      MySettings.Default.enviado_email = False
                                      MySettings.Default.email_pendiente = args(3)
                                  End Sub)
        End Select
        Interfaz.Ejecutar(Sub() MyProject.Forms.Form1.Show())
        Console.WriteLine("CORREO ENVIADO: " & Interfaz.Ejecutar(Function() MySettings.Default.enviado_email) & " PENDIENTE: " & Interfaz.Ejecutar(Function() MySettings.Default.email_pendiente))
        Console.WriteLine("FORM1 ABIERTO: " & Interfaz.Ejecutar(Function() MyProject.Forms.Form1.checkbd.Text))
        Console.Out.Flush()
        Environment.Exit(0)
    End Sub
End Module
