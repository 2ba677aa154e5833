Imports System.Net.Mail

Public Class registro

    Private prueba_iniciada As Boolean

    Private Sub registro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form1_Load puede abrir el registro varias veces al arrancar; desde el menu (Button3
        ' desactivado) se queda abierto.
        If prueba_iniciada And Button3.Enabled Then Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If nserie.Text = Label9.Text Then
            My.Settings.registrado = "1"
            My.Settings.empresa = registradoa.Text
            My.Settings.maquina = nmaquina.Text
            My.Settings.n_serie = nserie.Text
            My.Settings.Save()
            enviar_Email("Registro", "Empresa: " & registradoa.Text & vbCrLf & "Maquina: " & nmaquina.Text & vbCrLf & "Numero de serie: " & nserie.Text)
            MsgBox("Registro realizado")
            Me.Close()
        Else
            MsgBox("Numero de serie erroneo")
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        My.Settings.prueba = "1"
        My.Settings.f_prueba = Now
        My.Settings.Save()
        prueba_iniciada = True
        MsgBox("Periodo de prueba iniciado")
        Me.Close()
    End Sub

    Private Sub registro_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Sin registro valido para esta maquina ni periodo de prueba en curso el programa no continua.
        If Not (My.Settings.registrado = "1" And My.Settings.n_serie = Label9.Text) And Not prueba_en_curso() Then End
    End Sub

    ' Misma regla que Form1_Load: de 0 a 30 dias desde el inicio de la prueba.
    Private Function prueba_en_curso() As Boolean
        Dim dias As Long = DateDiff(DateInterval.Day, My.Settings.f_prueba, Now)
        Return My.Settings.prueba = "1" And dias >= 0 And dias <= 30
    End Function

    ' Si el envio falla, el cuerpo queda pendiente y Form1_Load lo reenvia en el siguiente arranque.
    Public Sub enviar_Email(ByVal asunto As String, ByVal cuerpo As String)
        Try
            Using correo As New MailMessage()
                correo.From = New MailAddress("calvario@localhost")
                correo.To.Add("registro@localhost")
                correo.Subject = asunto
                correo.Body = cuerpo
                ' Servidor y puerto salen de system.net/mailSettings en app.config.
                Using smtp As New SmtpClient()
                    smtp.Send(correo)
                End Using
            End Using
            My.Settings.enviado_email = True
            My.Settings.email_pendiente = ""
        Catch ex As Exception
            My.Settings.enviado_email = False
            My.Settings.email_pendiente = cuerpo
        End Try
        My.Settings.Save()
    End Sub

End Class
