Imports System.IO
Imports OrdenesPdeBolsos

Public Class Usuarios
    Private ReadOnly Property Catalogo() As abcUsuarios
        Get
            Return Formas.abcUsuarios
        End Get
    End Property

    ''' <summary>
    ''' Closes any open catalog so the menu click opens it afresh, and clicks Catalogos only when
    ''' CatUsuarios is hidden, since a second click would hide it.
    ''' </summary>
    Private Sub AbrirCatalogo()
        Programa.Sesion()
        OlvidarRespuestas()
        EnUI(Sub() If Catalogo.Visible Then Catalogo.Close())
        If Not EsperarQue(Function() Buscar(Formas.MenuDashBoard, Function(c) c.Name = "CatUsuarios").Visible, 1) Then PulsarMenu("Catalogos")
        PulsarMenu("CatUsuarios")
    End Sub

    ''' <summary>
    ''' The name is typed and Aceptar pressed in one UI call, so the look-up sees the text just set.
    ''' </summary>
    Private Sub BuscarUsuario(ByVal stUsuario As String)
        EnUI(Sub()
                 Catalogo.txtUsuario.Text = stUsuario
                 Pulsar(Catalogo.cmdAceptar)
             End Sub)
    End Sub

    <Fact>
    Public Sub RegistraBuscaCambiaListaYBorra()
        Programa.Sesion()
        ' Only the user with Id 1 is kept; the list later expects exactly 2 rows, ADMIN and PEDRO.
        Ejecutar("DELETE FROM bddtraspasos.usuarios WHERE Id > 1")
        AbrirCatalogo()
        ' An unknown user brings the Nuevo usuario question, answered Sí before the search that
        ' raises it.
        ResponderMensaje("Nuevo usuario", "&Sí")
        BuscarUsuario("PEDRO")
        ResponderMensaje("Grabar usuario", "&Sí")
        EnUI(Sub()
                 ' A name with an apostrophe and an accent must be stored exactly as typed.
                 Catalogo.txtNombre.Text = "PEDRO O'NEIL PÁRAMO"
                 Pulsar(Catalogo.cmdGrabar)
             End Sub)
        Assert.Equal("PEDRO O'NEIL PÁRAMO", LeerUsuario("PEDRO")!Nombre)

        ' A new user has no password yet, so the first change asks for no old one.
        BuscarUsuario("PEDRO")
        ResponderMensaje("Grabar usuario", "&Sí")
        EnUI(Sub()
                 Assert.Equal("PEDRO O'NEIL PÁRAMO", Catalogo.txtNombre.Text)
                 Pulsar(Catalogo.cmdCambiar)
                 Assert.True(Catalogo.txtPass2.Visible)
                 Catalogo.txtPass2.Text = "CLAVE1"
                 Catalogo.txtPass3.Text = "CLAVE1"
                 ' The colour is taken from the sample label; Khaki, RGB 240, 230, 140, is stored
                 ' in Win32 order as 140*65536 + 230*256 + 240 = 9234160.
                 Catalogo.lblMuestraColorFondo.BackColor = Color.Khaki
                 Catalogo.chkNormal.Checked = False
                 Pulsar(Catalogo.cmdGrabar)
             End Sub)
        Dim drPedro As DataRow = LeerUsuario("PEDRO")
        ' The password is stored as typed.
        Assert.Equal("CLAVE1", drPedro!Codigo)
        Assert.Equal(CLng(ColorTranslator.ToWin32(Color.Khaki)), CLng(drPedro!ColorFondo))
        Assert.Equal(0, CInt(drPedro!FormatoNormal))

        ' Now the old password is asked, and a wrong one is told.
        BuscarUsuario("PEDRO")
        ' This alert answers the wrong password entered below.
        ResponderMensaje("Alerta")
        EnUI(Sub()
                 Pulsar(Catalogo.cmdCambiar)
                 Assert.True(Catalogo.txtPass1.Visible)
                 Assert.False(Catalogo.txtPass2.Visible)
                 Catalogo.txtPass1.Text = "OTRA"
                 ' The KeyPress handler is called directly with Enter, character 13, which is what
                 ' submits the old password.
                 Invocar(Catalogo, "txtPass1_KeyPress", Catalogo.txtPass1, New KeyPressEventArgs(ChrW(13)))
                 Assert.False(Catalogo.txtPass2.Visible)
                 Catalogo.txtPass1.Text = "CLAVE1"
                 Invocar(Catalogo, "txtPass1_KeyPress", Catalogo.txtPass1, New KeyPressEventArgs(ChrW(13)))
                 Assert.True(Catalogo.txtPass2.Visible)
                 ' Cancelar leaves the stored password as CLAVE1.
                 Pulsar(Catalogo.cmdCancelar)
             End Sub)
        Assert.Contains("Contraseña incorrecta", AvisosVistos())

        ' The list shows the users by name; picking one brings it up.
        EnUI(Sub()
                 Pulsar(Catalogo.cmdListar)
                 Dim dgvLista As DataGridView = Catalogo.DataGridView1
                 ' ADMIN comes first, so PEDRO is row 1, the row selected next.
                 Assert.Equal(2, dgvLista.RowCount)
                 Assert.Equal("ADMIN", dgvLista.Item(0, 0).Value)
                 dgvLista.CurrentCell = dgvLista.Item(0, 1)
                 Pulsar(Catalogo.btnAceptar)
                 Assert.Equal("PEDRO", Catalogo.txtUsuario.Text)
                 Assert.Equal("PEDRO O'NEIL PÁRAMO", Catalogo.txtNombre.Text)
             End Sub)

        ResponderMensaje("Borrar usuario", "&Sí")
        EnUI(Sub() Pulsar(Catalogo.btnEliminar))
        ' After deletion the look-up finds no row at all.
        Assert.Null(LeerUsuario("PEDRO"))
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub

    <Fact>
    Public Sub AccesosContraseñaBodegasYArchivoDeAcceso()
        Programa.Sesion()
        Ejecutar("DELETE FROM bddtraspasos.configuracion WHERE Dato LIKE 'BODEGA%'")
        ' The store list is rebuilt from just these two BODEGA entries, so the list must hold
        ' exactly two items, in this order.
        Ejecutar("INSERT INTO bddtraspasos.configuracion (Dato, Contenido) VALUES ('BODEGA 1', 'datos02'), ('BODEGA 2', 'datos03')")
        ' The returned Id is what the traspasar count filters on.
        Dim inId As Integer = CrearUsuario("LUCIA", "SOL", New String("N"c, 500))
        ' Deleted first, so the later File.Exists proves this run wrote the access file.
        File.Delete("/AccesoTraspasosBraleFen.ing")
        AbrirCatalogo()
        BuscarUsuario("LUCIA")

        ' A tick on a module carries to the modules under it.
        EnUI(Sub() Pulsar(Catalogo.btnModulos))
        EnUI(Sub()
                 ' Pending messages are processed before the tree nodes are read.
                 Application.DoEvents()
                 Dim ndCatalogos As TreeNode = Catalogo.trvModulos.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Catálogos")
                 ' The children must be exactly these three, in this order.
                 Assert.Equal(New String() {"Usuarios", "Encargados", "Traspasos"}, ndCatalogos.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
                 ndCatalogos.Checked = True
                 Pulsar(Catalogo.btnGrabar)
             End Sub)
        Dim stModulos As String = CStr(LeerUsuario("LUCIA")!Modulos)
        ' Only the first 16 characters of Modulos are compared.
        Assert.Equal("SNSSSSSSSNNNNSSN", stModulos.Substring(0, 16))

        ' Another's password shows after the current user's own.
        Responder(Function(f) f.Name = "frmAutorizacion", Sub(f)
                                                              ' The authorization form is answered with the
                                                              ' current user's password, ADMIN.
                                                              CType(Buscar(f, Function(c) c.Name = "PasswordTextBox"), TextBox).Text = "ADMIN"
                                                              Boton(f, "&Aceptar").PerformClick()
                                                          End Sub)
        ResponderMensaje("Contraseña")
        EnUI(Sub() Pulsar(Catalogo.btnVerPassw))
        ' The password shown in the message is LUCIA's, SOL.
        Assert.Contains("SOL", AvisosVistos())

        EnUI(Sub()
                 Pulsar(Catalogo.btnBodegas)
                 Assert.Equal(New String() {"datos02 - TIENDA NORTE", "datos03 - BODEGA SUR"}, Catalogo.clbBodegas.Items.Cast(Of String).ToArray)
                 Catalogo.clbBodegas.SetItemChecked(0, True)
                 Catalogo.clbBodegas.SetItemChecked(1, True)
                 Pulsar(Catalogo.btnGrabar2)
             End Sub)
        ' Ticking both stores gives two traspasar rows for the user, each with a non-empty
        ' NombreComercial.
        Assert.Equal(2L, CLng(Valor("SELECT COUNT(*) FROM bddtraspasos.traspasar WHERE IdUsuario = ? AND NombreComercial <> ''", inId)))

        ' The access file, given the user's own password, is written on the drive chosen.
        Responder(Function(f) f.Name = "frmAutorizacion", Sub(f)
                                                              ' This time the authorization is given with LUCIA's
                                                              ' own password, SOL.
                                                              CType(Buscar(f, Function(c) c.Name = "PasswordTextBox"), TextBox).Text = "SOL"
                                                              Boton(f, "&Aceptar").PerformClick()
                                                          End Sub)
        ResponderMensaje("Archivo de acceso al programa", "&Sí")
        ResponderMensaje("Listo")
        EnUI(Sub()
                 Assert.True(Catalogo.btnAccesoE.Visible)
                 Pulsar(Catalogo.btnAccesoE)
                 ' Choosing the root places the file at /AccesoTraspasosBraleFen.ing.
                 Catalogo.cmbUnidades.SelectedItem = "/"
                 Pulsar(Catalogo.btnGenerar)
             End Sub)
        Assert.True(File.Exists("/AccesoTraspasosBraleFen.ing"))
        Dim stMarca As String = CStr(LeerUsuario("LUCIA")!MasDatos)
        ' Generating the file leaves an 8-character value in MasDatos.
        Assert.Equal(8, stMarca.Length)

        ' The next start logs in with the access file, without asking.
        Try
            Programa.Cerrar()
            ' Started with no login given, the session must come up as LUCIA, taken from the
            ' access file.
            Assert.True(Arrancar(Nothing), AvisosVistos())
            Assert.Equal("LUCIA", pbUsers.Usuario)
            Assert.DoesNotContain("INESPERADO", AvisosVistos())
        Finally
            ' The file is deleted and the program closed in Finally, so later starts do not log in
            ' as LUCIA.
            File.Delete("/AccesoTraspasosBraleFen.ing")
            Programa.Cerrar()
        End Try
    End Sub
End Class
