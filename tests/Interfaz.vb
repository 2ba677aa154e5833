Imports System.Reflection
Imports System.Threading

''' <summary>
''' Ayudante de las pruebas. Los formularios por defecto de My.Forms son de cada hilo, asi que todo
''' lo que toca el programa corre en un solo hilo de interfaz. Mientras ese hilo espera en una
''' ventana modal (MsgBox, InputBox, ShowDialog), un temporizador contesta por el usuario: los
''' mensajes se anotan en Mensajes y se aceptan; las demas ventanas reciben, por orden, las
''' acciones dadas con Responder para su clase.
''' </summary>
Public Module Interfaz
    Private hilo As Thread
    Private marshal As Control
    Private ReadOnly respuestas As New List(Of KeyValuePair(Of String, Action(Of Form)))
    Private ReadOnly atendidas As New HashSet(Of Form)
    Public ReadOnly Mensajes As New List(Of String)
    ''' <summary>En un proceso hijo, cada mensaje se escribe tambien en la salida.</summary>
    Public Eco As Boolean
    ''' <summary>Lo que contestan los MsgBox de Si/No.</summary>
    Public RespuestaSiNo As DialogResult = DialogResult.Yes

    Private Sub Iniciar()
        If hilo IsNot Nothing Then Exit Sub
        Dim listo As New ManualResetEvent(False)
        Dim fallo As Exception = Nothing
        hilo = New Thread(Sub()
                              Try
                                  marshal = New Control()
                                  marshal.CreateControl()
                                  Dim h = marshal.Handle
                                  Dim t As New Windows.Forms.Timer With {.Interval = 150}
                                  AddHandler t.Tick, AddressOf Contestar
                                  t.Start()
                              Catch ex As Exception
                                  fallo = ex
                              End Try
                              listo.Set()
                              If fallo Is Nothing Then Application.Run()
                          End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.IsBackground = True
        hilo.Start()
        listo.WaitOne()
        If fallo IsNot Nothing Then Throw New Exception("No arranca el hilo de interfaz", fallo)
    End Sub

    ''' <summary>Corre la accion en el hilo de interfaz y espera a que acabe (como mucho 3 minutos).</summary>
    Public Sub Ejecutar(ByVal accion As Action)
        Iniciar()
        ' Ya en el hilo de interfaz (una accion que llama a otra): se corre sin esperar a si mismo.
        If Not marshal.InvokeRequired Then accion() : Exit Sub
        Dim fallo As Exception = Nothing
        Dim r = marshal.BeginInvoke(New MethodInvoker(Sub()
                                                          Try
                                                              accion()
                                                          Catch ex As Exception
                                                              fallo = ex
                                                          End Try
                                                          ' Una ventana ya cerrada (las de My.Forms se reusan) vuelve a contestarse si se abre otra vez.
                                                          atendidas.RemoveWhere(Function(f) Not f.Visible)
                                                      End Sub))
        If Not r.AsyncWaitHandle.WaitOne(180000) Then Throw New TimeoutException("La accion no acabo")
        marshal.EndInvoke(r)
        If fallo IsNot Nothing Then Throw New Exception("Fallo en el hilo de interfaz", fallo)
    End Sub

    Public Function Ejecutar(Of T)(ByVal funcion As Func(Of T)) As T
        Dim valor As T
        Ejecutar(Sub() valor = funcion())
        Return valor
    End Function

    ''' <summary>Accion para la proxima ventana modal de esa clase (p. ej. "registro").</summary>
    Public Sub Responder(ByVal clase As String, ByVal accion As Action(Of Form))
        SyncLock respuestas
            respuestas.Add(New KeyValuePair(Of String, Action(Of Form))(clase, accion))
        End SyncLock
    End Sub

    ''' <summary>Una respuesta que pulsa el boton dado del formulario.</summary>
    Public Function Pulsar(ByVal boton As String) As Action(Of Form)
        Return Sub(f) CType(f.Controls.Find(boton, True)(0), Button).PerformClick()
    End Function

    ''' <summary>Una respuesta para un InputBox: escribe el texto y acepta.</summary>
    Public Function Escribir(ByVal texto As String) As Action(Of Form)
        Return Sub(f)
                   Dim caja = Todos(f).OfType(Of TextBox)().First()
                   caja.Text = texto
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    Private Function Todos(ByVal c As Control) As IEnumerable(Of Control)
        Dim lista As New List(Of Control)
        For Each h As Control In c.Controls
            lista.Add(h)
            lista.AddRange(Todos(h))
        Next
        Return lista
    End Function

    ''' <summary>Un clic del usuario en una fila de la rejilla.</summary>
    Public Sub ClicFila(ByVal g As DataGridView, ByVal fila As Integer)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(0, fila)})
    End Sub

    ''' <summary>Los valores de una columna de la rejilla, fila a fila.</summary>
    Public Function Columna(ByVal g As DataGridView, ByVal nombre As String) As List(Of String)
        Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(nombre).Value.ToString).ToList()
    End Function

    Public Sub LimpiarMensajes()
        SyncLock Mensajes
            Mensajes.Clear()
        End SyncLock
    End Sub

    Private Sub Contestar(ByVal sender As Object, ByVal e As EventArgs)
        Dim abiertas As New List(Of Form)
        For Each f As Form In Application.OpenForms
            abiertas.Add(f)
        Next
        atendidas.RemoveWhere(Function(f) Not f.Visible)
        For i As Integer = abiertas.Count - 1 To 0 Step -1
            Dim f = abiertas(i)
            If Not f.Visible Or Not f.Modal Or atendidas.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                SyncLock Mensajes
                    Mensajes.Add(CStr(Campo(f, "msgbox_text")))
                    If Eco Then Console.WriteLine("MENSAJE: " & CStr(Campo(f, "msgbox_text")))
                End SyncLock
                atendidas.Add(f)
                Dim botones = CType(Campo(f, "msgbox_buttons"), MessageBoxButtons)
                f.DialogResult = If(botones = MessageBoxButtons.YesNo Or botones = MessageBoxButtons.YesNoCancel, RespuestaSiNo, DialogResult.OK)
                Exit For
            End If
            Dim accion As Action(Of Form) = Nothing
            SyncLock respuestas
                Dim n = respuestas.FindIndex(Function(r) r.Key = f.GetType().Name)
                If n >= 0 Then
                    accion = respuestas(n).Value
                    respuestas.RemoveAt(n)
                End If
            End SyncLock
            If accion IsNot Nothing Then
                atendidas.Add(f)
                ' Fuera del Tick: si la accion abre otra ventana modal, el temporizador sigue contestando.
                marshal.BeginInvoke(New MethodInvoker(Sub()
                                                          Try
                                                              accion(f)
                                                          Catch ex As Exception
                                                              SyncLock Mensajes
                                                                  Mensajes.Add("ERROR EN LA RESPUESTA: " & ex.Message)
                                                              End SyncLock
                                                          End Try
                                                      End Sub))
            End If
            Exit For
        Next
    End Sub

    Private Function Campo(ByVal o As Object, ByVal nombre As String) As Object
        Return o.GetType().GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function
End Module
