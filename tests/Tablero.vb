Imports System.IO
Imports System.Reflection
Imports OrdenesPdeBolsos

Public Class Tablero
    Private ReadOnly Property Menu() As MenuDashBoard
        Get
            Return Formas.MenuDashBoard
        End Get
    End Property

    ''' <summary>
    ''' The read runs inside EnUI and is copied out through a local, since a lambda passed as a Sub
    ''' cannot return a value.
    ''' </summary>
    Private Function Visible(ByVal stBoton As String) As Boolean
        Dim blVisible As Boolean
        EnUI(Sub() blVisible = Buscar(Menu, Function(c) c.Name = stBoton).Visible)
        Return blVisible
    End Function

    <Fact>
    Public Sub ElMenuAbreSusFormulariosYSeAngosta()
        Programa.Sesion()
        ' Submenu buttons start hidden; each click on Catalogos toggles them, so the second click
        ' hides CatUsuarios again.
        Assert.False(Visible("CatUsuarios"))
        PulsarMenu("Catalogos")
        Assert.True(Visible("CatUsuarios"))
        PulsarMenu("CatUsuarios")
        EnUI(Sub()
                 ' The catalog is hosted in pnlFormulario and fills it, rather than opening as a
                 ' separate window.
                 Assert.Same(Menu.pnlFormulario, Formas.abcUsuarios.Parent)
                 Assert.Equal(DockStyle.Fill, Formas.abcUsuarios.Dock)
             End Sub)
        PulsarMenu("Catalogos")
        Assert.False(Visible("CatUsuarios"))

        Dim inAncho As Integer
        EnUI(Sub() inAncho = Menu.pnlPrincipal.Width)
        EnUI(Sub() Menu.btnMenu.PerformClick())
        ' Narrowing must more than halve the panel; for a width of 250 it must end below 125, and
        ' the second click must give back exactly 250.
        EnUI(Sub() Assert.True(Menu.pnlPrincipal.Width < inAncho / 2))
        EnUI(Sub() Menu.btnMenu.PerformClick())
        EnUI(Sub() Assert.Equal(inAncho, Menu.pnlPrincipal.Width))

        ' The on-screen keyboard starts (here, its stand-in).
        OlvidarRespuestas()
        EnUI(Sub() Pulsar(Menu.btnTeclado))
        ' After the keyboard button, no notice mentioning teclado may appear.
        Assert.DoesNotContain("teclado", AvisosVistos())

        ' The window list names the open forms and brings the one clicked forward.
        EnUI(Sub() Menu.btnVentanas.PerformClick())
        EnUI(Sub()
                 ' The window list's entry is found by its text equal to the open form's caption.
                 Dim lblVentana As Control = Buscar(Formas.frmListaVentanas, Function(c) c.Text = Formas.abcUsuarios.Text)
                 Assert.NotNull(lblVentana)
                 ' OnClick is protected, so it is reached through reflection; it raises Click just
                 ' as a real click would.
                 lblVentana.GetType().GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lblVentana, New Object() {EventArgs.Empty})
                 ' Index 0 in a Controls collection is the front of the z-order, so the clicked
                 ' form must now be on top.
                 Assert.Equal(0, Menu.pnlFormulario.Controls.GetChildIndex(Formas.abcUsuarios))
                 Formas.abcUsuarios.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub SubeLosArchivosNuevosYRegistraLaSesion()
        Programa.Sesion()
        ' Closed first, so the next Arrancar is a fresh start that processes the upload folder.
        Programa.Cerrar()
        ' The earlier row is deleted so this upload is the first one; the apostrophe in the name
        ' must pass through the queries intact.
        Ejecutar("DELETE FROM bddtraspasos.archivosvarios WHERE NombreArchivo = ?", "nota de O'Brien.txt")
        Dim stArchivo As String = Path.Combine(RutaPrograma, "SubirArchivos", "nota de O'Brien.txt")
        File.WriteAllText(stArchivo, "primera")
        ' Session ids past 32767 are closed too.
        Ejecutar("ALTER TABLE bddtraspasos.usuariosconectados AUTO_INCREMENT = 40000")
        Assert.True(Arrancar(), AvisosVistos())
        ' A file that was uploaded is removed from the folder, and its stored bytes decode as
        ' primera.
        Assert.False(File.Exists(stArchivo))
        Assert.Equal("primera", Text.Encoding.UTF8.GetString(CType(Valor("SELECT Archivo FROM bddtraspasos.archivosvarios WHERE NombreArchivo = ?", "nota de O'Brien.txt"), Byte())))
        Dim inSesion As Integer
        EnUI(Sub() inSesion = Menu.prIdIngreso)
        ' Conectado is 1 while the session is open and must drop to 0 once Cerrar runs.
        Assert.Equal(1, CInt(Valor("SELECT Conectado FROM bddtraspasos.usuariosconectados WHERE Id = ?", inSesion)))
        ' At the first activation, with no crystl32.ocx installed, the stored Crystal files (none
        ' here) are sought and their absence told.
        File.Move("/crystl32.ocx", "/crystl32.ocx.aparte")
        Try
            ResponderMensaje("Alerta")
            EnUI(Sub() Activar(Menu))
        Finally
            ' The file is moved back in Finally so a failing activation does not leave the root
            ' without it.
            File.Move("/crystl32.ocx.aparte", "/crystl32.ocx")
        End Try
        Assert.Contains("necesita la versión 4.6 de Crystal Reports", AvisosVistos())
        Programa.Cerrar()
        Assert.Equal(0, CInt(Valor("SELECT Conectado FROM bddtraspasos.usuariosconectados WHERE Id = ?", inSesion)))

        ' A copy older than the stored one is discarded; a newer one replaces it.
        File.WriteAllText(stArchivo, "vieja")
        ' Dated three days back, older than the stored copy: the file is still removed from the
        ' folder, but the stored bytes stay primera.
        File.SetLastWriteTime(stArchivo, Now.AddDays(-3))
        Assert.True(Arrancar(), AvisosVistos())
        Programa.Cerrar()
        Assert.False(File.Exists(stArchivo))
        Assert.Equal("primera", Text.Encoding.UTF8.GetString(CType(Valor("SELECT Archivo FROM bddtraspasos.archivosvarios WHERE NombreArchivo = ?", "nota de O'Brien.txt"), Byte())))
        File.WriteAllText(stArchivo, "nueva")
        ' Dated three days ahead, newer than the stored copy, so its content replaces it.
        File.SetLastWriteTime(stArchivo, Now.AddDays(3))
        Assert.True(Arrancar(), AvisosVistos())
        Assert.Equal("nueva", Text.Encoding.UTF8.GetString(CType(Valor("SELECT Archivo FROM bddtraspasos.archivosvarios WHERE NombreArchivo = ?", "nota de O'Brien.txt"), Byte())))
    End Sub

    <Fact>
    Public Sub LaLicenciaSinCompraNoPasa()
        Programa.Sesion()
        ' PluginAutorizado is not public, so it is called through reflection on the live menu.
        Dim miAutorizado As MethodInfo = GetType(MenuDashBoard).GetMethod("PluginAutorizado", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim blAutorizado As Boolean
        ' Only the refused call is expected to raise a message; the accepted call with 86 gets
        ' none.
        ResponderMensaje("Acceso no permitido")
        EnUI(Sub() blAutorizado = CBool(miAutorizado.Invoke(Menu, New Object() {CShort(87)})))
        Assert.False(blAutorizado)
        ' The refusal names the running license.
        Assert.Contains("no fue adquirido para la licencia " & Licencia, AvisosVistos())
        EnUI(Sub() blAutorizado = CBool(miAutorizado.Invoke(Menu, New Object() {CShort(86)})))
        Assert.True(blAutorizado)
    End Sub
End Class
