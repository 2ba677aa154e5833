Imports System.IO
Imports CalvaRio.My

''' <summary>
''' El programa como lo arranca un usuario, una vez para todas las pruebas (la configuracion de
''' usuario es nueva: .ci/test da un XDG_DATA_HOME vacio): una carpeta de trabajo nueva, DCPR
''' borrada y creada de nuevo por CrearBD en un proceso hijo (que acaba con
''' End), y Form1 abierto con la configuracion recien puesta, pasando por el registro y el
''' periodo de prueba.
''' </summary>
Public Class Programa
    Public Shared ReadOnly Servidor As String = If(Environment.GetEnvironmentVariable("CALVARIO_DB_SERVIDOR"), "127.0.0.1")
    Public Shared ReadOnly Clave As String = If(Environment.GetEnvironmentVariable("CALVARIO_DB_PASSWORD"), "calvario")
    Public Shared ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "calvario-pruebas-" & Process.GetCurrentProcess().Id)

    Public SalidaCrearBD As String
    ''' <summary>La configuracion de usuario del primer arranque (la del proceso hijo).</summary>
    Public Shared ReadOnly ConfigPrimerArranque As String = Path.Combine(Carpeta, "config-primer-arranque")

    Public Sub New()
        Directory.CreateDirectory(Carpeta)
        Environment.CurrentDirectory = Carpeta
        Sql("DROP DATABASE IF EXISTS DCPR")
        SalidaCrearBD = Procesos.Lanzar(ConfigPrimerArranque, "inicio-nuevo", Servidor, Clave)
        If Sql("SHOW DATABASES LIKE 'dcpr'").Rows.Count = 0 Then Throw New Exception("CrearBD no creo DCPR:" & vbLf & SalidaCrearBD)
        ' Las tablas de avisos de error del sustituto (stubs/licencias), como hace .ci/mariadb.
        Sql(File.ReadAllText(Path.Combine(Path.GetDirectoryName(New Uri(GetType(Programa).Assembly.CodeBase).LocalPath), "tablas.sql")))
        Interfaz.Ejecutar(Sub()
                              ' Lo que el usuario escribio en CrearBD (el hijo lo guardo en su propia configuracion).
                              MySettings.Default.servidor = Servidor
                              MySettings.Default.password = Clave
                              MySettings.Default.Save()
                          End Sub)
        Interfaz.Responder("registro", Interfaz.Pulsar("Button3"))
        Interfaz.Ejecutar(Sub() MyProject.Forms.Form1.Show())
    End Sub

    ''' <summary>Una consulta directa a MariaDB (en DCPR si existe) para comprobar lo que el programa escribio; los valores van en @0, @1...</summary>
    Public Shared Function Sql(ByVal consulta As String, ByVal ParamArray valores() As Object) As DataTable
        Using con As New MySqlConnection("server=" & Servidor & ";uid=root;password=" & Clave)
            con.Open()
            If New MySqlCommand("SHOW DATABASES LIKE 'dcpr'", con).ExecuteScalar() IsNot Nothing Then con.ChangeDatabase("DCPR")
            Dim orden As New MySqlCommand(consulta, con)
            For i = 0 To valores.Length - 1
                orden.Parameters.AddWithValue("@" & i, valores(i))
            Next
            Dim tabla As New DataTable
            tabla.Load(orden.ExecuteReader())
            Return tabla
        End Using
    End Function

    Public Shared Function Form1() As CalvaRio.Form1
        Return Interfaz.Ejecutar(Function() MyProject.Forms.Form1)
    End Function
End Class

<CollectionDefinition("Programa")>
Public Class ColeccionPrograma
    Implements ICollectionFixture(Of Programa)
End Class
