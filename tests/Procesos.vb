Imports System.IO
Imports CalvaRio.My

''' <summary>
''' Pasos que acaban con End (CrearBD, cerrar el registro) corren en un proceso hijo: este mismo
''' ensamblado lanzado con mono y el nombre del paso.
''' </summary>
Public Module Procesos

    Public Function Lanzar(ByVal ParamArray args() As String) As Tuple(Of String, Integer)
        Dim inicio As New ProcessStartInfo("mono", """" & New Uri(GetType(Procesos).Assembly.CodeBase).LocalPath & """ " & String.Join(" ", args)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = Environment.CurrentDirectory}
        ' Configuracion de usuario nueva para el hijo.
        inicio.EnvironmentVariables("XDG_DATA_HOME") = IO.Path.Combine(Environment.CurrentDirectory, "config-" & Guid.NewGuid().ToString("N"))
        Using p = Process.Start(inicio)
            Dim errores = p.StandardError.ReadToEndAsync()
            Dim salida = p.StandardOutput.ReadToEnd()
            If Not p.WaitForExit(180000) Then p.Kill()
            Return Tuple.Create(salida & errores.Result, p.ExitCode)
        End Using
    End Function

    Public Function Main(ByVal args() As String) As Integer
        Interfaz.Eco = True
        Select Case args(0)
            Case "inicio-nuevo"
                ' Primer arranque: registro (se inicia la prueba), DCPR no existe y se abre CrearBD.
                Interfaz.Responder("registro", Interfaz.Pulsar("Button3"))
                Interfaz.Responder("CrearBD", Sub(f)
                                       Dim c = CType(f, CalvaRio.CrearBD)
                                       c.serv.Text = args(1)
                                       c.pass.Text = args(2)
                                       If args.Length > 3 Then c.CheckBox1.Checked = True
                                       c.Button1.PerformClick()
                                   End Sub)
            Case "registro-cerrado"
                Interfaz.Responder("registro", Sub(f) f.Close())
        End Select
        Interfaz.Ejecutar(Sub() MyProject.Forms.Form1.Show())
        Console.WriteLine("FORM1 ABIERTO")
        Return 1
    End Function
End Module
