''' <summary>
''' Registers a new user with a fingerprint. On load the form clears the data boxes and disables
''' saving. Button1 captures a finger, adds the template under codalta.Text and has Form1 save the
''' fingerprint store. Only after that can Button2 run Form1.Guardaralta and close the form.
''' Changing the department makes Form1 refill the sections.
''' </summary>
Public Class altausuario

    Private Sub altausuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' codalta y faltaalta los rellena Form1 antes de abrir el formulario.
        Button2.Enabled = False
        nombrealta.Text = ""
        apellidosalta.Text = ""
        telefonoalta.Text = ""
        emailalta.Text = ""
        ANACIMIENTOALTA.Text = ""
        CARGOALTA.Text = ""
        INFOEXTRAALTA.Text = ""
    End Sub

    Private Sub departamentoALTA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles departamentoALTA.SelectedIndexChanged
        Form1.llenarseccionesalta2()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' NSDK_GetHuella returns an empty string if the reader was never started or the capture
        ' reports an error.
        Dim huella As String = NSDK.NSDK_GetHuella()
        If huella = "" Then
            MsgBox("No se detecto ninguna huella, vuelva a intentarlo")
            Exit Sub
        End If
        NSDK.NSDK_AddUser(huella, codalta.Text)
        Form1.cmdSaveDB_Click()
        MsgBox("Huella tomada")
        ' Saving is enabled only here, so a user cannot be stored before a fingerprint has been
        ' taken.
        Button2.Enabled = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form1.Guardaralta()
        MsgBox("Usuario guardado")
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
