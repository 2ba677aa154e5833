Imports CalvaRio.My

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
        Assert.Equal("Base Datos version 1.14 - Ok", Interfaz.Ejecutar(Function() f.checkbd.Text))
        Assert.Equal("1", Interfaz.Ejecutar(Function() MySettings.Default.prueba))
        ' La conexion del propio programa abre y lee DCPR.
        Dim usuarios = Interfaz.Ejecutar(Function()
                                             f.DBCon.Open()
                                             Dim n = New MySqlCommand("SELECT COUNT(*) FROM usuarios", f.DBCon).ExecuteScalar()
                                             f.DBCon.Close()
                                             Return n
                                         End Function)
        Assert.NotNull(usuarios)
    End Sub
End Class
