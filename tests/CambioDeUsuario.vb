Imports OrdenesPdeBolsos

Public Class CambioDeUsuario
    Private Function Visible(ByVal stBoton As String) As Boolean
        Dim blVisible As Boolean
        ' Buscar walks the dashboard's controls depth first and returns the first one named
        ' stBoton. The read runs on the UI thread, where Formas gives that thread's default
        ' dashboard. A missing name fails the test through EnUI.
        EnUI(Sub() blVisible = Buscar(Formas.MenuDashBoard, Function(c) c.Name = stBoton).Visible)
        Return blVisible
    End Function

    <Fact>
    Public Sub OtroUsuarioEntraConSuMenuYUnInactivoNo()
        Programa.Sesion()
        OlvidarRespuestas()
        ' This is 500 characters, all "N" except an "S" at index 13. TOMAS gets the same string
        ' with a second "S" at index 1, and the test expects that account to be refused as
        ' inactive.
        Dim stSoloEncargados As String = New String("N"c, 13) & "S" & New String("N"c, 486)
        CrearUsuario("TOMAS", "T1", "NS" & stSoloEncargados.Substring(2))
        CrearUsuario("MARTA", "M1", stSoloEncargados)
        Dim inSesionAnterior, inSesion As Integer
        ' This is kept so the test can check further down that switching users marks this earlier
        ' session as no longer connected.
        EnUI(Sub() inSesionAnterior = Formas.MenuDashBoard.prIdIngreso)

        ' The inactive user is refused and the login asked again.
        Ingresar("TOMAS", "T1")
        ' Each answer is taken once, in the order it was queued, by the first modal window it
        ' matches.
        ResponderMensaje("Acceso denegado")
        Ingresar("MARTA", "M1")
        PulsarMenu("CambioUsuario")
        Assert.Contains("¡El usuario indicado está inactivo!", AvisosVistos())
        Assert.Equal("MARTA", pbUsers.Usuario)
        EnUI(Sub() Assert.Equal("MARTA", Formas.MenuDashBoard.ToolStripStatusLabel1.Text))
        Assert.True(Visible("Encargados"))
        Assert.False(Visible("Configuracion"))
        Assert.False(Visible("Catalogos"))
        Assert.True(Visible("Salida"))
        Assert.Equal(0, CInt(Valor("SELECT Conectado FROM bddtraspasos.usuariosconectados WHERE Id = ?", inSesionAnterior)))
        EnUI(Sub() inSesion = Formas.MenuDashBoard.prIdIngreso)
        Assert.Equal("MARTA", Valor("SELECT Usuario FROM bddtraspasos.usuariosconectados WHERE Id = ? AND Conectado = 1", inSesion))

        ' Cancel keeps the user there is.
        Responder(Function(f) f.Name = "frmIngreso", Sub(f) Boton(f, "&Cancelar").PerformClick())
        PulsarMenu("CambioUsuario")
        Assert.Equal("MARTA", pbUsers.Usuario)

        Ingresar("ADMIN", "ADMIN")
        PulsarMenu("CambioUsuario")
        Assert.True(Visible("Configuracion"))
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub
End Class
