' Fills the list and grid controls of several dialog forms (listinci, fich_man, listfich, fichemp,
' Listadoinci, listusu) from MySQL tables, and loads and saves user records on listusu. Each
' method closes the shared DBCon if it exists, then opens it, queries, and closes it again, so no
' two of these methods can share the connection at the same time. The menu handlers fill the
' controls before opening a dialog modally, so the dialog shows the table contents as they were
' when the menu item was chosen. idioma picks a Spanish (0) or English (1) placeholder at index 0
' of each list, and later code relies on that index.
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports System.Web
Imports System.Media
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the incidence-type lists on listinci and fich_man: a placeholder first, then one
    ''' "id - descripcion" entry per tipos_incidencia row. If the query fails, the message goes to
    ''' ListBox1 and the lists keep only the placeholder.
    ''' </summary>
    Private Sub llenarincidencias()
        'INCLUIMOS LAS INCIDENCIAS
        listinci.linci.Items.Clear()
        fich_man.linci.Items.Clear()
        ' A placeholder is added only for idioma 0 or 1, and the SelectedIndex = 0 below assumes
        ' one was added.
        Select Case idioma

            Case 0

                listinci.linci.Items.Add("Escoja Tipo de Incidencia")
                fich_man.linci.Items.Add("Escoja Tipo de Incidencia")

            Case 1

                listinci.linci.Items.Add("Select Type of Incidence")
                fich_man.linci.Items.Add("Select Type of Incidence")

        End Select
        ' Only listinci is set to the placeholder. After Clear, fich_man.linci has no selection.
        listinci.linci.SelectedIndex = 0

        ' Closing first stops Open from throwing when an earlier call left the connection open.
        If Not (DBCon Is Nothing) Then
            DBCon.Close()
        End If
        DBCon.Open()

        Dim myReader As IDataReader
        Dim cmd2 As New MySqlCommand
        cmd2.Connection = DBCon
        cmd2.CommandText = "SELECT * FROM tipos_incidencia"
        cmd2.CommandType = CommandType.Text

        Try
            myReader = cmd2.ExecuteReader()
        Catch
            ListBox1.Items.Add("Error " & Err.Description)
            Exit Sub
        End Try

        Do While myReader.Read()

            ' A row with id 3 and descripcion X becomes "3 - X".
            listinci.linci.Items.Add(myReader("id") & " - " & myReader("descripcion"))
            fich_man.linci.Items.Add(myReader("id") & " - " & myReader("descripcion"))

        Loop

        myReader = Nothing
        DBCon.Close()
    End Sub
    ''' <summary>
    ''' Clears textcompro and sets the shared tipo field to "Incidencia" before UserIdentify runs,
    ''' so that value is in place during identification. UserIdentify gets whatever
    ''' NSDK.NSDK_GetHuella returns.
    ''' </summary>
    Public Sub regincidencia()

        textcompro.Text = ""
        tipo = "Incidencia"
        UserIdentify(NSDK.NSDK_GetHuella())

    End Sub

    ''' <summary>
    ''' Refreshes the user lists so listfich opens with current users.
    ''' </summary>
    Private Sub ListadoDeFichaesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListadoDeFichaesToolStripMenuItem.Click
        llenarusuarios()
        listfich.ShowDialog()
    End Sub

    ''' <summary>
    ''' Rebuilds four user lists from a single read of usuarios. fich_man also gets apellidos. Every
    ''' entry starts with the id followed by a space, and showgrid4 depends on that when it reads
    ''' the code back out of the text.
    ''' </summary>
    Private Sub llenarusuarios()
        'INCLUIMOS LOS USUARIOS
        listfich.usuarioslistados.Items.Clear()
        fichemp.usuariosempa.Items.Clear()
        Listadoinci.usuariosempa.Items.Clear()
        fich_man.usuarioslistados.Items.Clear()
        Select Case idioma

            Case 0

                listfich.usuarioslistados.Items.Add("Todos los usuarios")
                fichemp.usuariosempa.Items.Add("Seleccionar un usuario")
                Listadoinci.usuariosempa.Items.Add("Seleccionar un usuario")
                fich_man.usuarioslistados.Items.Add("Todos los usuarios")
            Case 1

                listfich.usuarioslistados.Items.Add("All Users")
                fichemp.usuariosempa.Items.Add("Select User")
                Listadoinci.usuariosempa.Items.Add("Select User")
                fich_man.usuarioslistados.Items.Add("All Users")
        End Select
        ' Index 0 is the placeholder, which showgrid4 treats as "all users".
        listfich.usuarioslistados.SelectedIndex = 0
        fichemp.usuariosempa.SelectedIndex = 0
        Listadoinci.usuariosempa.SelectedIndex = 0
        fich_man.usuarioslistados.SelectedIndex = 0
        If Not (DBCon Is Nothing) Then
            DBCon.Close()
        End If
        DBCon.Open()

        Dim myReader As IDataReader
        Dim cmd2 As New MySqlCommand
        cmd2.Connection = DBCon
        cmd2.CommandText = "SELECT * FROM usuarios"
        cmd2.CommandType = CommandType.Text

        Try
            myReader = cmd2.ExecuteReader()
        Catch
            ListBox1.Items.Add("Error " & Err.Description)
            Exit Sub
        End Try

        Do While myReader.Read()

            listfich.usuarioslistados.Items.Add(myReader("id") & " - " & myReader("nombre"))
            fichemp.usuariosempa.Items.Add(myReader("id") & " - " & myReader("nombre"))
            Listadoinci.usuariosempa.Items.Add(myReader("id") & " - " & myReader("nombre"))
            fich_man.usuarioslistados.Items.Add(myReader("id") & " - " & myReader("nombre") & " " & myReader("apellidos"))
        Loop

        myReader = Nothing
        DBCon.Close()


    End Sub
    ''' <summary>
    ''' Loads fichajes rows into listfich.DataGrid4 for the date range in fechalistados1/2. When a
    ''' user other than the placeholder is selected, only that user's rows are loaded. The all-users
    ''' query returns every column, while the per-user query returns only usuario, fecha, hora and
    ''' ES, so the grid's columns differ between the two cases.
    ''' </summary>
    Public Sub showgrid4()
        Dim i As Integer
        Dim n As Integer, numfila As Integer = 1

        Dim myAdapter4 As MySqlDataAdapter

        listfich.DataGrid4.DataSource = Nothing
        If Not (DBCon Is Nothing) Then
            DBCon.Close()
        End If
        DBCon.Open()

        Dim mycommand2 = New MySqlCommand

        mycommand2.Connection = DBCon

        If listfich.usuarioslistados.SelectedIndex = 0 Then

            mycommand2.CommandText = "SELECT * FROM fichajes where fecha between @fecha1 And @fecha2"


        Else

            Dim nl As Integer
            Dim nletra As Integer
            Dim letra As String
            Dim codigo As String

            ' Scans the selected text one character at a time up to the first space, and the text
            ' before that space is the user code. Example: "12 - Ana" has length 8 and its first
            ' space at position 3, so numfila = 2 and codigo = "12". If there is no space, codigo
            ' stays Nothing and an empty string is bound.
            nl = Len(listfich.usuarioslistados.SelectedItem.ToString)

            nletra = 1

            While nletra <= nl


                letra = Mid(listfich.usuarioslistados.SelectedItem.ToString, nletra, 1)


                If letra = " " Then
                    numfila = nletra - 1
                    codigo = Mid(listfich.usuarioslistados.SelectedItem.ToString, 1, numfila)
                    Exit While

                End If
                nletra = nletra + 1
            End While

            mycommand2.CommandText = "SELECT usuario,fecha,hora,ES FROM fichajes where (codusuario = @codigo)and (fecha between @fecha1 And @fecha2)"
            mycommand2.Parameters.AddWithValue("@codigo", If(codigo, ""))

        End If

        ' The dates are bound as the controls' raw text, so the text format decides how MySQL
        ' compares them with fecha.
        mycommand2.Parameters.AddWithValue("@fecha1", listfich.fechalistados1.Text)
        mycommand2.Parameters.AddWithValue("@fecha2", listfich.fechalistados2.Text)
        mycommand2.CommandType = CommandType.Text
        mycommand2.Connection = DBCon
        myAdapter4 = New MySqlDataAdapter(mycommand2)
        Dim SQLDataSet4 As New DataSet

        ' Unlike showgrid, this Fill has no Try, so a query error reaches the caller.
        myAdapter4.Fill(SQLDataSet4)
        listfich.DataGrid4.DataSource = SQLDataSet4.Tables(0).DefaultView
        SQLDataSet4 = Nothing
        DBCon.Close()

        n = listfich.DataGrid4.RowCount
        If i Mod 2 = 0 Then

            numfila = n / 2
        Else

            numfila = (n + 1) / 2

        End If


    End Sub

    ''' <summary>
    ''' The combos are filled before SHOWDATA because SHOWDATA sets the departamento, seccion and
    ''' horario SelectedIndex from stored numbers, and those indices must already exist.
    ''' </summary>
    Private Sub ListadoDeUsuariosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListadoDeUsuariosToolStripMenuItem.Click

        llenardepartamentos()
        llenarseccioneslistado()
        llenarnumhorariosalta()
        SHOWDATA()
        showgrid()
        listusu.ShowDialog()

    End Sub
    ''' <summary>
    ''' Index 0 is a placeholder, and each secciones row follows in the order returned. Stored
    ''' seccion values are positions in this list, so 1 means the first row returned.
    ''' </summary>
    Private Sub llenarseccioneslistado()
        With listusu
            .seccion.Items.Clear()
            Select Case idioma
                Case 0
                    .seccion.Items.Add("Escoja Seccion")
                Case 1
                    .seccion.Items.Add("Select Section")
            End Select
            If Not (DBCon Is Nothing) Then
                DBCon.Close()
            End If
            DBCon.Open()

            Dim myReader As IDataReader
            Dim cmd2 As New MySqlCommand
            cmd2.Connection = DBCon
            cmd2.CommandText = "SELECT * FROM secciones"
            cmd2.CommandType = CommandType.Text

            Try
                myReader = cmd2.ExecuteReader()
            Catch
                ListBox1.Items.Add("Error " & Err.Description)
                Exit Sub
            End Try

            Do While myReader.Read()
                .seccion.Items.Add(myReader("seccion"))

            Loop

            myReader = Nothing
            DBCon.Close()
        End With

    End Sub
    ''' <summary>
    ''' Reads every usuarios row into the same listusu fields, each row overwriting the last, so the
    ''' form ends up showing the last row returned. With no rows, the fields keep their earlier
    ''' values.
    ''' </summary>
    Private Sub SHOWDATA()
        If Not (DBCon Is Nothing) Then
            DBCon.Close()
        End If
        DBCon.Open()
        Dim myreader As IDataReader
        Dim cmd As New MySqlCommand
        Dim activo As Integer

        With listusu
            cmd.Connection = DBCon
            cmd.CommandText = "SELECT * FROM usuarios"
            cmd.CommandType = CommandType.Text

            Try
                myreader = cmd.ExecuteReader()
            Catch
                ListBox1.Items.Add("Error " & Err.Description)
                Exit Sub
            End Try

            Do While myreader.Read()

                .cod.Text = myreader("id")
                .nombre.Text = myreader("nombre")
                ' A failure reading APELLIDOS leaves the field empty, not the previous row's text.
                ' The other fields show a NULL as empty text.
                Try
                    .apellidos.Text = myreader("APELLIDOS")
                Catch
                    .apellidos.Text = ""
                End Try

                .telefono.Text = myreader("telefono") & ""

                .email.Text = myreader("email") & ""
                .falta.Text = myreader("fechaalta") & ""

                .CARGO.Text = myreader("CARGO") & ""

                .ANACIMIENTO.Text = myreader("ANACIMIENTO") & ""

                .INFOEXTRA.Text = myreader("INFOEXTRA") & ""

                ' The stored numbers are used directly as list positions. A value outside a
                ' combo's range throws ArgumentOutOfRangeException.
                .horario.SelectedIndex = myreader("HORARIO")
                .departamento.SelectedIndex = myreader("DEPARTAMENTO")
                .seccion.SelectedIndex = myreader("seccion")
                ' Only 1 checks the box. Every other value clears it.
                activo = myreader("activo")
                If activo = 1 Then
                    .Activo.Checked = True
                Else
                    .Activo.Checked = False
                End If


            Loop
            myreader = Nothing


            DBCon.Close()

        End With
    End Sub
    ''' <summary>
    ''' Binds all usuarios rows to DataGrid1. If the query fails, the message goes to ListBox1 and
    ''' the grid keeps its previous source.
    ''' </summary>
    Public Sub showgrid()

        With listusu
            Dim myAdapter As MySqlDataAdapter
            Dim mycommand = New MySqlCommand
            If Not (DBCon Is Nothing) Then
                DBCon.Close()
            End If
            DBCon.Open()
            mycommand.Connection = DBCon
            mycommand.CommandText = "SELECT * FROM usuarios"
            mycommand.CommandType = CommandType.Text
            mycommand.Connection = DBCon
            myAdapter = New MySqlDataAdapter(mycommand)
            Dim SQLDataSet As New DataSet
            Try
                myAdapter.Fill(SQLDataSet)
                .DataGrid1.DataSource = SQLDataSet.Tables(0).DefaultView
            Catch
                ListBox1.Items.Add("Error " & Err.Description)
            End Try
        End With
        DBCon.Close()

    End Sub
    ''' <summary>
    ''' Writes the form fields to the usuarios row whose ID equals cod.Text, then reloads the form
    ''' and grid. email, fechaalta and ANACIMIENTO are not written. The combos are saved by their
    ''' SelectedIndex, which is the same number SHOWDATA reads back as an index.
    ''' </summary>
    Public Sub guardarlistusuarios()
        Dim activo As Integer
        With listusu
            ' The checkbox becomes 1 or 0, matching how SHOWDATA reads activo.
            If .Activo.Checked = True Then
                activo = 1
            Else
                activo = 0
            End If

            If Not (DBCon Is Nothing) Then
                DBCon.Close()
            End If
            DBCon.Open()

            Dim cmd As New MySqlCommand

            cmd.CommandText = "update USUARIOS set nombre= @nombre, apellidos = @apellidos, telefono = @telefono, cargo = @cargo, infoextra = @infoextra,departamento = @departamento, seccion = @seccion, horario = @horario, activo = @activo Where ID = @id"
            cmd.Parameters.AddWithValue("@nombre", .nombre.Text)
            cmd.Parameters.AddWithValue("@apellidos", .apellidos.Text)
            cmd.Parameters.AddWithValue("@telefono", .telefono.Text)
            cmd.Parameters.AddWithValue("@cargo", .CARGO.Text)
            cmd.Parameters.AddWithValue("@infoextra", .INFOEXTRA.Text)
            cmd.Parameters.AddWithValue("@departamento", CStr(.departamento.SelectedIndex))
            cmd.Parameters.AddWithValue("@seccion", CStr(.seccion.SelectedIndex))
            cmd.Parameters.AddWithValue("@horario", CStr(.horario.SelectedIndex))
            cmd.Parameters.AddWithValue("@activo", CStr(activo))
            cmd.Parameters.AddWithValue("@id", .cod.Text)
            cmd.CommandType = CommandType.Text
            cmd.Connection = DBCon
            cmd.ExecuteNonQuery()
            DBCon.Close()

            ' After the reload the form shows the last row the query returns again, which need not
            ' be the row just saved.
            SHOWDATA()
            showgrid()
        End With
    End Sub

    ''' <summary>
    ''' Refreshes the user lists, including fichemp.usuariosempa, before showing fichemp modally.
    ''' </summary>
    Private Sub ListadoDeFichajesEmparejadosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListadoDeFichajesEmparejadosToolStripMenuItem.Click
        llenarusuarios()
        fichemp.ShowDialog()
    End Sub
End Class
