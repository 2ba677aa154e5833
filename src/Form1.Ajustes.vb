Imports System.Management
Imports MySql.Data.MySqlClient
Imports NBioBSPCOMLib
Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PaperKind
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets English captions on this form's menus, buttons and labels, and on the controls of the
    ''' other windows it reaches through their names (user entry, lists, departments, sections,
    ''' schedules, about and start screens), plus the tray icon's menu and balloon texts. The
    ''' captions are fixed strings set one by one; the existing items in each control are not
    ''' changed. Some controls in a window get the same caption as their paired control, because two
    ''' panels in it show the same fields.
    ''' </summary>
    Private Sub idioma1()
        ArchivoToolStripMenuItem.Text = "Files"
        MinimizarToolStripMenuItem.Text = "Minimize to Icon"
        UsuariosToolStripMenuItem.Text = "Users"
        AltaDeUsuarioToolStripMenuItem.Text = "New User"
        FicharToolStripMenuItem.Text = "Add User Check in"
        ListadoDeUsuariosToolStripMenuItem.Text = "User List"
        ComprobacionDeHuellasToolStripMenuItem.Text = "Check User Fingerprints"
        RegistrarIncidenciaToolStripMenuItem.Text = "Add User Incidence"
        DepartamentosToolStripMenuItem.Text = "Departments"
        DepartametosToolStripMenuItem.Text = "Departments"
        SeccionesToolStripMenuItem.Text = "Sections"
        FichajesToolStripMenuItem.Text = "Check in List"
        ListadoDeFichaesToolStripMenuItem.Text = "Users Check in List"
        ListadoDeFichajesEmparejadosToolStripMenuItem.Text = "Users Check in Paired List"
        EmpleadosTrabajandoActualmenteToolStripMenuItem.Text = "Users Actually Working"
        BaseDeDatosToolStripMenuItem.Text = "Database"
        CrearBaseDeDatosToolStripMenuItem.Text = "Build the Database"
        ElimiarBaseDeDatosToolStripMenuItem.Text = "Delete the Database"
        IncidenciasToolStripMenuItem.Text = "Incidences"
        TiposDeIncidenciaToolStripMenuItem.Text = "Types of Incidences"
        ListadoDeIncidenciasToolStripMenuItem.Text = "Users Incidences List"
        EmpleadosEnIncidenciaAcToolStripMenuItem.Text = "Users in Incidence Actually"
        HorariosToolStripMenuItem.Text = "Schedule"
        NuevoHorarioToolStripMenuItem.Text = "New Schedule"
        ListadoDeHorariosToolStripMenuItem.Text = "List Scheduling"
        AcercaDeCalvaRioToolStripMenuItem1.Text = "About VELTEVIK Retail"
        AyudaToolStripMenuItem.Text = "Help"
        RegistrarCalvaRioToolStripMenuItem.Text = "Register VELTEVIK Retail"
        IdiomaToolStripMenuItem.Text = "Languaje"
        EspañolToolStripMenuItem.Text = "Spanish"
        InglesToolStripMenuItem.Text = "English"
        Button1.Text = "Add User Check in"
        Button2.Text = "Add User Incidence"
        GroupBox1.Text = "Check User Fingerprints"
        Label1.Text = "User Code"
        Label2.Text = "User Name"

        ' A With block for each window keeps the assignments grouped by form. Each caption is
        ' applied immediately, so a window that is already open shows the new text at once.
        With altausuario
            .Label1.Text = "User Code"
            .Label2.Text = "User Name"
            .Label3.Text = "last name"
            .Label4.Text = "Telephone"
            .Label5.Text = "Date From"
            .Label7.Text = "Birth year"
            .Label8.Text = "Position"
            .Label9.Text = "Extra Information"
            .Label10.Text = "Department"
            .Label11.Text = "Section"
            .Label12.Text = "Schedule"
            .CheckBox1.Text = "Active"
            .Button1.Text = "Take Fingerprint"
            .Label13.Text = "Can not save until you have taken the track of the employee or terminated its operation."
            .Button2.Text = "Save User"
            .Button3.Text = "Cancel"
        End With
        ' The user list window repeats the user entry labels because it edits the same fields.
        ' Here Modify and Save get their own captions.
        With listusu
            .Label1.Text = "User Code"
            .Label2.Text = "User Name"
            .Label3.Text = "last name"
            .Label4.Text = "Telephone"
            .Label5.Text = "Date From"
            .Label7.Text = "Birth year"
            .Label8.Text = "Position"
            .Label9.Text = "Extra Information"
            .Label10.Text = "Department"
            .Label11.Text = "Section"
            .Label12.Text = "Schedule"
            .Activo.Text = "Active"
            .Button1.Text = "Take Fingerprint"
            .modi.Text = "Modify User"
            .guar.Text = "Save User"
            .Button1.Text = "Cancel"
        End With
        With listinci
            .Text = "Add User Incidence"
            .Label1.Text = "Incidence"
            .Button1.Text = "Ok"
            .Button2.Text = "Cancel"
        End With
        With departamentos
            .Text = "Departments"
            .Label1.Text = "Department Code"
            .Label2.Text = "Department Description"
            .Button1.Text = "Add"
            .Label4.Text = "Department Code"
            .Label3.Text = "Department Description"
            .guardep.Text = "Modify Department"
        End With
        With secciones
            .Text = "Sections"
            .Label1.Text = "Department"
            .Label2.Text = "Section Code"
            .Label3.Text = "Section Description"
            .Button1.Text = "Add"
            .Label6.Text = "Department"
            .Label5.Text = "Section Code"
            .Label4.Text = "Section Description"
            .guarsec.Text = "Modify Section"
        End With
        ' The plain check-in list and the paired list share their filter captions. Only the paired
        ' list also has totals for hours worked, lost time and overtime.
        With listfich
            .Text = "Users Check in List"
            .Label1.Text = "Show Check in of"
            .Label2.Text = "From day"
            .Label3.Text = "To day"
            .Button1.Text = "Search"
            .Button2.Text = "Export to Excel"
        End With
        With fichemp
            .Text = "Users Check in Paired List"
            .Label1.Text = "Show Check in of"
            .Label2.Text = "From day"
            .Label3.Text = "To day"
            .Button1.Text = "Search"
            .Button2.Text = "Export to Excel"
            .thoras.Text = "Total Hours Worked:"
            .tretraso.Text = "Total Hours Lost Time:"
            .tanticipo.Text = "Total Overtime:"
        End With
        With empleact
            .Label1.Text = "Users Working"
            .Label2.Text = "Users Absent"
            .Button1.Text = "Update"
            .Button2.Text = "Close"
        End With
        With CrearBD
            .Text = "Build Database"
            .Label1.Text = "Server"
            .Button1.Text = "Build DB"
        End With
        With tipoinici
            .Text = "Types of Incidence"
            .Label1.Text = "Type #"
            .Label2.Text = "Description"
            .Button1.Text = "Save"
            .Button2.Text = "Cancel"
        End With
        With Listadoinci
            .Text = "Users Incidences List"
            .Label1.Text = "Show Incidences of"
            .Label2.Text = "From day"
            .Label3.Text = "To day"
            .Button1.Text = "Search"
            .Button2.Text = "Export to Excel"
            .thoras.Text = "Total Hours in Incidence"
        End With
        With empleinci
            .Text = "Users in Incidence Actually"
            .Label1.Text = "User - Incidence"
            .Button1.Text = "Update"
            .Button2.Text = "Close"
        End With
        ' The new schedule and schedule list windows use different label numbers for the same
        ' fields. For example, Schedule # is Label1 here but Label13 in listhorarios, and Business
        ' Day is Label13 here but Label14 there, so each window is mapped on its own.
        With Nhorario
            .Text = "New Schedule"
            .Label1.Text = "Schedule #"
            .Label2.Text = "Monday"
            .Label3.Text = "Tuesday"
            .Label4.Text = "Wednesday"
            .Label5.Text = "Thursday"
            .Label6.Text = "Friday"
            .Label7.Text = "Sathurday"
            .Label8.Text = "Sunday"
            .Label9.Text = "First Entry"
            .Label10.Text = "First Exit"
            .Label12.Text = "Second Entry"
            .Label11.Text = "Second Exit"
            .Label13.Text = "Business Day"
            .Button1.Text = "Save"
            .Button2.Text = "Cancel"
        End With
        With listhorarios
            .Text = "Schedule List"
            .Label13.Text = "Schedule #"
            .Label2.Text = "Monday"
            .Label3.Text = "Tuesday"
            .Label4.Text = "Wednesday"
            .Label5.Text = "Thursday"
            .Label6.Text = "Friday"
            .Label7.Text = "Sathurday"
            .Label8.Text = "Sunday"
            .Label9.Text = "First Entry"
            .Label10.Text = "First Exit"
            .Label12.Text = "Second Entry"
            .Label11.Text = "Second Exit"
            .Label14.Text = "Business Day"
            .GroupBox1.Text = "Select"
            .Label15.Text = "Select Schedule"
            .Button5.Text = "Next"
            .GroupBox2.Text = "Schedule Info"
            .Button2.Text = "Save Changes"
            .Button4.Text = "Back"
            .Button3.Text = "Cancel"
        End With
        With acercade
            .Label1.Text = "VELTEVIK Retail - Time and Attendance"
            .Label8.Text = "VELTEVIK Retail´s Serial #:"
            .Label6.Text = "All rights reserved © 2009 by VelneNix Biometry"
            .Button1.Text = "Close"
        End With
        With inicio
            .Label2.Text = "Registered to"
            .Label4.Text = "Machine Number"
            .Label6.Text = "Serial Number"
            .Label9.Text = "All rights reserved © 2009 by VelneNix Biometry"
        End With
        ' The tray icon's menu and balloon texts are set too, so a minimized window shows its
        ' notice in the chosen language.
        RestaurarCalvaRioToolStripMenuItem.Text = "Restore / Hide VELTEVIK Retail"
        MarcarFichajeToolStripMenuItem.Text = "Add New User Check in"
        MarcarIncidenciaToolStripMenuItem.Text = "Add New User Incidence"
        NotifyIcon1.BalloonTipText = "Double click on the icon to restore VELTEVIK Retail"
        NotifyIcon1.BalloonTipTitle = "VELTEVIK Retail was minimized"
    End Sub

    ''' <summary>
    ''' Switches to Spanish. The menu check marks are set first, so exactly one language shows as
    ''' checked even if saving the choice fails below.
    ''' </summary>
    Private Sub EspañolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EspañolToolStripMenuItem.Click
        EspañolToolStripMenuItem.CheckState = CheckState.Checked
        InglesToolStripMenuItem.CheckState = CheckState.Unchecked

        Try

            ' idioma is the form-wide language code. The list fillers read it in Select Case
            ' idioma, where 0 gives the Spanish placeholder items and 1 gives the English ones.
            idioma = 0
            Dim fs As FileStream
            Dim fic_doc As String
            fic_doc = "c:\infoDCPR\idiomadcpr.dp"
            ' OpenOrCreate with Write access does not truncate, so the single character written
            ' overwrites only the start of any existing content.
            fs = File.Open(fic_doc, FileMode.OpenOrCreate, FileAccess.Write)
            Dim sw As New StreamWriter(fs)
            ' The number is written as text, so the file holds the digit 0.
            sw.Write(idioma)
            sw.Close()
        Catch

        End Try
        ' Any file error is swallowed by the empty Catch. The captions still change for this
        ' session even if the choice was not stored.
        idioma0()

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Label2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub ToolStripProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripProgressBar1.Click

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    Private Sub CopiaDeSeguridadDeLaBaseDeDatosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopiaDeSeguridadDeLaBaseDeDatosToolStripMenuItem.Click
        ' ShowDialog blocks until the backup window is closed.
        copia.ShowDialog()
    End Sub

    Private Sub ListadoDeFichajesTotalesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListadoDeFichajesTotalesToolStripMenuItem.Click
        fichtotal.ShowDialog()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

    End Sub

    ''' <summary>
    ''' Reads fingers continuously on the UI thread, so the window stays responsive only through the
    ''' Application.DoEvents calls. It polls objDevice.CheckFinger until a finger is present,
    ''' identifies it, and then uses Timer3 as a cooldown before the next read.
    ''' </summary>
    Private Sub lector_continuo()

        ' The flag is reset on entry, so a stop requested in an earlier run does not end this one
        ' immediately.
        CancelCapture = False


        ' CancelCapture is checked by both loops, so a stop request from CheckBox1_CheckedChanged
        ' ends the outer loop even while the inner loop is waiting for a finger.
        While CancelCapture = False
            Dim huella As String

            ' Desmarcar CheckBox1 pone CancelCapture y el bucle acaba sin tomar otro dedo.
            While objDevice.CheckFinger = 0 And CancelCapture = False
                Application.DoEvents()
            End While
            ' A read happens only when a finger is present and Timer3 is off. CancelCapture is
            ' tested again because the wait loop also exits when capture is cancelled.
            If Timer3.Enabled = False And CancelCapture = False Then

                textcompro.Text = ""
                ' tipo is form state that decides what happens after identification. Other
                ' handlers set it to other values, such as Comprobacion, so each capture here sets
                ' it again.
                tipo = "Fichaje"

                ' The captured print is handed straight to UserIdentify, which records the
                ' check-in according to tipo.
                huella = NSDK.NSDK_GetHuella
                Me.UserIdentify(huella)
                ' Starting Timer3 opens the cooldown. Until Timer3_Tick disables it, a finger left
                ' on the reader is not read again.
                Timer3.Enabled = True
            Else
                ' Mientras Timer3 cuenta, la ventana (y el propio Timer3) sigue atendida.
                Application.DoEvents()
            End If

        End While

    End Sub

    ''' <summary>
    ''' Keeps the reader setting in three places in step: the form's checkbox, the configuracion
    ''' window's CheckBox2 and the saved setting Hamster2.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        ' Save persists the value, so the choice survives a restart.
        My.Settings.Hamster2 = Me.CheckBox1.CheckState
        configuracion.CheckBox2.CheckState = Me.CheckBox1.CheckState
        My.Settings.Save()
        If CheckBox1.Checked = True Then
            ' El bucle del lector empieza al acabar el evento en curso (Form1_Load, el Guardar de
            ' configuracion), asi la ventana se muestra y el dialogo se cierra.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.iniciar_bar))
        Else
            ' Only sets the flag. lector_continuo notices it at its next loop check and returns.
            CancelCapture = True
        End If

    End Sub

    ''' <summary>
    ''' The database path is copied into the dialog before it opens, so the dialog shows the stored
    ''' value.
    ''' </summary>
    Private Sub ConfiguracionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfiguracionToolStripMenuItem1.Click
        configuracion.ruta_bd_h.Text = My.Settings.ruta_bd_h
        ' On OK, the dialog's checkbox state is copied back. This raises CheckBox1_CheckedChanged
        ' only when the state actually changes.
        If configuracion.ShowDialog() = DialogResult.OK Then CheckBox1.CheckState = configuracion.CheckBox2.CheckState
    End Sub

    ''' <summary>
    ''' Stores new access codes. pass_Ad and pass_usu are the values Button3_Click_1 compares logins
    ''' against, so they are refreshed here together with the saved settings.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' And evaluates both comparisons, and both must be true. If either fails, nothing is saved
        ' and the boxes keep their text.
        If pwa1.Text = pwa2.Text And pwy1.Text = pwu2.Text Then
            My.Settings.cod_usu = Me.pwu2.Text
            My.Settings.cod_Admin = Me.pwa1.Text
            My.Settings.Save()
            pass_Ad.Text = Me.pwa2.Text
            pass_usu.Text = Me.pwu2.Text
            GroupBox3.Visible = False
            MsgBox("Memorizado")
        Else
            MsgBox("Los passwords no coinciden")
        End If
    End Sub

    ''' <summary>
    ''' Locks the program: the database, user list and configuration menus and the whole menu bar
    ''' are disabled, and the login group GroupBox2 is shown in place of GroupBox4.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        BaseDeDatosToolStripMenuItem.Enabled = False
        ListadoDeUsuariosToolStripMenuItem.Enabled = False
        ConfiguracionToolStripMenuItem.Enabled = False
        MenuStrip1.Enabled = False
        GroupBox2.Visible = True
        GroupBox4.Visible = False
        est_Sis.Text = "Sistema Bloqueado"
    End Sub

    ''' <summary>
    ''' Unlocks the program after Button5_Click. Rb1 chooses an administrator login, and otherwise a
    ''' user login is checked.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Rb1.Checked = True Then
            ' An administrator gets every menu item that Button5_Click disabled re-enabled. The
            ' typed code is cleared only on success.
            If pass_usu_Ad.Text = pass_Ad.Text Then
                MenuStrip1.Enabled = True
                ConfiguracionToolStripMenuItem.Enabled = True
                BaseDeDatosToolStripMenuItem.Enabled = True
                ListadoDeUsuariosToolStripMenuItem.Enabled = True
                est_Sis.Text = "Sistema de Administrador"
                pass_usu_Ad.Text = ""
                id.Text = "Administrador"
                GroupBox2.Visible = False
                GroupBox4.Visible = True
            Else
                MsgBox("Codigo de Adminstrador erroneo")
            End If
        Else
            ' A user gets the menu bar back, but the database, user list and configuration items
            ' stay disabled.
            If pass_usu_Ad.Text = pass_usu.Text Then
                MenuStrip1.Enabled = True
                BaseDeDatosToolStripMenuItem.Enabled = False
                ListadoDeUsuariosToolStripMenuItem.Enabled = False
                ConfiguracionToolStripMenuItem.Enabled = False
                est_Sis.Text = "Sistema de Usuario"
                id.Text = "Usuario"
                GroupBox2.Visible = False
                GroupBox4.Visible = True
                pass_usu_Ad.Text = ""
            Else
                MsgBox("Codigo de Usuario erroneo")
            End If
        End If

    End Sub

    Private Sub ConsolaToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the console only if the typed code equals a value built from the current date and
    ''' hour. Because the hour is part of it, the expected code changes every hour.
    ''' </summary>
    Private Sub ToolStripSplitButton1_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSplitButton1.ButtonClick
        Dim clave, tiempo As String
        Dim encp As Integer
        tiempo = Now.Date & Now.Hour
        tiempo = Replace(tiempo, "/", "")
        tiempo = Hex(tiempo)
        ' The prompt text depends on idioma: 0 shows the Spanish prompt and 1 the English one.
        Select Case idioma

            Case 0
                clave = InputBox("Por favor introduzca el codigo de acceso a la Consola." & vbCrLf & "Solicitelo a Velnenix si no lo tiene.", "Codigo de Acceso a Consola")

            Case 1
                clave = InputBox("Please enter the confirmation code", "Password")
        End Select

        ' clave is compared as text against the value built above. The console log is seeded with
        ' two time-stamped lines before the window opens.
        If clave = tiempo Then
            consola.TextBox2.Text = Now.ToString & " -> Consola Iniciada"
            consola.TextBox2.Text = consola.TextBox2.Text & vbCrLf & Now.ToString & " -> Esperando comando..."
            consola.ShowDialog()
        Else
            MsgBox("Codigo de Acceso a Consola Erroneo")
        End If
    End Sub

    ''' <summary>
    ''' Ends the cooldown started in lector_continuo. Starting from 0, three ticks raise tiempo to 3
    ''' and the fourth tick disables Timer3 and resets it to 0, so the cooldown lasts four
    ''' intervals.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If tiempo = 3 Then
            Timer3.Enabled = False
            tiempo = 0
        Else
            tiempo = tiempo + 1
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The user and incidence lists are filled before the modal window opens, because ShowDialog
    ''' blocks until it is closed.
    ''' </summary>
    Private Sub FichajesEIncidenciasManualesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FichajesEIncidenciasManualesToolStripMenuItem.Click
        llenarusuarios()
        llenarincidencias()
        fich_man.ShowDialog()
    End Sub

    ''' <summary>
    ''' Whatever the input box returns is saved as the licence ID and persisted at once.
    ''' </summary>
    Private Sub IntroducirLaIDDeLicenciaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntroducirLaIDDeLicenciaToolStripMenuItem.Click
        My.Settings.ID_licencia = InputBox("Solicitelo a Velnenix." & vbCrLf & "Su ID de Licencia le conectara con nuestra 'Area Privada'.", "Introducir su ID de Licencia")
        My.Settings.Save()
    End Sub

    Private Sub NotificarDeUnErrorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificarDeUnErrorToolStripMenuItem.Click
        Dim err_des As String

        err_des = InputBox("Describa por favor que operacion estaba realizando cuando aparecio el error." & vbCrLf & "Describanos que Error le aparecio. " & vbCrLf & "Su error quedará archivado en nuestra 'Area Privada', podra acceder para ver su evolucion.", "Notificar un Error")


        ' The typed description is passed on unchanged to gestion_de_error.
        gestion_de_error(err_des)

    End Sub

    ''' <summary>
    ''' The working-users data is loaded first, then shown in the modal window.
    ''' </summary>
    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        empleadostrabajando()
        empleact.ShowDialog()

    End Sub

    ''' <summary>
    ''' Same order as Button6_Click_1, but for users currently in an incidence.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        empleadosincidencia()
        empleinci.ShowDialog()
    End Sub

    ''' <summary>
    ''' Chooses the printer. Nothing changes unless the dialog returns OK.
    ''' </summary>
    Private Sub ImpresoraDePartesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpresoraDePartesToolStripMenuItem.Click
        'para la apertura de la caja de dialogo de impresoras
        If PrtDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The choice is applied to PrintDocument1 for this session, saved by name in the
            ' settings and shown in impre.
            PrintDocument1.PrinterSettings = PrtDialog.PrinterSettings
            My.Settings.impresora_facturas = PrtDialog.PrinterSettings.PrinterName
            Me.impre.Text = PrtDialog.PrinterSettings.PrinterName
            My.Settings.Save()
        End If
    End Sub

    Private Sub EmpresaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmpresaToolStripMenuItem.Click
        empresa.ShowDialog()
    End Sub
    ''' <summary>
    ''' Writes the company details into the single empresa row with ID 1. If that row does not
    ''' exist, the UPDATE changes nothing and raises no error.
    ''' </summary>
    Public Sub update_empresa(ByVal empresa As String, ByVal nif As String, ByVal direccion As String, ByVal telefono As String)
        Dim sql As String
        Dim comand As MySqlCommand
        ' DBCon is shared with the other database methods of this form. It is closed first because
        ' opening a connection that is already open throws.
        If DBCon Is Nothing = False Then
            DBCon.Close()
        End If
        DBCon.Open()
        ' The values go in as parameters, so quotes in a name or address do not break the
        ' statement.
        sql = "update empresa set empresa= @empresa, nif = @nif, direccion = @direccion, telefono= @telefono Where ID = '1'"
        comand = New MySqlCommand
        comand.CommandText = sql
        comand.Parameters.AddWithValue("@empresa", empresa)
        comand.Parameters.AddWithValue("@nif", nif)
        comand.Parameters.AddWithValue("@direccion", direccion)
        comand.Parameters.AddWithValue("@telefono", telefono)
        comand.CommandType = Data.CommandType.Text
        comand.Connection = DBCon
        ' ExecuteNonQuery errors are not caught here and reach the caller. In that case the
        ' connection is left open, and the next method that uses DBCon closes it first.
        comand.ExecuteNonQuery()
        DBCon.Close()
    End Sub

End Class
