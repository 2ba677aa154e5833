Imports System.IO
Imports CalvaRio.My

''' <summary>Los datos maestros: usuarios, departamentos, secciones, horarios, tipos de incidencia, empresa y copia.</summary>
<Collection("Programa")>
Public Class DatosPruebas

    ''' <summary>
    ''' Taking the fixture makes xUnit inject the shared Programa; the tests call Programa's members
    ''' directly.
    ''' </summary>
    Public Sub New(ByVal p As Programa)
    End Sub

    Private Shared Function Nuevo() As String
        ' Eight hex characters of a new GUID give names that differ between runs, so rows left by
        ' earlier runs don't collide.
        Return Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>Lo que hace el usuario al pulsar en la fila cuya columna tiene ese valor.</summary>
    Private Shared Sub Pulsar(ByVal g As DataGridView, ByVal columna As String, ByVal valor As String)
        For Each fila As DataGridViewRow In g.Rows
            If CStr(fila.Cells(columna).Value.ToString) = valor Then
                Interfaz.ClicFila(g, fila.Index)
                Exit Sub
            End If
        Next
        ' Throwing when no row matches makes a missing row fail the test, rather than silently
        ' clicking nothing.
        Throw New Exception(valor & " no esta en la rejilla")
    End Sub

    <Fact>
    Public Sub Lista_de_usuarios_muestra_todos_y_guarda_el_usuario_modificado()
        Dim n = {Nuevo(), Nuevo(), Nuevo()}
        For Each nombre In n.Take(2)
            ' The first two users get every field filled, with departamento, seccion and horario
            ' at position 0.
            Programa.Sql("INSERT INTO usuarios(nombre,apellidos,telefono,fechaalta,email,anacimiento,cargo,infoextra,departamento,seccion,horario,df,activo) values(@0,'Ruiz','600','2026-01-02','a@b.es','1980','Jefe','nada','0','0','0','f','1')", nombre)
        Next
        ' El ultimo, el que la lista muestra al abrirse, sin apellidos ni los demas datos.
        Programa.Sql("INSERT INTO usuarios(nombre,departamento,seccion,horario,df,activo) values(@0,'0','0','0','f','1')", n(2))
        ' The second user is the one edited; Pulsar finds its row by this id in the id column.
        Dim id = CStr(Programa.Sql("SELECT id FROM usuarios WHERE nombre = @0", n(1)).Rows(0)(0))
        ' These are filled inside the handler and checked only after the menu click returns.
        Dim visto As String = Nothing, editable As String = Nothing, tras As List(Of String) = Nothing, ultimo As String = Nothing
        Interfaz.Responder("listusu", _
            Sub(f)
                Dim l = CType(f, CalvaRio.listusu)
                ' Read before any click, so it shows what listusu displays on opening. The assert
                ' expects n(2) with its four other fields empty, the nulls celda turns into "".
                ultimo = String.Join("|", l.nombre.Text, l.apellidos.Text, l.telefono.Text, l.email.Text, l.CARGO.Text)
                Assert.Subset(New HashSet(Of String)(Interfaz.Columna(l.DataGrid1, "nombre")), New HashSet(Of String)(n))
                Pulsar(l.DataGrid1, "id", id)
                ' nombre.ReadOnly must still be True here, because listusu_Load locks the controls
                ' until modi is pressed.
                visto = l.cod.Text & " " & l.nombre.Text & " " & l.CARGO.Text & " " & l.nombre.ReadOnly
                l.modi.PerformClick()
                ' Guardar no lleva email, fecha de alta ni año de nacimiento: siguen sin poderse cambiar.
                editable = l.nombre.ReadOnly & " " & l.email.ReadOnly & " " & l.falta.ReadOnly & " " & l.ANACIMIENTO.ReadOnly
                l.nombre.Text = "Nuevo" & n(1)
                l.telefono.Text = "699"
                ' Unchecking Activo must be stored as activo 0, as the query after the form closes
                ' checks.
                l.Activo.Checked = False
                l.guar.PerformClick()
                tras = Interfaz.Columna(l.DataGrid1, "nombre")
                l.Button1.PerformClick()
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().ListadoDeUsuariosToolStripMenuItem.PerformClick())
        ' The incomplete user is deleted before the asserts, so a failing assertion doesn't leave
        ' it behind.
        Programa.Sql("DELETE FROM usuarios WHERE nombre = @0", n(2))
        Assert.Equal(n(2) & "||||", ultimo)
        Assert.Equal(id & " " & n(1) & " Jefe True", visto)
        ' Only nombre became writable; email, falta and ANACIMIENTO stay read-only because
        ' habilitar never touches them.
        Assert.Equal("False True True True", editable)
        Dim fila = Programa.Sql("SELECT nombre, telefono, activo FROM usuarios WHERE id = @0", id).Rows(0)
        Assert.Equal({"Nuevo" & n(1), "699", "0"}, {fila(0), fila(1), fila(2)})
        Assert.Contains("Nuevo" & n(1), tras)
        ' Button1 closed the form, so its default instance must no longer be visible.
        Assert.False(Interfaz.Ejecutar(Function() MyProject.Forms.listusu.Visible))
    End Sub

    <Fact>
    Public Sub Departamentos_anade_varios_refresca_las_listas_y_modifica_uno()
        Dim d = {Nuevo(), Nuevo()}
        Dim codigos As New List(Of String), cargado As String = Nothing
        Interfaz.Responder("departamentos", _
            Sub(f)
                Dim p = CType(f, CalvaRio.departamentos)
                For Each nombre In d
                    ' coddepartamento is read before each Button1 click, so it records the id the
                    ' form proposes for the next department. The later assertion requires it to
                    ' equal the id the row really got.
                    codigos.Add(p.coddepartamento.Text)
                    p.descdepartamento.Text = nombre
                    p.Button1.PerformClick()
                Next
                Pulsar(p.DataGrid2, "descripcion", d(0))
                cargado = p.descdepartamenton.Text & " " & p.guardep.Enabled
                p.descdepartamenton.Text = "Mod" & d(0)
                p.guardep.PerformClick()
                f.Close()
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().DepartametosToolStripMenuItem.PerformClick())
        ' Each department is looked up under either its name or its modified name, because the
        ' first one was renamed.
        Dim ids = d.Select(Function(x) CStr(Programa.Sql("SELECT id FROM departamentos WHERE descripcion IN (@0, @1)", x, "Mod" & x).Rows(0)(0))).ToList()
        Assert.Equal(ids, codigos)
        Assert.Equal(d(0) & " True", cargado)
        Assert.Equal("Mod" & d(0), Programa.Sql("SELECT descripcion FROM departamentos WHERE id = @0", ids(0)).Rows(0)(0))
        ' The second department must also appear in altausuario's list, so adding one refreshes
        ' that form's combo too.
        Assert.Contains(d(1), Interfaz.Ejecutar(Function() MyProject.Forms.altausuario.departamentoALTA.Items.Cast(Of Object).Select(Function(x) x.ToString).ToList()))
    End Sub

    <Fact>
    Public Sub Secciones_de_un_departamento_se_anaden_modifican_y_salen_en_nuevo_usuario()
        Dim dep = Nuevo(), s = {Nuevo(), Nuevo()}
        Programa.Sql("INSERT INTO departamentos(descripcion) values(@0)", dep)
        Dim n As Integer, rejilla As List(Of String) = Nothing, cargado As String = Nothing
        Interfaz.Responder("secciones", _
            Sub(f)
                Dim p = CType(f, CalvaRio.secciones)
                ' The department's position n in depsec is what ends up in ndepartamento, as the
                ' later query on ndepartamento = n requires.
                n = p.depsec.Items.IndexOf(dep)
                p.depsec.SelectedIndex = n
                For Each nombre In s
                    p.descseccion.Text = nombre
                    p.Button1.PerformClick()
                Next
                ' Read after both adds, so the grid must hold exactly the two new sections, in
                ' order.
                rejilla = Interfaz.Columna(p.DataGrid3, "seccion")
                Pulsar(p.DataGrid3, "seccion", s(1))
                ' Clicking a row must set depsecn to the department by its stored position and
                ' enable guarsec.
                cargado = p.depsecn.Text & " " & p.guarsec.Enabled
                p.descseccionn.Text = "Mod" & s(1)
                p.guarsec.PerformClick()
                f.Close()
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().SeccionesToolStripMenuItem.PerformClick())
        Assert.Equal(s.ToList(), rejilla)
        Assert.Equal(dep & " True", cargado)
        Assert.Equal({s(0), "Mod" & s(1)}, Programa.Sql("SELECT seccion FROM secciones WHERE ndepartamento = @0 ORDER BY id", CStr(n)).Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Dim enAlta As List(Of String) = Nothing
        Interfaz.Responder("altausuario", _
            Sub(f)
                Dim a = CType(f, CalvaRio.altausuario)
                ' Picking the department by the same position must fill seccionalta with the
                ' prompt followed by both sections.
                a.departamentoALTA.SelectedIndex = n
                enAlta = a.seccionalta.Items.Cast(Of Object).Select(Function(x) x.ToString).ToList()
                a.Button3.PerformClick()
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().AltaDeUsuarioToolStripMenuItem.PerformClick())
        Assert.Equal({"Escoja Seccion", s(0), "Mod" & s(1)}, enAlta)
    End Sub

    ''' <summary>
    ''' Fills one day's controls, found by name with the day number appended. The second shift is
    ''' always 15:00 to 18:00.
    ''' </summary>
    Private Shared Sub Rellenar(ByVal f As Form, ByVal d As Integer, ByVal e1 As String, ByVal s1 As String, ByVal labo As Boolean)
        f.Controls.Find("hentr1_" & d, True)(0).Text = e1
        f.Controls.Find("hsal1_" & d, True)(0).Text = s1
        f.Controls.Find("hentr2_" & d, True)(0).Text = "15:00"
        f.Controls.Find("hsal2_" & d, True)(0).Text = "18:00"
        CType(f.Controls.Find("labo_" & d, True)(0), CheckBox).Checked = labo
    End Sub

    <Fact>
    Public Sub Nuevo_horario_muestra_el_numero_y_guarda_los_siete_dias()
        Dim numeros As New List(Of String)
        ' Two rounds check that the proposed number is MAX(id) + 1 each time.
        For Each entrada In {"07:00", "08:30"}
            Interfaz.Responder("Nhorario", _
                Sub(f)
                    numeros.Add(CType(f, CalvaRio.Nhorario).Numnhorario.Text)
                    For d = 0 To 6
                        ' Day d leaves at "1d:00" and is marked only for d below 5. So d = 1 gives
                        ' 11:00, and d = 4 and d = 5 fall on either side of the cut, which are the
                        ' asserted mhs1, vl and sl.
                        Rellenar(f, d, entrada, "1" & d & ":00", d < 5)
                    Next
                    Interfaz.Pulsar("Button1")(f)
                End Sub)
            ' Read before the click, so the expected number is the current maximum plus one.
            Dim esperado = CInt(Programa.Sql("SELECT MAX(id) FROM horarios").Rows(0)(0)) + 1
            Interfaz.Ejecutar(Sub() Programa.Form1().NuevoHorarioToolStripMenuItem.PerformClick())
            Assert.Equal(CStr(esperado), numeros.Last())
            Dim h = Programa.Sql("SELECT lhe1, mhs1, dhs2, vl, sl FROM horarios WHERE id = @0", esperado).Rows(0)
            Assert.Equal({entrada, "11:00", "18:00", "1", "0"}, h.ItemArray.Select(Function(x) x.ToString).ToArray())
        Next
    End Sub

    <Fact>
    Public Sub Lista_de_horarios_muestra_el_escogido_y_guarda_los_cambios()
        Dim ids As New List(Of String)
        For Each entrada In {"06:10", "06:20"}
            ' Una copia del horario 1 (laborable el lunes, no el domingo) con otra entrada.
            Programa.Sql("CREATE TEMPORARY TABLE h SELECT * FROM horarios WHERE id = 1; UPDATE h SET id = 0, lhe1 = @0, jhe1 = @0; INSERT INTO horarios SELECT * FROM h; DROP TEMPORARY TABLE h", entrada)
            ' The copy was inserted with id 0, which MySQL's auto-increment replaces with a new
            ' id, so MAX(id) is the copy just made.
            ids.Add(CStr(Programa.Sql("SELECT MAX(id) FROM horarios").Rows(0)(0)))
        Next
        Dim vistos As New List(Of String), volvio As Boolean
        Interfaz.Responder("listhorarios", _
            Sub(f)
                Dim l = CType(f, CalvaRio.listhorarios)
                For Each id In ids
                    ' snhorario is matched by item text, which listhorarios turns back into the
                    ' number with Val.
                    l.snhorario.SelectedIndex = l.snhorario.Items.Cast(Of Object).Select(Function(x) x.ToString).ToList().IndexOf(id)
                    l.Button5.PerformClick()
                    ' hentr1_3 must show the entry written into jhe1. The day flags must come from
                    ' the copied schedule 1, with GroupBox2 shown.
                    vistos.Add(l.nhorario.Text & " " & l.hentr1_3.Text & " " & l.labo_0.Checked & " " & l.labo_6.Checked & " " & l.GroupBox2.Visible)
                    l.Button4.PerformClick()
                Next
                ' Button4 must have brought back GroupBox1.
                volvio = l.GroupBox1.Visible
                ' ids(1) is still selected, so Button5 reloads it and the day-6 change below is
                ' saved under ids(1).
                l.Button5.PerformClick()
                Rellenar(l, 6, "10:00", "14:00", True)
                l.Button2.PerformClick()
                l.Button3.PerformClick()
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().ListadoDeHorariosToolStripMenuItem.PerformClick())
        Assert.Equal({ids(0) & " 06:10 True False True", ids(1) & " 06:20 True False True"}, vistos)
        Assert.True(volvio)
        ' Only day 6 changed; lhe1 and ll keep the copied values, so saving writes the other days
        ' back unchanged.
        Dim h = Programa.Sql("SELECT dhe1, dhs1, dl, lhe1, ll FROM horarios WHERE id = @0", ids(1)).Rows(0)
        Assert.Equal({"10:00", "14:00", "1", "06:20", "1"}, h.ItemArray.Select(Function(x) x.ToString).ToArray())
        Assert.False(Interfaz.Ejecutar(Function() MyProject.Forms.listhorarios.Visible))
    End Sub

    <Fact>
    Public Sub Tipos_de_incidencia_muestra_los_nueve_guarda_y_salen_en_la_lista_de_incidencias()
        Dim viejo = Nuevo()
        ' Giving each type a known old name shows the form loads the current rows rather than
        ' fixed text.
        Programa.Sql("UPDATE tipos_incidencia SET descripcion = CONCAT(@0, id) WHERE id <= 9", viejo)
        Dim vistos As New List(Of String), nuevos = Enumerable.Range(1, 9).Select(Function(i) "T" & i & Nuevo()).ToArray()
        Interfaz.Responder("tipoinici", _
            Sub(f)
                For i = 1 To 9
                    ' Controls t1 to t9 hold the types in id order.
                    vistos.Add(f.Controls.Find("t" & i, True)(0).Text)
                    f.Controls.Find("t" & i, True)(0).Text = nuevos(i - 1)
                Next
                Interfaz.Pulsar("Button1")(f)
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().TiposDeIncidenciaToolStripMenuItem.PerformClick())
        Assert.Equal(Enumerable.Range(1, 9).Select(Function(i) viejo & i), vistos)
        Assert.Equal(nuevos, Programa.Sql("SELECT descripcion FROM tipos_incidencia WHERE id <= 9 ORDER BY id").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
        Dim lista As List(Of String) = Nothing
        Interfaz.Responder("listinci", _
            Sub(f)
                lista = CType(f, CalvaRio.listinci).linci.Items.Cast(Of Object).Select(Function(x) x.ToString).ToList()
                Interfaz.Pulsar("Button2")(f)
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().MarcarIncidenciaToolStripMenuItem.PerformClick())
        ' Item 0 of linci is the prompt, so item i is type i, shown as "id - descripcion", the
        ' format listinci splits at its first space.
        Assert.Equal("3 - " & nuevos(2), lista(3))
        Assert.Equal("9 - " & nuevos(8), lista(9))
    End Sub

    <Fact>
    Public Sub Empresa_guarda_los_datos_y_el_arranque_los_muestra()
        Dim d = {"Emp" & Nuevo(), "B" & Nuevo(), "Calle " & Nuevo(), "91" & Nuevo().Substring(0, 6)}
        Interfaz.Responder("empresa", _
            Sub(f)
                Dim e = CType(f, CalvaRio.empresa)
                e.nempresa.Text = d(0) : e.nif.Text = d(1) : e.direccion.Text = d(2) : e.telefono.Text = d(3)
                e.Button1.PerformClick()
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().EmpresaToolStripMenuItem.PerformClick())
        Assert.Equal(d, Programa.Sql("SELECT empresa, nif, direccion, telefono FROM empresa WHERE id = 1").Rows(0).ItemArray.Select(Function(x) CStr(x)).ToArray())
        ' Un arranque nuevo: un formulario empresa sin datos que Form1_Load llena con showempresa.
        Interfaz.Ejecutar(Sub()
                              ' Disposing the default instance makes the next access build a
                              ' fresh, empty form, which showempresa must fill from the database.
                              MyProject.Forms.empresa.Dispose()
                              Programa.Form1().showempresa()
                          End Sub)
        Dim vistos As String() = Nothing
        Interfaz.Responder("empresa", _
            Sub(f)
                Dim e = CType(f, CalvaRio.empresa)
                vistos = {e.nempresa.Text, e.nif.Text, e.direccion.Text, e.telefono.Text}
                e.Button2.PerformClick()
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().EmpresaToolStripMenuItem.PerformClick())
        Assert.Equal(d, vistos)
    End Sub

    ''' <summary>
    ''' Presses Button1 then Button2 on copia and returns every message shown, joined by line feeds.
    ''' </summary>
    Private Shared Function Copiar() As String
        Interfaz.LimpiarMensajes()
        Interfaz.Responder("copia", _
            Sub(f)
                Interfaz.Pulsar("Button1")(f)
                Interfaz.Pulsar("Button2")(f)
            End Sub)
        Interfaz.Ejecutar(Sub() Programa.Form1().CopiaDeSeguridadDeLaBaseDeDatosToolStripMenuItem.PerformClick())
        Return String.Join(vbLf, Interfaz.Mensajes)
    End Function

    <Fact>
    Public Sub Copia_de_seguridad_vuelca_DCPR_con_sus_filas_y_dice_donde()
        Dim dep = Nuevo()
        Programa.Sql("INSERT INTO departamentos(descripcion) values(@0)", dep)
        Dim mensaje = Copiar()
        Assert.StartsWith("Copia de seguridad guardada en " & Programa.Carpeta, mensaje)
        ' The file path is whatever follows the fixed prefix of the message.
        Dim fichero = mensaje.Substring("Copia de seguridad guardada en ".Length)
        Assert.Contains(dep, File.ReadAllText(fichero))
    End Sub

    <Fact>
    Public Sub Copia_de_seguridad_con_la_contrasena_mal_dice_que_fallo()
        ' The Finally block restores the right password, so a failed assertion doesn't break the
        ' tests that run afterwards.
        Try
            Interfaz.Ejecutar(Sub() MySettings.Default.password = "mala")
            Assert.StartsWith("No se pudo hacer la copia de seguridad: ", Copiar())
        Finally
            Interfaz.Ejecutar(Sub() MySettings.Default.password = Programa.Clave)
        End Try
    End Sub
End Class
