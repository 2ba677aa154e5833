''' <summary>
''' Backs up the DCPR database by running mysqldump into a timestamped .sql file under
''' Form1.AppPath. hacer_copia returns the file path on success. On failure it returns an empty
''' string and leaves the reason in error_copia, which Button1 shows.
''' </summary>
Public Class copia

    ''' <summary>
    ''' Holds either mysqldump's standard error text or the exception message from the last
    ''' hacer_copia call.
    ''' </summary>
    Private error_copia As String

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fichero As String = hacer_copia()
        If fichero <> "" Then
            MsgBox("Copia de seguridad guardada en " & fichero)
        Else
            MsgBox("No se pudo hacer la copia de seguridad: " & error_copia, MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Vuelca DCPR con mysqldump a un fichero .sql en Form1.AppPath. Devuelve la ruta del
    ''' fichero, o "" si falla (el motivo queda en error_copia).
    ''' </summary>
    Public Function hacer_copia() As String
        ' The timestamp goes down to the second, so two runs made in different seconds write
        ' different files.
        Dim fichero As String = System.IO.Path.Combine(Form1.AppPath, "copia_DCPR_" & Format(Now, "yyyyMMdd_HHmmss") & ".sql")
        Try
            Dim proceso As New Process()
            proceso.StartInfo.FileName = "mysqldump"
            ' A servidor value such as localhost;port=3307 becomes --host=localhost --port=3307
            ' after the Replace.
            proceso.StartInfo.Arguments = "--host=" & Replace(My.Settings.servidor, ";port=", " --port=") & " --user=root --password=" & My.Settings.password & " --databases DCPR --result-file=""" & fichero & """"
            proceso.StartInfo.UseShellExecute = False
            proceso.StartInfo.RedirectStandardError = True
            proceso.StartInfo.CreateNoWindow = True
            proceso.Start()
            ' Standard error is read to the end before WaitForExit, so the child process cannot
            ' block on a full error pipe.
            error_copia = proceso.StandardError.ReadToEnd()
            proceso.WaitForExit()
            ' A nonzero exit code falls through to return an empty string, with stderr kept as the
            ' reason.
            If proceso.ExitCode = 0 Then Return fichero
        Catch ex As Exception
            error_copia = ex.Message
        End Try
        Return ""
    End Function

End Class
