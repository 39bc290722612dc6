Imports System.Data.Odbc
Imports System.IO
Imports System.Threading

''' <summary>
''' What the tests share: one UI thread with its message loop, where the program runs as it would
''' for a person; answers for the modal windows it opens; the databases put back as the stand-in
''' script leaves them; and plain queries to check what the program wrote.
''' </summary>
Friend Module Apoyo
    Private Class Respuesta
        Public Condicion As Func(Of Form, Boolean)
        Public Accion As Action(Of Form)
    End Class

    Private ctlUI As Control
    Private respuestas As New List(Of Respuesta)
    Private atendidas As New HashSet(Of Form)
    Private vistasDesde As New Dictionary(Of Form, Date)
    ''' <summary>
    ''' The text of every modal window answered or closed, in order.
    ''' </summary>
    Friend Avisos As New List(Of String)
    ''' <summary>
    ''' Exceptions that escaped to the UI thread's message loop.
    ''' </summary>
    Friend ErroresUI As New List(Of Exception)

    ''' <summary>
    ''' The program's default form instances (those of the UI thread, when read there).
    ''' </summary>
    Friend ReadOnly Property Formas() As OrdenesPdeBolsos.My.MyProject.MyForms
        Get
            Return OrdenesPdeBolsos.My.MyProject.Forms
        End Get
    End Property

    Friend ReadOnly Raiz As String = BuscarRaiz()
    Friend ReadOnly Salida As String = AppDomain.CurrentDomain.BaseDirectory

    Private Function BuscarRaiz() As String
        Dim stCarpeta As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(stCarpeta, "stubs", "puntodeventa.sql"))
            stCarpeta = Path.GetDirectoryName(stCarpeta.TrimEnd("/"c))
        Loop
        Return stCarpeta
    End Function

#Region "Hilo de la interfaz"
    Private Sub IniciarHilo()
        If ctlUI IsNot Nothing Then Exit Sub
        Dim listo As New ManualResetEventSlim
        Dim hilo As New Thread(Sub()
                                   Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
                                   Thread.CurrentThread.CurrentUICulture = Thread.CurrentThread.CurrentCulture
                                   Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
                                   AddHandler Application.ThreadException, Sub(s, e) SyncLockAdd(ErroresUI, e.Exception)
                                   ctlUI = New Control
                                   ctlUI.CreateControl()
                                   Dim tmr As New Windows.Forms.Timer With {.Interval = 150}
                                   AddHandler tmr.Tick, AddressOf RevisarDialogos
                                   tmr.Start()
                                   listo.Set()
                                   Application.Run()
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.IsBackground = True
        hilo.Start()
        listo.Wait()
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Raiz, "stubs") & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Private Sub SyncLockAdd(Of T)(ByVal lista As List(Of T), ByVal elemento As T)
        SyncLock lista
            lista.Add(elemento)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs accion on the UI thread and waits for it, answering the windows it opens; what it
    ''' throws, or what escaped to the message loop meanwhile, fails the test here.
    ''' </summary>
    Friend Sub EnUI(ByVal accion As Action, Optional ByVal inSegundos As Integer = 120)
        IniciarHilo()
        Dim listo As New ManualResetEventSlim
        Dim errorUI As Exception = Nothing
        ctlUI.BeginInvoke(New MethodInvoker(Sub()
                                                Try
                                                    accion()
                                                Catch ex As Exception
                                                    errorUI = ex
                                                Finally
                                                    listo.Set()
                                                End Try
                                            End Sub))
        If Not listo.Wait(TimeSpan.FromSeconds(inSegundos)) Then
            Throw New TimeoutException("La interfaz no terminó; avisos: " & AvisosVistos() & "; errores: " & String.Join(" / ", ErroresUI.Select(Function(ex) ex.ToString).ToArray))
        End If
        If errorUI IsNot Nothing Then Throw New Exception(errorUI.Message, errorUI)
        SyncLock ErroresUI
            If ErroresUI.Count > 0 Then
                Dim exPrimero As Exception = ErroresUI(0)
                ErroresUI.Clear()
                Throw New Exception("En la interfaz: " & exPrimero.Message, exPrimero)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Starts accion on the UI thread without waiting for it (as the program's Main, which runs
    ''' until its dashboard closes).
    ''' </summary>
    Friend Sub EnUISinEsperar(ByVal accion As Action)
        IniciarHilo()
        ctlUI.BeginInvoke(New MethodInvoker(Sub()
                                                Try
                                                    accion()
                                                Catch ex As Exception
                                                    SyncLockAdd(ErroresUI, ex)
                                                End Try
                                            End Sub))
    End Sub

    Friend Function EsperarQue(ByVal condicion As Func(Of Boolean), Optional ByVal inSegundos As Integer = 60) As Boolean
        Dim dtFin As Date = Now.AddSeconds(inSegundos)
        Do Until Now > dtFin
            Dim blCumple As Boolean = False
            EnUI(Sub() blCumple = condicion())
            If blCumple Then Return True
            Thread.Sleep(200)
        Loop
        Return False
    End Function
#End Region

#Region "Ventanas modales"
    ''' <summary>
    ''' The next modal window for which condicion holds gets accion, once.
    ''' </summary>
    Friend Sub Responder(ByVal condicion As Func(Of Form, Boolean), ByVal accion As Action(Of Form))
        SyncLock respuestas
            respuestas.Add(New Respuesta With {.Condicion = condicion, .Accion = accion})
        End SyncLock
    End Sub

    ''' <summary>
    ''' The next message box titled stTitulo gets its button stBoton pressed.
    ''' </summary>
    Friend Sub ResponderMensaje(ByVal stTitulo As String, Optional ByVal stBoton As String = "&Aceptar")
        Responder(Function(f) f.Text = stTitulo, Sub(f) Boton(f, stBoton).PerformClick())
    End Sub

    Friend Sub OlvidarRespuestas()
        SyncLock respuestas
            respuestas.Clear()
        End SyncLock
        SyncLock Avisos
            Avisos.Clear()
        End SyncLock
    End Sub

    Friend Function AvisosVistos() As String
        SyncLock Avisos
            Return String.Join(" / ", Avisos.ToArray)
        End SyncLock
    End Function

    ''' <summary>
    ''' Presses a button as a person would: once the window has caught up, and only if it can be
    ''' reached (shown and enabled).
    ''' </summary>
    Friend Sub Pulsar(ByVal btnBoton As Button)
        Application.DoEvents()
        Assert.True(btnBoton.CanSelect, btnBoton.Name & " no se puede pulsar")
        btnBoton.PerformClick()
    End Sub

    Friend Function Boton(ByVal ctlDentro As Control, ByVal stTexto As String) As Button
        Return CType(Buscar(ctlDentro, Function(c) TypeOf c Is Button AndAlso c.Text = stTexto), Button)
    End Function

    Friend Function Buscar(ByVal ctlDentro As Control, ByVal condicion As Func(Of Control, Boolean)) As Control
        For Each ctlHijo As Control In ctlDentro.Controls
            If condicion(ctlHijo) Then Return ctlHijo
            Dim ctlNieto As Control = Buscar(ctlHijo, condicion)
            If ctlNieto IsNot Nothing Then Return ctlNieto
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Calls a private event handler of a form, as the key or event would.
    ''' </summary>
    Friend Sub Invocar(ByVal objDueño As Object, ByVal stMetodo As String, ParamArray Argumentos() As Object)
        objDueño.GetType().GetMethod(stMetodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(objDueño, Argumentos)
    End Sub

    ''' <summary>
    ''' What a window manager does for a window it brings to the front: Xvfb runs none, so Mono
    ''' raises no Activated event by itself.
    ''' </summary>
    Friend Sub Activar(ByVal frmVentana As Form)
        Invocar(frmVentana, "OnActivated", EventArgs.Empty)
    End Sub

    Friend Function TextoDe(ByVal ctlDentro As Control) As String
        Dim stTexto As String = ctlDentro.Text
        For Each ctlHijo As Control In ctlDentro.Controls
            If TypeOf ctlHijo Is Label OrElse ctlHijo.HasChildren Then stTexto &= " " & TextoDe(ctlHijo)
        Next
        Return stTexto.Trim
    End Function

    ''' <summary>
    ''' Each modal window that shows gets the first answer waiting for it; one that none fits is
    ''' closed after a few seconds and noted as unexpected, so that no test waits forever.
    ''' </summary>
    ''' <summary>
    ''' Notes a window as answered until it hides: a default instance shown again is a new showing.
    ''' </summary>
    Private Sub Atender(ByVal frmDialogo As Form)
        atendidas.Add(frmDialogo)
        vistasDesde(frmDialogo) = Now
        Dim Ocultada As EventHandler = Nothing
        Ocultada = Sub()
                       If frmDialogo.Visible Then Exit Sub
                       atendidas.Remove(frmDialogo)
                       vistasDesde.Remove(frmDialogo)
                       RemoveHandler frmDialogo.VisibleChanged, Ocultada
                   End Sub
        AddHandler frmDialogo.VisibleChanged, Ocultada
    End Sub

    Private Sub RevisarDialogos(ByVal sender As Object, ByVal e As EventArgs)
        atendidas.RemoveWhere(Function(f) f.IsDisposed)
        For Each frmVista As Form In vistasDesde.Keys.Where(Function(f) f.IsDisposed OrElse Not f.Visible).ToList
            vistasDesde.Remove(frmVista)
        Next
        For Each frmAbierta As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If frmAbierta.IsDisposed OrElse Not frmAbierta.Visible OrElse Not frmAbierta.Modal Then Continue For
            If atendidas.Contains(frmAbierta) Then
                ' One answered that stays open long after is closed, so that no test waits forever.
                If vistasDesde.ContainsKey(frmAbierta) AndAlso Now - vistasDesde(frmAbierta) > TimeSpan.FromSeconds(30) Then
                    vistasDesde.Remove(frmAbierta)
                    SyncLockAdd(Avisos, "INESPERADO, sin cerrar: " & TextoDe(frmAbierta))
                    frmAbierta.Close()
                End If
                Continue For
            End If
            If frmAbierta.Name = "MenuDashBoard" Then Continue For
            ' A window is answered once its modal loop runs: its Load may still be pumping messages
            ' (DoEvents) while it already shows.
            If Not vistasDesde.ContainsKey(frmAbierta) Then
                vistasDesde(frmAbierta) = Now
                Continue For
            End If
            If Now - vistasDesde(frmAbierta) < TimeSpan.FromMilliseconds(300) Then Continue For
            Dim deRespuesta As Respuesta = Nothing
            SyncLock respuestas
                deRespuesta = respuestas.FirstOrDefault(Function(r) r.Condicion(frmAbierta))
                If deRespuesta IsNot Nothing Then respuestas.Remove(deRespuesta)
            End SyncLock
            Dim frmDialogo As Form = frmAbierta
            If deRespuesta IsNot Nothing Then
                Atender(frmDialogo)
                SyncLockAdd(Avisos, TextoDe(frmDialogo))
                frmDialogo.BeginInvoke(New MethodInvoker(Sub()
                                                             Try
                                                                 deRespuesta.Accion(frmDialogo)
                                                             Catch ex As Exception
                                                                 SyncLockAdd(ErroresUI, ex)
                                                                 frmDialogo.Close()
                                                             End Try
                                                         End Sub))
            ElseIf Now - vistasDesde(frmDialogo) > TimeSpan.FromSeconds(4) Then
                Atender(frmDialogo)
                SyncLockAdd(Avisos, "INESPERADO: " & TextoDe(frmDialogo))
                frmDialogo.Close()
            End If
        Next
    End Sub
#End Region

#Region "Bases de datos"
    Friend Const CadenaPrueba As String = "DRIVER={MariaDB Unicode};SERVER=localhost;UID=bolsos;PWD=bolsos;CHARSET=utf8mb4;"

    ''' <summary>
    ''' Loads the stand-in point-of-sale databases again.
    ''' </summary>
    Friend Sub RecargarPuntoDeVenta()
        Dim prMysql As Process = Process.Start(New ProcessStartInfo("mysql", "-ubolsos -pbolsos --default-character-set=utf8mb4 -e ""source " &
                                                                    Path.Combine(Raiz, "stubs", "puntodeventa.sql") & """") With {.UseShellExecute = False})
        prMysql.WaitForExit()
        Assert.Equal(0, prMysql.ExitCode)
    End Sub

    Friend Sub Ejecutar(ByVal stSQL As String, ParamArray Valores() As Object)
        Using cnn As New OdbcConnection(CadenaPrueba)
            cnn.Open()
            Dim cmd As New OdbcCommand(stSQL, cnn)
            For Each Valor As Object In Valores
                cmd.Parameters.AddWithValue("@p", Valor)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Friend Function Tabla(ByVal stSQL As String, ParamArray Valores() As Object) As DataTable
        Using cnn As New OdbcConnection(CadenaPrueba)
            cnn.Open()
            Dim cmd As New OdbcCommand(stSQL, cnn)
            For Each Valor As Object In Valores
                cmd.Parameters.AddWithValue("@p", Valor)
            Next
            Dim dt As New DataTable
            dt.Load(cmd.ExecuteReader())
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' A user stored as the users catalogue stores one, with the program's codecs.
    ''' </summary>
    Friend Function CrearUsuario(ByVal stUsuario As String, ByVal stPassword As String, ByVal stModulos As String) As Integer
        Dim deAU As New pelmeDex.AuxiliarUsuarios
        OrdenesPdeBolsos.Modulo.AsignaCodecs(deAU)
        Ejecutar("DELETE FROM bddtraspasos.usuarios WHERE " & deAU.BusquedaUsuario(stUsuario))
        Ejecutar("INSERT INTO bddtraspasos.usuarios (Usuario, Nombre, Codigo, Modulos, MasDatos) VALUES (" & deAU.EscribeUsuario(stUsuario) & ", " &
                 deAU.EscribeNombre("USUARIO " & stUsuario) & ", " & deAU.EscribePassword(stPassword) & ", " & deAU.EscribeModulos(stModulos) & ", " & deAU.EscribeMasDatos("") & ")")
        Return CInt(Valor("SELECT Id FROM bddtraspasos.usuarios WHERE " & deAU.BusquedaUsuario(stUsuario)))
    End Function

    Friend Function LeerUsuario(ByVal stUsuario As String) As DataRow
        Dim deAU As New pelmeDex.AuxiliarUsuarios
        OrdenesPdeBolsos.Modulo.AsignaCodecs(deAU)
        Dim dt As DataTable = Tabla("SELECT Id, " & deAU.LeeNombre & ", " & deAU.LeePassword & ", " & deAU.LeeModulos & ", " & deAU.LeeMasDatos &
                                    ", ColorFondo, FormatoNormal FROM bddtraspasos.usuarios WHERE " & deAU.BusquedaUsuario(stUsuario))
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
    End Function

    Friend Function Valor(ByVal stSQL As String, ParamArray Valores() As Object) As Object
        Dim dt As DataTable = Tabla(stSQL, Valores)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function
#End Region
End Module
