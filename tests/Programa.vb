Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports OrdenesPdeBolsos

''' <summary>
''' The program started as a person starts it: Modulo.Main on the UI thread, logged in through its
''' login window, until its dashboard is closed. The point-of-sale installation that the licence
''' check looks for is recorded, and a purchase of the plugin is registered in the stand-in, so
''' that the tests run behind the check.
''' </summary>
Friend Module Programa
    Friend Const Licencia As Integer = 4321
    Private mainTerminado As New ManualResetEventSlim(True)

    ''' <summary>
    ''' The program's folder: the tests' output, where its assembly is.
    ''' </summary>
    Friend ReadOnly RutaPrograma As String = Salida
    Friend ReadOnly ArchivoIni As String = Path.Combine(Salida, "OrdenesPdeBolsos.ini")

    Friend ReadOnly Property RutaPZ() As String
        Get
            Return Path.Combine(Salida, "PuntoZero")
        End Get
    End Property

    ''' <summary>
    ''' The ini with the connection settings and the point-of-sale path, the point of sale's
    ''' PuntoZero.ini, its installation in the registry and the plugin bought for its licence.
    ''' </summary>
    Friend Sub Preparar()
        Directory.CreateDirectory(RutaPZ)
        File.WriteAllText(Path.Combine(RutaPZ, "PuntoZero.ini"), "[PuntoZero]" & vbLf)
        File.WriteAllText(ArchivoIni, "[Conexión]" & vbLf & "Servidor=localhost" & vbLf & "Puerto=3306" & vbLf & "Usuario=bolsos" & vbLf &
                          "Contraseña=bolsos" & vbLf & "[Configuración]" & vbLf & "RutaPZ=" & RutaPZ & vbLf)
        Using rkInstalacion As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\SeldaZo\Pruebas")
            rkInstalacion.SetValue("RutaDatos", RutaPZ)
            rkInstalacion.SetValue("Serie", Licencia.ToString)
        End Using
        pelmeDex.Plugins.RegistrarCompra(86, Licencia)
    End Sub

    Friend ReadOnly Property EnMarcha() As Boolean
        Get
            Return Not mainTerminado.IsSet
        End Get
    End Property

    ''' <summary>
    ''' The next login window gets this user and password.
    ''' </summary>
    Friend Sub Ingresar(ByVal stUsuario As String, ByVal stPassword As String)
        Responder(Function(f) f.Name = "frmIngreso",
                  Sub(f)
                      Buscar(f, Function(c) c.Name = "txtUsuario").Text = stUsuario
                      Buscar(f, Function(c) c.Name = "txtPassword").Text = stPassword
                      Boton(f, "&Aceptar").PerformClick()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Starts Main and answers its login window with the user given (none: the access file logs
    ''' in). True once the dashboard shows; False when Main ended without it.
    ''' </summary>
    Friend Function Arrancar(Optional ByVal stUsuario As String = "ADMIN", Optional ByVal stPassword As String = "ADMIN") As Boolean
        If stUsuario IsNot Nothing Then Ingresar(stUsuario, stPassword)
        mainTerminado.Reset()
        EnUISinEsperar(Sub()
                           Try
                               Modulo.Main(New String() {})
                           Finally
                               Formas.MenuDashBoard = Nothing
                               mainTerminado.Set()
                           End Try
                       End Sub)
        Dim dtFin As Date = Now.AddSeconds(60)
        Do Until Now > dtFin OrElse mainTerminado.IsSet
            Dim blVisible As Boolean = False
            EnUI(Sub() blVisible = Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = "MenuDashBoard" AndAlso f.Visible))
            If blVisible Then
                EnUI(Sub() Application.DoEvents())
                Return True
            End If
            Thread.Sleep(200)
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Closes the dashboard and waits for Main to end.
    ''' </summary>
    Friend Sub Cerrar()
        If Not EnMarcha Then Exit Sub
        EnUI(Sub() Formas.MenuDashBoard.btnCerrar.PerformClick())
        Assert.True(mainTerminado.Wait(TimeSpan.FromSeconds(30)), "Main no terminó")
    End Sub

    ''' <summary>
    ''' The program running as ADMIN, started now when it is not.
    ''' </summary>
    Friend Sub Sesion()
        If EnMarcha Then Exit Sub
        Preparar()
        Assert.True(Arrancar(), "No se abrió el tablero: " & AvisosVistos())
    End Sub

    ''' <summary>
    ''' Presses a button of the dashboard's side menu.
    ''' </summary>
    Friend Sub PulsarMenu(ByVal stNombre As String)
        EnUI(Sub() Pulsar(CType(Buscar(Formas.MenuDashBoard, Function(c) c.Name = stNombre), Button)))
    End Sub
End Module
