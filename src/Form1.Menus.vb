' Handles the main form's menus, tray icon and buttons, and holds helpers they share. Menu items
' drop the MySQL database and fingerprint file, open help and dialogs, and switch the window
' between visible and tray-only. Two buttons start a clock-in by passing a captured fingerprint to
' UserIdentify. VolumeSerialNumber reads a disk model through WMI and hands it to PasaANumerosH,
' which writes a machine code and a key into the registro form. Exportar writes any DataGridView
' to a semicolon-separated CSV under c:\Informes and opens it, while the shared idioma value picks
' Spanish (0) or English (1) texts.
Imports MySql.Data.MySqlClient
Imports NBioBSPCOMLib
Imports System.Data.OleDb.OleDbError
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for a confirmation code in the current language. Only when it equals the serial number
    ''' shown on the inicio form does it drop the dcpr database, delete the fingerprint file and end
    ''' the program. Any other entry shows an error and leaves everything in place.
    ''' </summary>
    Private Sub ElimiarBaseDeDatosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElimiarBaseDeDatosToolStripMenuItem.Click
        Dim numcomp As String
        Select Case idioma
            Case Is = 0
                numcomp = InputBox("Por favor introduzca el codigo de confirmacion", "Password")
            Case Is = 1
                numcomp = InputBox("Please enter the confirmation code", "Password")
        End Select
        ' The comparison is plain string equality, so case and surrounding spaces must match
        ' exactly.
        If numcomp = inicio.nserie.Text Then
            Dim comando As MySqlCommand
            ' Closes first so the Open below starts from a closed connection, whatever state an
            ' earlier handler left it in.
            If DBCon IsNot Nothing Then
                DBCon.Close()
            End If
            DBCon.Open()
            comando = New MySqlCommand()
            comando.CommandText = "Drop database dcpr;"
            comando.CommandType = CommandType.Text
            comando.Connection = DBCon
            ' ExecuteNonQuery throws if the DROP fails, so the file deletion and the success
            ' message below are reached only after the database is gone.
            comando.ExecuteNonQuery()


            ' The fingerprint store is a separate file outside MySQL, deleted only after the DROP
            ' has succeeded. With no file there is nothing to delete; a file that cannot be
            ' deleted is reported and the program ends, as the database is already gone.
            Try
                Kill("c:\infoDCPR\dcprhubc.fdb")
            Catch ex As FileNotFoundException
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                End
            End Try

            Select Case idioma
                Case Is = 0
                    MsgBox("Base de Datos y Huellas Borrada")
                Case Is = 1
                    MsgBox("Database and Fingerprints Deleted")
            End Select
            End
        Else
            Select Case idioma
                Case Is = 0
                    MsgBox("Identificacion Erronea", MsgBoxStyle.Critical)
                Case Is = 1
                    MsgBox("Identification Error", MsgBoxStyle.Critical)
            End Select

        End If
        ' Reached only on the wrong-code path, since the success path ends the program before this
        ' point.
        DBCon.Close()
    End Sub

    ''' <summary>
    ''' Queries Win32_DiskDrive and keeps the model of the first drive whose model is non-empty; if
    ''' every model is empty, modelo_disco ends up with the last drive's empty model. The return
    ''' value of PasaANumerosH is discarded; the call is made for its effect of filling the registro
    ''' form.
    ''' </summary>
    Public Sub VolumeSerialNumber()


        Dim query As New System.Management.ObjectQuery("SELECT * FROM Win32_DiskDrive")
        Dim searcher As New System.Management.ManagementObjectSearcher(query)
        Dim queryCollection As System.Management.ManagementObjectCollection
        queryCollection = searcher.Get()

        For Each m As System.Management.ManagementObject In queryCollection
            Dim colleccion As New discoduro
            colleccion.Tipo = m("InterfaceType").ToString
            colleccion.Modelo = m("Model").ToString
            modelo_disco = colleccion.Modelo
            If colleccion.Modelo <> "" Then
                Exit For
            End If


        Next
        PasaANumerosH(modelo_disco)

    End Sub
    ''' <summary>
    ''' Turns texto into hexadecimal pairs, one per character. It then derives eight numbers from
    ''' single characters of that hex string and shows them, joined by dashes, as the machine code
    ''' in registro.nmaquina. Four sums of them, in hex, form the DCPR- key in registro.Label9, and
    ''' the function returns the first 30 hex characters.
    ''' </summary>
    Function PasaANumerosH(ByVal texto As String) As String
        Dim s As String = ""
        Dim i As Long
        Dim c As String
        Dim pasados As String
        For i = 1 To Len(texto)
            ' Asc gives the character code and Hex its hex digits. Codes below 16 get a leading
            ' zero, so each character always adds exactly two characters and the positions picked
            ' below stay fixed. For "AB", s becomes "4142".
            c = Hex(Asc(Mid$(texto, i, 1)))
            If Len(c) = 1 Then c = "0" + c
            s = s & c
        Next i
        pasados = Mid$(s, 1, 30)
        Dim textob As String = s
        Dim c11 As Integer = 999
        Dim c22 As Integer = 999
        Dim c1 As Integer = 999
        Dim c2 As Integer = 999
        Dim c33 As Integer = 999
        Dim c3 As Integer = 999
        Dim c4 As Integer = 999
        Dim c5 As Integer = 999


        ' Each c value is 999 minus one digit times a factor. Val reads only decimal digits, so a
        ' hex letter A–F counts as 0, as does a position past the end of textob, where Mid$ gives
        ' "". Thus c11 ranges from 351 (digit 9) to 999. For "4142": c11 = 999 - 4*72 = 711, c1 =
        ' 999 - 4*5 = 979, and the rest stay 999 because positions 6 onward are past the end.
        c11 = c11 - Val(Mid$(textob, 1, 1)) * 72
        c22 = c22 - Val(Mid$(textob, 12, 1)) * 54
        c1 = c1 - Val(Mid$(textob, 3, 1)) * 5
        c2 = c2 - Val(Mid$(textob, 14, 1)) * 85
        c33 = c33 - Val(Mid$(textob, 25, 1)) * 13
        c3 = c3 - Val(Mid$(textob, 6, 1)) * 69
        c4 = c4 - Val(Mid$(textob, 27, 1)) * 91
        c5 = c5 - Val(Mid$(textob, 18, 1)) * 59
        registro.nmaquina.Text = c11 & "-" & c22 & "-" & c1 & "-" & c2 & "-" & c33 & "-" & c3 & "-" & c4 & "-" & c5

        ' Declared as String, so the Integer sums below are stored as text and Hex converts them
        ' back to numbers.
        Dim f1, f2, f3, f4 As String

        ' Continuing the "4142" example: f1 = 711+13 = 724, f2 = (999+15+979+11)*2 = 4008, f3 =
        ' 999+2+999+214 = 2214 and f4 = 999+2+999*7 = 7994, giving DCPR-2D4-FA8-8A6-1F3A.
        f1 = c11 + 13
        f2 = (c22 + 15 + (c1 + 11)) * 2
        f3 = c2 + 2 + (c3 + 214)
        f4 = c4 + 2 + (c5 * 7)

        registro.Label9.Text = "DCPR-" & Hex(f1) & "-" & Hex(f2) & "-" & Hex(f3) & "-" & Hex(f4)

        Return pasados
    End Function

    Private Sub AcercaDeCalvaRioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcercaDeCalvaRioToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Hides the whole form rather than minimizing it, which leaves the tray icon as the way back.
    ''' The balloon texts are among those set in idioma0.
    ''' </summary>
    Private Sub MinimizarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizarToolStripMenuItem.Click
        Me.Visible = False
        NotifyIcon1.ShowBalloonTip(30)
    End Sub

    ''' <summary>
    ''' Toggles visibility: a visible form is hidden with the balloon shown, and a hidden one is
    ''' brought back. The Restaurar tray menu item runs the same steps.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        If Me.Visible = True Then
            NotifyIcon1.ShowBalloonTip(30)
            Me.Visible = False
        Else
            Me.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the CHM help file under Resources in AppPath. A failure is logged through
    ''' gestion_de_error with the full exception text and shown with its message.
    ''' AyudaToolStripMenuItem_Click_1 has the same body and is tied to the menu item by its Handles
    ''' clause.
    ''' </summary>
    Private Sub AyudaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Help.ShowHelp(Me, AppPath & "\Resources\Ayuda VELTEVIK Retail.chm")
        Catch ex As Exception
            gestion_de_error(ex.ToString)
            MessageBox.Show(ex.Message, "Error al Cargar ayuda", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the about form modally; its texts are among those set in idioma0.
    ''' </summary>
    Private Sub AcercaDeCalvaRioToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcercaDeCalvaRioToolStripMenuItem1.Click
        acercade.ShowDialog()
    End Sub

    Private Sub AyudaToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AyudaToolStripMenuItem.Click
        Try
            Help.ShowHelp(Me, AppPath & "\Resources\Ayuda VELTEVIK Retail.chm")
        Catch ex As Exception
            gestion_de_error(ex.ToString)
            MessageBox.Show(ex.Message, "Error al Cargar ayuda", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Disables Button3 on the registro form before showing it modally, so the button is off
    ''' whenever the form is opened from this menu.
    ''' </summary>
    Private Sub RegistrarCalvaRioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegistrarCalvaRioToolStripMenuItem.Click
        registro.Button3.Enabled = False
        registro.ShowDialog()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
    End Sub

    ''' <summary>
    ''' Writes every row of datgr to a new CSV file named from the current date and time, with a
    ''' header line of column names. It then opens the file with the program Windows associates with
    ''' .csv and reports the folder. Nothing is returned to the caller.
    ''' </summary>
    Public Function Exportar(ByVal datgr As DataGridView)
        Dim archivo As String

        Dim j = datgr.RowCount
        Dim g
        g = datgr.ColumnCount


        Dim RESFECHA As String
        RESFECHA = Now.ToString

        ' Now.ToString follows the current culture; slashes and colons are replaced because
        ' Windows does not allow them in file names.
        RESFECHA = Replace(RESFECHA, "/", "-")
        RESFECHA = Replace(RESFECHA, ":", "-")
        archivo = "c:\Informes\" & "Informe" & " - " & RESFECHA & ".csv"
        Try
            ' File.OpenWrite below does not truncate an existing file, so an older, longer file
            ' with the same name would keep its tail; deleting first avoids that. A failed delete
            ' is ignored.
            File.Delete(archivo)

        Catch

        End Try

        Try
            ' MkDir fails when the folder already exists; that error is ignored so an existing
            ' folder is reused.
            MkDir("c:\informes")
        Catch
        End Try

        Dim newline


        Dim fs As Stream = File.OpenWrite(archivo)
        ' Encoding.UTF8 makes the StreamWriter put a byte-order mark at the start of the file.
        Dim writer As New StreamWriter(fs, System.Text.Encoding.UTF8)
        Dim a
        Dim v


        'recorrido de a cabeceras.
        For a = 0 To g - 1
            newline = newline & datgr.Columns(a).Name & ";"
        Next
        ' Drops the trailing ";" left by the loop, so each line has one separator fewer than there
        ' are columns.
        newline = Mid(newline, 1, newline.ToString.Length - 1)
        writer.WriteLine(newline)
        newline = Nothing

        For v = 0 To j - 1
            For a = 0 To g - 1
                ' A value holding the separator or a quote goes between quotes, its quotes doubled.
                Dim celda As String = datgr.Item(a, v).Value & ""
                If InStr(celda, ";") > 0 Or InStr(celda, """") > 0 Then celda = """" & Replace(celda, """", """""") & """"
                newline = newline & celda & ";"
            Next
            newline = Mid(newline, 1, newline.ToString.Length - 1)
            writer.WriteLine(newline)
            ' Reset so the next row starts from an empty line instead of appending to this one.
            newline = Nothing
        Next
        writer.Close()
        Try
            ' Inside the Try so that a failure to open the file is logged and shown instead of
            ' ending the export abruptly. The folder message appears only after Process.Start
            ' returns without error.
            Process.Start(archivo)

            Select Case idioma
                Case Is = 0
                    MsgBox("El informe se guardo en la carpeta 'C:\Informes'")
                Case Is = 1
                    MsgBox("The report was saved in the folder 'C:\Informes'")
            End Select
        Catch ex As Exception
            gestion_de_error(ex.ToString)
            MsgBox(ex.Message, MsgBoxStyle.Critical, ex.Source)
        End Try
    End Function

    Private Sub BindingSource1_CurrentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ReportViewer2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub


    Private Sub reportDocument1_InitReport(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Clears the result box and sets tipo to "Fichaje" before capturing a fingerprint with
    ''' NSDK.NSDK_GetHuella. The captured string is then passed to UserIdentify, so tipo already
    ''' holds "Fichaje" while it runs. The tray menu's MarcarFichaje item runs the same steps.
    ''' </summary>
    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        textcompro.Text = ""
        tipo = "Fichaje"
        Dim huellatomada As String = NSDK.NSDK_GetHuella()
        UserIdentify(huellatomada)
    End Sub

    Private Sub Button2_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Fills the incident list through llenarincidencias before listinci is shown modally, so
        ' the dialog is filled when it appears; the tray menu's MarcarIncidencia item does the
        ' same.
        Call llenarincidencias()
        listinci.ShowDialog()
    End Sub

    Private Sub RestaurarCalvaRioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestaurarCalvaRioToolStripMenuItem.Click
        If Me.Visible = True Then
            NotifyIcon1.ShowBalloonTip(30)
            Me.Visible = False
        Else
            Me.Visible = True
        End If
    End Sub

    Private Sub MarcarFichajeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarcarFichajeToolStripMenuItem.Click
        textcompro.Text = ""
        tipo = "Fichaje"
        Dim huellatomada As String = NSDK.NSDK_GetHuella()
        UserIdentify(huellatomada)
    End Sub

    Private Sub MarcarIncidenciaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarcarIncidenciaToolStripMenuItem.Click
        Call llenarincidencias()
        listinci.ShowDialog()
    End Sub

    Private Sub ArchivoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArchivoToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Switches to English by ticking only Ingles, storing idioma = 1, writing it to
    ''' c:\infoDCPR\idiomadcpr.dp and applying the texts through idioma1. The file is opened without
    ''' truncation, which suffices while a single digit overwrites a single digit. Write errors are
    ''' ignored, so the language still changes for this session.
    ''' </summary>
    Private Sub InglesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InglesToolStripMenuItem.Click
        EspañolToolStripMenuItem.CheckState = CheckState.Unchecked
        InglesToolStripMenuItem.CheckState = CheckState.Checked
        Try
            idioma = 1
            Dim path As String = "c:\infoDCPR\idiomadcpr.dp"
            Dim fs As FileStream = File.Open(path, FileMode.OpenOrCreate, FileAccess.Write)
            Dim sw As New StreamWriter(fs)
            sw.Write(idioma)
            sw.Close()
        Catch
        End Try
        Call idioma1()
    End Sub

    ''' <summary>
    ''' Sets the Spanish texts on this form's menus, buttons and labels. It also sets them on the
    ''' controls of each other form named in the With blocks, on the tray menu and on the tray
    ''' balloon.
    ''' </summary>
    Private Sub idioma0()

        ArchivoToolStripMenuItem.Text = "Archivo"
        MinimizarToolStripMenuItem.Text = "Minimizar a Icono"
        UsuariosToolStripMenuItem.Text = "Usuarios"
        AltaDeUsuarioToolStripMenuItem.Text = "Nuevo Usuario"
        FicharToolStripMenuItem.Text = "Nuevo Fichaje de Usuario"
        ListadoDeUsuariosToolStripMenuItem.Text = "Lista de Usuarios"
        ComprobacionDeHuellasToolStripMenuItem.Text = "Comprobar huella de Usuarios"
        RegistrarIncidenciaToolStripMenuItem.Text = "Añadir Incidencia"
        DepartamentosToolStripMenuItem.Text = "Departamentos"
        DepartametosToolStripMenuItem.Text = "Departamentos"
        SeccionesToolStripMenuItem.Text = "Secciones"
        FichajesToolStripMenuItem.Text = "Fichajes"
        ListadoDeFichaesToolStripMenuItem.Text = "Listado de Fichajes"
        ListadoDeFichajesEmparejadosToolStripMenuItem.Text = "Listado de Fichajes Emparejados"
        EmpleadosTrabajandoActualmenteToolStripMenuItem.Text = "Empleados Actualmente Trabajando"
        BaseDeDatosToolStripMenuItem.Text = "Base de Datos"
        CrearBaseDeDatosToolStripMenuItem.Text = "Crear Base de Datos"
        ElimiarBaseDeDatosToolStripMenuItem.Text = "Eliminar Base de Datos"
        IncidenciasToolStripMenuItem.Text = "Incidencias"
        TiposDeIncidenciaToolStripMenuItem.Text = "Tipo de Incidencias"
        ListadoDeIncidenciasToolStripMenuItem.Text = "Listado de Incidencia"
        EmpleadosEnIncidenciaAcToolStripMenuItem.Text = "Empleados en Incidencia Actualmente"
        HorariosToolStripMenuItem.Text = "Horarios"
        NuevoHorarioToolStripMenuItem.Text = "Nuevo Horario"
        ListadoDeHorariosToolStripMenuItem.Text = "Lista de Horarios"
        AcercaDeCalvaRioToolStripMenuItem1.Text = "Acerca de VELTEVIK Retail"
        AyudaToolStripMenuItem.Text = "Ayuda"
        RegistrarCalvaRioToolStripMenuItem.Text = "Registrar VELTEVIK Retail"
        IdiomaToolStripMenuItem.Text = "Idioma"
        EspañolToolStripMenuItem.Text = "Español"
        InglesToolStripMenuItem.Text = "Ingles"
        Button1.Text = "Nuevo Fichaje"
        Button2.Text = "Nueva Incidencia"
        GroupBox1.Text = "Comprobacion de Huellas"
        Label1.Text = "Codigo de Usuario"
        Label2.Text = "Nombre de Usuario"

        With altausuario
            .Label1.Text = "Codigo"
            .Label2.Text = "Nombre"
            .Label3.Text = "Apellido"
            .Label4.Text = "Telefono"
            .Label5.Text = "Fecha Alta"
            .Label7.Text = "Año de nacimiento"
            .Label8.Text = "Cargo"
            .Label9.Text = "Informacion Extra"
            .Label10.Text = "Departamento"
            .Label11.Text = "Seccion"
            .Label12.Text = "Horario"
            .CheckBox1.Text = "Activo"
            .Button1.Text = "Tomar Huella Dactilar"
            .Label13.Text = "No se podra guardar hasta haber tomado la huella del empleado o cancelado su operacion."
            .Button2.Text = "Guardar Usuario"
            .Button3.Text = "Cancelar"
        End With

        With listusu
            .Label1.Text = "Codigo"
            .Label2.Text = "Nombre"
            .Label3.Text = "Apellido"
            .Label4.Text = "Telefono"
            .Label5.Text = "Fecha Alta"
            .Label7.Text = "Año nacimiento"
            .Label8.Text = "Cargo"
            .Label9.Text = "Informacion Extra"
            .Label10.Text = "Departamento"
            .Label11.Text = "Seccion"
            .Label12.Text = "Horario"
            .Activo.Text = "Activo"
            .modi.Text = "Modificar Usuario"
            .guar.Text = "Guardar Usuario"
            .Button1.Text = "Cancelar"
        End With
        With listinci
            .Text = "Registrar Incidencia"
            .Label1.Text = "Incidencia"
            .Button1.Text = "Aceptar"
            .Button2.Text = "Cancelar"
        End With

        With departamentos
            .Text = "Departamentos"
            .Label1.Text = "Codigo de Departamento"
            .Label2.Text = "Descripcion de Departamento"
            .Button1.Text = "Añadir"
            .Label4.Text = "Codigo de Departamento"
            .Label3.Text = "Descripcion de Departamento"
            .guardep.Text = "Modificar Departamento"
        End With

        With secciones
            .Text = "Secciones"
            .Label1.Text = "Departamento"
            .Label2.Text = "Codigo de Seccion"
            .Label3.Text = "Decripcion de Seccion"
            .Button1.Text = "Añadir"
            .Label6.Text = "Departamento"
            .Label5.Text = "Codigo de Seccion"
            .Label4.Text = "Descripcion de Seccion"
            .guarsec.Text = "Modificar Seccion"
        End With

        With listfich
            .Text = "Listado de Fichajes"
            .Label1.Text = "Mostrar Fichajes de"
            .Label2.Text = "Desde el"
            .Label3.Text = "Hasta el"
            .Button1.Text = "Buscar"
            .Button2.Text = "Exportar a Excel"
        End With

        With fichemp
            .Text = "Listado de Fichajes Emparejados"
            .Label1.Text = "Mostrar Fichajes de"
            .Label2.Text = "Desde el"
            .Label3.Text = "Hasta el"
            .Button1.Text = "Buscar"
            .Button2.Text = "Exportar a Excel"
            .thoras.Text = "Total Horas Trabajadas:"
            .tretraso.Text = "Total Horas perdidas del horario:"
            .tanticipo.Text = "Total Horas Añadidas al Horario:"
        End With

        With empleact
            .Label1.Text = "Empleados Trabajando Actualemente"
            .Label2.Text = "Empleados Ausentes Actualmente"
            .Button1.Text = "Actualizar"
            .Button2.Text = "Cerrar"
        End With
        With CrearBD
            .Text = "Crear Base de Datos"
            .Label1.Text = "Servidor"
            .Button1.Text = "Crear BD"
        End With

        With tipoinici
            .Text = "Tipos de Incidencia"
            .Label1.Text = "Tipo Nº"
            .Label2.Text = "Descripcion"
            .Button1.Text = "Guardar"
            .Button2.Text = "Cancelar"
        End With

        With Listadoinci
            .Text = "Listado de Incidencias"
            .Label1.Text = "Mostrar Incidencias de"
            .Label2.Text = "Desde el"
            .Label3.Text = "Hasta el"
            .Button1.Text = "Buscar"
            .Button2.Text = "Exportar a Excel"
            .thoras.Text = "Total Horas en Incidencias"
        End With
        With empleinci
            .Text = "Empleados en Incidencia Actualmente"
            .Label1.Text = "Empleado - Incidencia"
            .Button1.Text = "Actualizar"
            .Button2.Text = "Cerrar"
        End With

        With Nhorario
            .Text = "Nuevo Horario"
            .Label1.Text = "Horario Nº"
            .Label2.Text = "Lunes"
            .Label3.Text = "Martes"
            .Label4.Text = "Miercoles"
            .Label5.Text = "Jueves"
            .Label6.Text = "Viernes"
            .Label7.Text = "Sabado"
            .Label8.Text = "Domingo"
            .Label9.Text = "Primera Entrada"
            .Label10.Text = "Primera Salida"
            .Label12.Text = "Segunda Entrada"
            .Label11.Text = "Segunda Salida"
            .Label13.Text = "Dia Laborable"
            .Button1.Text = "Guardar"
            .Button2.Text = "Cancelar"
        End With

        With listhorarios
            .Text = "Listado de Horarios"
            .Label13.Text = "Horario Nº"
            .Label2.Text = "Lunes"
            .Label3.Text = "Martes"
            .Label4.Text = "Miercoles"
            .Label5.Text = "Jueves"
            .Label6.Text = "Viernes"
            .Label7.Text = "Sabado"
            .Label8.Text = "Domingo"
            .Label9.Text = "Primera Entrada"
            .Label10.Text = "Primera Salida"
            .Label12.Text = "Segunda Entrada"
            .Label11.Text = "Segunda Salida"
            .Label14.Text = "Dia Laborable"
            .GroupBox1.Text = "Seleccione"
            .Label15.Text = "Seleccione Horario"
            .Button5.Text = "Siguiente"
            .GroupBox2.Text = "Informacion del Horario"
            .Button2.Text = "Guardar Cambios"
            .Button4.Text = "Atras"
            .Button3.Text = "Cancelar"
        End With

        With acercade
            .Label1.Text = "Velnenix Control de Presencia Retail"
            .Label8.Text = "Nº de Serie VELTEVIK Retail:"
            .Label6.Text = "Todos los Derechos Registrados por VelneNix Biometria  ©  2009"
            .Button1.Text = "Cerrar"
        End With

        ' Texts for the tray menu and for the balloon shown when the form is hidden from the menu
        ' or by a double click on the icon.
        RestaurarCalvaRioToolStripMenuItem.Text = "Restaurar / Ocultar VELTEVIK Retail"
        MarcarFichajeToolStripMenuItem.Text = "Añadir Nuevo Fichaje"
        MarcarIncidenciaToolStripMenuItem.Text = "Añadir Nueva Incidencia"
        NotifyIcon1.BalloonTipText = "Haga doble click en el icono para restaurar VELTEVIK Retail"
        NotifyIcon1.BalloonTipTitle = "VELTEVIK Retail se minimizo"


    End Sub

End Class
