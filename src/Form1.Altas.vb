' Manages user registration and the department, section and schedule lists of a clock-in system
' through one shared MySQL connection, DBCon, and fills controls on several other forms. Menu
' handlers prepare a dialog by refilling its combo boxes and grids and writing a suggested next
' code, then show it modally. Save routines insert or update rows from the dialogs' fields, and
' some then refresh the same controls. Every database routine first closes DBCon if it exists and
' then reopens it. Combo boxes start with a localized placeholder at index 0, chosen by idioma,
' and several routines store the selected combo index as the department, section or schedule
' value.
Imports System.Management
Imports MySql.Data.MySqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the fichajes rows for the chosen user and date range into fich_man.DataGrid4, then
    ''' runs a second query with the same filter whose failure is reported in a message box.
    ''' </summary>
    Public Sub showgridmanual()
        Dim gridview As Integer = 1

        Dim SDA As MySqlDataAdapter
        Dim dbDataSet As DataSet
        Dim dReader As IDataReader
        Dim v As String
        Dim t As Integer
        Dim caracter As String

        Dim selectCommand As New MySqlCommand
        With fich_man

            ' The guard only skips Close when DBCon is Nothing; Open runs regardless, so DBCon
            ' must already be assigned before any routine here is called.
            If Not DBCon Is Nothing Then DBCon.Close()
            DBCon.Open()

            ' Takes the user code as the text before the first space of the selected item. For
            ' example, "17 abc" has its space at position 3, so v becomes the first 2 characters,
            ' "17". Setting i to t ends the loop after the first space. With no space, v stays
            ' Nothing and the queries send an empty code.
            t = Len(.usuarioslistados.SelectedItem.ToString)
            For i = 1 To t

                caracter = Mid(.usuarioslistados.SelectedItem.ToString, i, 1)
                If caracter = " " Then
                    v = i - 1
                    v = Mid(.usuarioslistados.SelectedItem.ToString, 1, v)
                    i = t
                End If
            Next

            ' Index 0 of usuarioslistados means no user filter: every row between the two dates is
            ' returned. Any other index filters on codusuario. The dates are sent as the raw text
            ' of the two date fields, and BETWEEN includes both ends.
            If .usuarioslistados.SelectedIndex = 0 Then
                selectCommand.CommandText = "SELECT * FROM fichajes where fecha between @fecha1 And @fecha2"
                selectCommand.Parameters.AddWithValue("@fecha1", .fechalistados1.Text)
                selectCommand.Parameters.AddWithValue("@fecha2", .fechalistados2.Text)
            Else
                selectCommand.CommandText = "SELECT id,usuario,fecha,hora,ES FROM fichajes where (codusuario = @codusuario)and (fecha between @fecha1 And @fecha2)"
                selectCommand.Parameters.AddWithValue("@codusuario", If(v, ""))
                selectCommand.Parameters.AddWithValue("@fecha1", .fechalistados1.Text)
                selectCommand.Parameters.AddWithValue("@fecha2", .fechalistados2.Text)
            End If

            selectCommand.CommandType = CommandType.Text
            selectCommand.Connection = DBCon
            SDA = New MySqlDataAdapter(selectCommand)
            dbDataSet = New DataSet()
            ' Fill runs the query on the already open DBCon and puts the result in table 0. The
            ' grid is bound to that table's DefaultView, so it shows exactly the columns the
            ' chosen query selects: all of them for index 0, five otherwise.
            SDA.Fill(dbDataSet)
            .DataGrid4.DataSource = dbDataSet.Tables(0).DefaultView
            Dim rowcont As Integer = .DataGrid4.RowCount
            If gridview Mod 2 = 0 Then
                gridview = rowcont / 2
            Else
                gridview = (rowcont + (1)) / 2
            End If

            'Mostrar avisos 
            Dim selectCommand2 As New MySqlCommand
            selectCommand2.Connection = DBCon

            ' This query repeats the grid's filter. If ExecuteReader throws, the error text is
            ' shown and the method returns before DBCon.Close, leaving the connection open for the
            ' next routine's close-then-open guard.
            If .usuarioslistados.SelectedIndex = 0 Then
                selectCommand2.CommandText = "SELECT * FROM fichajes where fecha between @fecha1 And @fecha2"
                selectCommand2.Parameters.AddWithValue("@fecha1", .fechalistados1.Text)
                selectCommand2.Parameters.AddWithValue("@fecha2", .fechalistados2.Text)
            Else
                selectCommand2.CommandText = "SELECT usuario,fecha,hora,ES FROM fichajes where (codusuario = @codusuario)and (fecha between @fecha1 And @fecha2)"
                selectCommand2.Parameters.AddWithValue("@codusuario", If(v, ""))
                selectCommand2.Parameters.AddWithValue("@fecha1", .fechalistados1.Text)
                selectCommand2.Parameters.AddWithValue("@fecha2", .fechalistados2.Text)
            End If


            selectCommand2.CommandType = CommandType.Text

            Try
                dReader = selectCommand2.ExecuteReader()
            Catch
                MsgBox("Error " & Err.Description)

                Exit Sub
            End Try

            dReader = Nothing
            DBCon.Close()

        End With
    End Sub

    ''' <summary>
    ''' Looks up a user by id and copies the id and the Nombre column into textcompro and
    ''' textcompro2; if several rows match, the last one read wins. If the lookup query throws, the
    ''' error goes to ListBox1 and the function exits with DBCon still open.
    ''' </summary>
    Public Function UserIdentifymanual(ByVal sUserID As String) As String
        Dim dReader As IDataReader

        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()
        Dim DBCmd As New MySqlCommand
        With DBCmd
            .Connection = DBCon
            .CommandText = "SELECT * FROM usuarios where id = @id"
            .Parameters.AddWithValue("@id", sUserID)
            .CommandType = CommandType.Text
            Try
                dReader = .ExecuteReader()
            Catch
                ListBox1.Items.Add("Error " & Err.Description)
                Exit Function
            End Try
            While dReader.Read()
                textcompro.Text = sUserID
                textcompro2.Text = dReader("Nombre")
            End While
            dReader = Nothing

            ' The shared mode field tipo selects the follow-up. "Comprobacion" only reveals
            ' GroupBox1. "Fichaje" and "Incidencia" both pass the same id to anotar_fichaje. Any
            ' other value is shown in a message box. All of this runs while DBCon is still open,
            ' before the final Close.
            Select Case tipo
                Case "Comprobacion"
                    GroupBox1.Visible = True


                Case "Fichaje"
                    Call anotar_fichaje(sUserID)



                Case "Incidencia"
                    Call anotar_fichaje(sUserID)
                Case Else
                    MsgBox(tipo)
            End Select

            DBCon.Close()

        End With
    End Function

    ''' <summary>
    ''' Prepares the registration dialog with today's date in yyyy-MM-dd form, fresh department,
    ''' section and schedule lists, and a suggested next code, then shows it modally.
    ''' </summary>
    Private Sub AltaDeUsuarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaDeUsuarioToolStripMenuItem.Click
        altausuario.faltaalta.Text = Format(Now.Date, "yyyy-MM-dd")
        Call llenardepartamentos()
        Call llenarseccionesalta()
        Call llenarnumhorariosalta()
        Call ultid()

        altausuario.ShowDialog()
    End Sub

    ''' <summary>
    ''' Refills the department combo boxes on three forms in one pass, so all four lists hold the
    ''' same items in the same order: a localized placeholder at index 0, then each descripcion in
    ''' reader order. Because of the placeholder, the first department read sits at index 1. That
    ''' index is what Guardaralta and nuevaseccion store and what the section queries filter on.
    ''' </summary>
    Private Sub llenardepartamentos()

        altausuario.departamentoALTA.Items.Clear()
        secciones.depsec.Items.Clear()
        secciones.depsecn.Items.Clear()
        listusu.departamento.Items.Clear()

        ' Only idioma 0 and 1 add a placeholder, and setting SelectedIndex to 0 below relies on
        ' that item being present.
        Select Case idioma
            Case 0
                altausuario.departamentoALTA.Items.Add("Escoja Departamento")
                secciones.depsec.Items.Add("Escoja Departamento")
                secciones.depsecn.Items.Add("Escoja Departamento")
                listusu.departamento.Items.Add("Escoja Departamento")
            Case 1
                altausuario.departamentoALTA.Items.Add("Select Depatment")
                secciones.depsec.Items.Add("Select Depatment")
                secciones.depsecn.Items.Add("Select Depatment")
                listusu.departamento.Items.Add("Select Depatment")

        End Select
        altausuario.departamentoALTA.SelectedIndex = 0
        secciones.depsec.SelectedIndex = 0
        secciones.depsecn.SelectedIndex = 0
        listusu.departamento.SelectedIndex = 0

        Dim dReader As IDataReader


        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()

        Dim DBCmd As New MySqlCommand
        With DBCmd
            .Connection = DBCon

            .CommandText = "SELECT * FROM DEPARTAMENTOS"

            .CommandType = CommandType.Text


            Try
                dReader = .ExecuteReader()

            Catch
                ListBox1.Items.Add("Error " & Err.Description)

                Exit Sub
            End Try

            ' Each department is added to all four lists in the same iteration, which keeps their
            ' indexes aligned.
            While dReader.Read()

                altausuario.departamentoALTA.Items.Add(dReader("descripcion"))
                secciones.depsec.Items.Add(dReader("descripcion"))
                secciones.depsecn.Items.Add(dReader("descripcion"))
                listusu.departamento.Items.Add(dReader("descripcion"))

            End While
            dReader = Nothing

            DBCon.Close()

        End With
    End Sub

    ''' <summary>
    ''' Inserts a new user from the registration dialog's fields. The id column is not in the insert
    ''' list, and DF is always written as 'f'.
    ''' </summary>
    Public Sub Guardaralta()
        Dim activo As String
        With altausuario
            ' activo is held as a String: the checkbox maps to "1" or "0".
            If .CheckBox1.Checked = True Then
                activo = 1
            Else
                activo = 0
            End If
            If Not DBCon Is Nothing Then DBCon.Close()
            DBCon.Open()

            Dim DBCmd As New MySqlCommand
            With DBCmd
                .Connection = DBCon

                .CommandText = "INSERT INTO usuarios(nombre,apellidos,telefono,fechaalta,EMAIL,ANACIMIENTO, CARGO, INFOEXTRA, DEPARTAMENTO, seccion,HORARIO,DF,ACTIVO) values(@nombre,@apellidos,@telefono,@fechaalta,@email,@anacimiento,@cargo,@infoextra,@departamento,@seccion,@horario,'f',@activo)"
                .Parameters.AddWithValue("@nombre", altausuario.nombrealta.Text)
                .Parameters.AddWithValue("@apellidos", altausuario.apellidosalta.Text)
                .Parameters.AddWithValue("@telefono", altausuario.telefonoalta.Text)
                .Parameters.AddWithValue("@fechaalta", altausuario.faltaalta.Text)
                .Parameters.AddWithValue("@email", altausuario.emailalta.Text)
                .Parameters.AddWithValue("@anacimiento", altausuario.ANACIMIENTOALTA.Text)
                .Parameters.AddWithValue("@cargo", altausuario.CARGOALTA.Text)
                .Parameters.AddWithValue("@infoextra", altausuario.INFOEXTRAALTA.Text)
                ' Department, section and schedule are stored as the selected combo positions
                ' converted to text, so 0 means the placeholder was still selected.
                .Parameters.AddWithValue("@departamento", CStr(altausuario.departamentoALTA.SelectedIndex))
                .Parameters.AddWithValue("@seccion", CStr(altausuario.seccionalta.SelectedIndex))
                .Parameters.AddWithValue("@horario", CStr(altausuario.horarioALTA.SelectedIndex))
                .Parameters.AddWithValue("@activo", activo)
                .CommandType = CommandType.Text


                .ExecuteNonQuery()

            End With
            DBCon.Close()


        End With
    End Sub

    ''' <summary>
    ''' Lists the sections of the department selected in departamentoALTA. Sections are matched
    ''' where ndepartamento equals that combo index, which is the same kind of value nuevaseccion
    ''' stores from a department combo filled in the same order.
    ''' </summary>
    Public Sub llenarseccionesalta2()
        altausuario.seccionalta.Items.Clear()
        Select Case idioma
            Case 0
                altausuario.seccionalta.Items.Add("Escoja Seccion")
            Case 1
                altausuario.seccionalta.Items.Add("Select Section")
        End Select
        altausuario.seccionalta.SelectedIndex = 0
        Dim dReader As IDataReader



        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()

        Dim DBCmd As New MySqlCommand
        With DBCmd
            .Connection = DBCon

            .CommandText = "SELECT * FROM secciones where ndepartamento = @ndepartamento"
            .Parameters.AddWithValue("@ndepartamento", altausuario.departamentoALTA.SelectedIndex)

            .CommandType = CommandType.Text


            Try
                dReader = .ExecuteReader()

            Catch
                ListBox1.Items.Add("Error " & Err.Description)

                Exit Sub
            End Try

            While dReader.Read()

                altausuario.seccionalta.Items.Add(dReader("seccion"))


            End While
            dReader = Nothing
            DBCon.Close()

        End With
    End Sub


    ''' <summary>
    ''' Resets the section combo to a single localized prompt. Actual sections are loaded only by
    ''' llenarseccionesalta2, which filters on a selected department index.
    ''' </summary>
    Private Sub llenarseccionesalta()
        altausuario.seccionalta.Items.Clear()
        Select Case idioma
            Case 0
                altausuario.seccionalta.Items.Add("Escoja Departamento Primero")
            Case 1
                altausuario.seccionalta.Items.Add("Select Department First")
        End Select
        altausuario.seccionalta.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Fills both schedule combos with the id of every horarios row after a localized placeholder,
    ''' keeping the two lists index-aligned.
    ''' </summary>
    Private Sub llenarnumhorariosalta()
        altausuario.horarioALTA.Items.Clear()
        listusu.horario.Items.Clear()
        Select Case idioma
            Case 0
                altausuario.horarioALTA.Items.Add("Escoja Horario")
                listusu.horario.Items.Add("Escoja Horario")
            Case 1
                altausuario.horarioALTA.Items.Add("Select Schedule ")
                listusu.horario.Items.Add("Select Schedule")
        End Select
        altausuario.horarioALTA.SelectedIndex = 0
        listusu.horario.SelectedIndex = 0

        Dim dReader As IDataReader


        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()

        Dim DBCmd As New MySqlCommand
        With DBCmd
            .Connection = DBCon

            .CommandText = "SELECT * FROM horarios"

            .CommandType = CommandType.Text


            Try
                dReader = .ExecuteReader()

            Catch
                ListBox1.Items.Add("Error " & Err.Description)

                Exit Sub
            End Try

            While dReader.Read()

                altausuario.horarioALTA.Items.Add(dReader("id"))
                listusu.horario.Items.Add(dReader("id"))

            End While
            dReader = Nothing
            DBCon.Close()

        End With


    End Sub

    ''' <summary>
    ''' Suggests the next user code as the id of the last row read plus one, not the largest id.
    ''' Rows read as 1, 2, 5 give 6. An empty table leaves valor at 0 and gives 1. Val turns the id
    ''' into a number before it is added.
    ''' </summary>
    Public Sub ultid()
        Dim valor As Integer
        Dim dReader As IDataReader


        Dim DBCmd As New MySqlCommand
        If Not DBCon Is Nothing Then DBCon.Close()

        DBCon.Open()
        DBCmd.Connection = DBCon


        DBCmd.CommandText = "SELECT * FROM usuarios "


        Try
            dReader = DBCmd.ExecuteReader()

        Catch
            ListBox1.Items.Add("Error")
            Exit Sub
        End Try

        While dReader.Read()

            valor = Val(dReader("id"))

        End While

        dReader.Close()
        dReader = Nothing

        altausuario.codalta.Text = valor + 1

        DBCon.Close()

    End Sub

    ''' <summary>
    ''' Applies the same last-id-plus-one rule to horarios and writes the result to
    ''' Nhorario.Numnhorario. There is no Try around ExecuteReader, so a query error propagates to
    ''' the caller with DBCon open.
    ''' </summary>
    Public Sub ulthorario()
        Dim dReader As IDataReader

        Dim valor As Integer
        Dim DBCmd As New MySqlCommand

        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()


        DBCmd.Connection = DBCon
        DBCmd.CommandText = "select * from horarios"

        DBCmd.CommandType = CommandType.Text

        dReader = DBCmd.ExecuteReader()


        While dReader.Read()
            valor = Val(dReader("id"))
        End While
        dReader.Close()
        dReader = Nothing

        DBCon.Close()

        Nhorario.Numnhorario.Text = valor + 1


    End Sub

    Private Sub UsuariosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsuariosToolStripMenuItem.Click

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Prepares the departments dialog by filling the edit fields, the grid of all departments and
    ''' the suggested next code, then shows it modally.
    ''' </summary>
    Private Sub DepartametosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DepartametosToolStripMenuItem.Click
        Call SHOWDATA2()
        Call showgrid2()
        Call ultid2()

        departamentos.ShowDialog()
    End Sub

    ''' <summary>
    ''' Binds every Departamentos row to departamentos.DataGrid2 through table 0's DefaultView.
    ''' </summary>
    Private Sub showgrid2()
        Dim SDA As MySqlDataAdapter
        Dim dbDataSet As DataSet
        Dim selectCommand As New MySqlCommand

        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()

        selectCommand.Connection = DBCon
        selectCommand.CommandText = "SELECT * FROM Departamentos"
        selectCommand.CommandType = CommandType.Text
        selectCommand.Connection = DBCon
        SDA = New MySqlDataAdapter(selectCommand)
        dbDataSet = New DataSet()

        SDA.Fill(dbDataSet)


        departamentos.DataGrid2.DataSource = dbDataSet.Tables(0).DefaultView

        DBCon.Close()

    End Sub

    ''' <summary>
    ''' Shows the sections whose ndepartamento equals the department index selected in
    ''' secciones.depsec. If Fill throws, a localized message asks for departments and sections to
    ''' be added first, and the grid keeps its previous source.
    ''' </summary>
    Public Sub showgrid3()
        Dim SDA As MySqlDataAdapter
        Dim dbDataSet As DataSet
        Dim selectCommand As New MySqlCommand

        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()

        selectCommand.Connection = DBCon
        selectCommand.CommandText = "SELECT * FROM secciones where ndepartamento = @ndepartamento"
        selectCommand.Parameters.AddWithValue("@ndepartamento", secciones.depsec.SelectedIndex)
        selectCommand.CommandType = CommandType.Text
        selectCommand.Connection = DBCon
        SDA = New MySqlDataAdapter(selectCommand)
        dbDataSet = New DataSet()
        Try
            SDA.Fill(dbDataSet)
            secciones.DataGrid3.DataSource = dbDataSet.Tables(0).DefaultView
        Catch
            Select Case idioma
                Case 0
                    MsgBox("Por favor primero inserte Departamentos y Secciones")
                Case 1
                    MsgBox("Please insert the first departments and sections")
            End Select
        End Try

        DBCon.Close()

    End Sub

    ''' <summary>
    ''' Suggests the next department code as the last-read id plus one. Unlike ultid, the id is used
    ''' without Val. The table name is a fixed string joined into the SQL.
    ''' </summary>
    Public Sub ultid2()
        Dim valor As Integer
        Dim dReader As IDataReader
        Dim nomtabla As String
        Dim DBCmd As New MySqlCommand


        nomtabla = "departamentos"


        If Not DBCon Is Nothing Then DBCon.Close()

        DBCon.Open()


        DBCmd.Connection = DBCon

        DBCmd.CommandText = "select * from " & nomtabla & ";"


        Try
            dReader = DBCmd.ExecuteReader()

        Catch ex As Exception
            MsgBox("Error" & ex.ToString)
            Exit Sub
        End Try


        While dReader.Read()

            valor = dReader("id")
        End While

        dReader.Close()
        dReader = Nothing

        departamentos.coddepartamento.Text = valor + 1

        DBCon.Close()

    End Sub

    ''' <summary>
    ''' Inserts a department with the typed description, then refreshes the grid, the department
    ''' combos on every form and the suggested next code, so the new entry appears everywhere. DBCon
    ''' is closed before these refreshes, each of which opens it again.
    ''' </summary>
    Public Sub nuevodepartamento()

        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()


        Dim DBCmd As New MySqlCommand
        DBCmd.CommandText = "INSERT INTO departamentos (descripcion) values(@descripcion)"
        DBCmd.Parameters.AddWithValue("@descripcion", departamentos.descdepartamento.Text)
        DBCmd.CommandType = CommandType.Text
        DBCmd.Connection = DBCon
        DBCmd.ExecuteNonQuery()


        DBCon.Close()

        Call showgrid2()
        Call llenardepartamentos()

        Call ultid2()
    End Sub

    ''' <summary>
    ''' Inserts a section under the department index selected in depsec, the value that showgrid3
    ''' and llenarseccionesalta2 later filter on. No list is refreshed afterwards.
    ''' </summary>
    Public Sub nuevaseccion()

        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()


        Dim DBCmd As New MySqlCommand
        With DBCmd
            .CommandText = "INSERT INTO secciones (ndepartamento, seccion) values(@ndepartamento,@seccion)"
            .Parameters.AddWithValue("@ndepartamento", CStr(secciones.depsec.SelectedIndex))
            .Parameters.AddWithValue("@seccion", secciones.descseccion.Text)
            .CommandType = CommandType.Text
            .Connection = DBCon
            .ExecuteNonQuery()
            DBCon.Close()
        End With
    End Sub

    ''' <summary>
    ''' Updates the section whose ID is in codseccionn with the new name and department index, then
    ''' disables guarsec.
    ''' </summary>
    Public Sub guardardseccion()

        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()

        Dim DBCmd As New MySqlCommand
        With DBCmd
            .CommandText = "update secciones set seccion= @seccion, ndepartamento= @ndepartamento Where ID = @id"
            .Parameters.AddWithValue("@seccion", secciones.descseccionn.Text)
            .Parameters.AddWithValue("@ndepartamento", CStr(secciones.depsecn.SelectedIndex))
            .Parameters.AddWithValue("@id", secciones.codseccionn.Text)
            .CommandType = CommandType.Text
            .Connection = DBCon

            .ExecuteNonQuery()
            DBCon.Close()

            secciones.guarsec.Enabled = False

        End With
    End Sub

    ''' <summary>
    ''' Updates the department whose ID is in coddepartamenton, then reloads the edit fields and the
    ''' grid and disables guardep.
    ''' </summary>
    Public Sub guardardepartamento()

        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()

        Dim DBCmd As New MySqlCommand
        With DBCmd
            .CommandText = "update departamentos set descripcion= @descripcion Where ID = @id"
            .Parameters.AddWithValue("@descripcion", departamentos.descdepartamenton.Text)
            .Parameters.AddWithValue("@id", departamentos.coddepartamenton.Text)
            .CommandType = CommandType.Text
            .Connection = DBCon

            .ExecuteNonQuery()

            DBCon.Close()
            Call SHOWDATA2()
            Call showgrid2()
            departamentos.guardep.Enabled = False

        End With
    End Sub

    ''' <summary>
    ''' Resets horarioALTA to a localized placeholder, then reads all departments into the edit
    ''' fields. Each row overwrites the previous one, so the fields end on the last row read. If the
    ''' table is empty, the fields are left unchanged.
    ''' </summary>
    Private Sub SHOWDATA2()

        altausuario.horarioALTA.Items.Clear()
        Select Case idioma
            Case 0
                altausuario.horarioALTA.Items.Add("Escoja Seccion")
            Case 1
                altausuario.horarioALTA.Items.Add("Select Section")
        End Select
        altausuario.horarioALTA.SelectedIndex = 0

        Dim dReader As IDataReader

        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()

        Dim DBCmd As New MySqlCommand
        With DBCmd
            .Connection = DBCon

            .CommandText = "SELECT * FROM Departamentos"

            .CommandType = CommandType.Text


            Try
                dReader = .ExecuteReader()

            Catch
                ListBox1.Items.Add("Error " & Err.Description)

                Exit Sub
            End Try

            While dReader.Read()

                departamentos.coddepartamenton.Text = dReader("id")
                departamentos.descdepartamenton.Text = dReader("descripcion")

            End While
            dReader = Nothing
            DBCon.Close()
        End With
    End Sub


    ''' <summary>
    ''' Applies the last-id-plus-one rule to secciones and writes the result to secciones.codseccion
    ''' after the connection is closed.
    ''' </summary>
    Public Sub ultid3()
        Dim valor As Integer
        Dim dReader As IDataReader
        Dim nomtabla As String
        Dim DBCmd As New MySqlCommand

        nomtabla = "secciones"


        If Not DBCon Is Nothing Then DBCon.Close()
        DBCon.Open()


        DBCmd.Connection = DBCon

        DBCmd.CommandText = "select * from " & nomtabla & ";"


        Try
            dReader = DBCmd.ExecuteReader()

        Catch
            MsgBox("Error")
            Exit Sub
        End Try


        While dReader.Read()

            valor = dReader("id")
        End While

        dReader.Close()
        dReader = Nothing
        DBCon.Close()

        secciones.codseccion.Text = valor + 1
    End Sub

    ''' <summary>
    ''' Refills the department combos, including secciones.depsec and depsecn, and the suggested
    ''' section code before showing the sections dialog modally.
    ''' </summary>
    Private Sub SeccionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeccionesToolStripMenuItem.Click
        Call llenardepartamentos()
        Call ultid3()
        secciones.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clears the previous id, sets the shared mode tipo to "Comprobacion", and starts
    ''' identification with the value NSDK.NSDK_GetHuella returns. In UserIdentifymanual, the same
    ''' mode only reveals GroupBox1.
    ''' </summary>
    Private Sub ComprobacionDeHuellasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComprobacionDeHuellasToolStripMenuItem.Click
        textcompro.Text = ""
        tipo = "Comprobacion"
        UserIdentify(NSDK.NSDK_GetHuella())
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Hides GroupBox1, the panel that the "Comprobacion" mode makes visible.
    ''' </summary>
    Private Sub ok_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        GroupBox1.Visible = False
    End Sub
End Class
