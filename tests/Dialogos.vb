Imports System.IO
Imports OrdenesPdeBolsos

''' <summary>
''' The dialogs the program offers to its callers, opened here as a short caller would, and
''' pelmeDex's RTF editor.
''' </summary>
Public Class Dialogos
    Implements IDisposable

    ''' <summary>
    ''' These dialogs end by hiding themselves, and under Mono a modal window that hides leaves the
    ''' others disabled (it closes properly): the dashboard is given back to the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the class instance after each of its tests, so this runs whether the test
        ' passed or failed.
        If EnMarcha Then EnUI(Sub() Formas.MenuDashBoard.Enabled = True)
    End Sub

    ''' <summary>
    ''' Queues one answer for the next authorization window: it types the credentials and presses
    ''' Aceptar. If the window is still visible afterwards, Cancelar is pressed so the window does
    ''' not stay open until the 30-second forced close.
    ''' </summary>
    Private Sub Autorizar(ByVal stUsuario As String, ByVal stPassword As String)
        Responder(Function(f) f.Name = "frmAutoriz",
                  Sub(f)
                      Dim frmAut As frmAutoriz = CType(f, frmAutoriz)
                      frmAut.txtUsuario.Text = stUsuario
                      frmAut.txtPassword.Text = stPassword
                      Pulsar(frmAut.btnAceptar)
                      If frmAut.Visible Then Pulsar(frmAut.btnCancelar)
                  End Sub)
    End Sub

    <Fact>
    Public Sub LaVentaLaAutorizaQuienTieneElPermiso()
        Programa.Sesion()
        OlvidarRespuestas()
        ' The two module strings are opposite in each of their 16 characters. Only JEFE has "S" at
        ' index 15, and the test expects only JEFE to authorize the sale.
        CrearUsuario("JEFE", "J1", New String("N"c, 15) & "S")
        CrearUsuario("CAJERO", "C1", New String("S"c, 15) & "N")
        ' The session user's modules are replaced by 500 "N" for the test and restored in Finally,
        ' so a failed assertion does not leave later tests with them.
        Dim stModulos As String = pbUsers.Modulos
        Dim blAutorizada As Boolean
        Try
            pbUsers.Modulos = New String("N"c, 500)
            Autorizar("CAJERO", "C1")
            ' This is queued before the call, so the refusal message after CAJERO's login is
            ' answered with Aceptar. Its text then lands in Avisos for the check below.
            ResponderMensaje("Alerta")
            EnUI(Sub() blAutorizada = Modulo.AutorizacionVenta(Formas.MenuDashBoard))
            Assert.False(blAutorizada)
            Assert.Contains("no cuenta con el permiso requerido", AvisosVistos())
            ' The name and password are given in lower case for the account stored as "JEFE"/"J1",
            ' and the test expects the login to accept them.
            Autorizar("jefe", "j1")
            EnUI(Sub() blAutorizada = Modulo.AutorizacionVenta(Formas.MenuDashBoard))
            Assert.True(blAutorizada)
        Finally
            pbUsers.Modulos = stModulos
        End Try
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub

    <Fact>
    Public Sub AcercaDeMuestraElProgramaYSusCambios()
        Programa.Sesion()
        ' The form is shown modeless inside the same EnUI call, so the dialog watcher, which
        ' handles only modal windows, leaves it alone. Format also runs on the UI thread here and
        ' so uses that thread's es-MX culture.
        EnUI(Sub()
                 Dim frmAcerca As AcercaDe = Formas.AcercaDe
                 frmAcerca.Show()
                 Assert.Equal("Órdenes de bolsos", frmAcerca.LabelProductName.Text)
                 Assert.Equal("Versión 3.0.1.4", frmAcerca.LabelVersion.Text)
                 Assert.StartsWith("«Traspasos de mercancía", frmAcerca.rtbDescripcion.Text)
                 Assert.Contains(Format(New Date(2020, 1, 14), cApp.cFormatoFechaLe) & " - 3.0.1.4: Correcciones", frmAcerca.rtbDescripcion.Text)
                 Assert.Contains(Format(New Date(2019, 12, 31), cApp.cFormatoFechaLe) & " - 3.0.0.1: ", frmAcerca.rtbDescripcion.Text)
                 frmAcerca.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub BuscaPedidosYClientes()
        ' Puts the sample databases back so that the order with Factura 102 and the client C02 are
        ' as the script leaves them.
        RecargarPuntoDeVenta()
        Programa.Sesion()
        OlvidarRespuestas()
        ' Deleting and then inserting keeps exactly one SeriePedidos row, whatever earlier runs
        ' left.
        Ejecutar("DELETE FROM bddtraspasos.configuracion WHERE Dato = 'SeriePedidos'")
        Ejecutar("INSERT INTO bddtraspasos.configuracion (Dato, Contenido) VALUES ('SeriePedidos', 'A')")
        Responder(Function(f) f.Name = "frmBuscarPedido",
                  Sub(f)
                      Dim frmPed As frmBuscarPedido = CType(f, frmBuscarPedido)
                      frmPed.txtCliente.Text = "C02"
                      ' This is checked right after the text is set, with no message pumped in
                      ' between, so the client's name must appear from the text change itself.
                      Assert.True(frmPed.Label4.Visible)
                      Assert.Equal("MODA O'HIGGINS", frmPed.Label4.Text)
                      frmPed.dtpFechaI.Value = New Date(2026, 12, 1)
                      frmPed.dtpFechaF.Value = New Date(2026, 12, 31)
                      Pulsar(frmPed.btnAceptar2)
                      Assert.Equal(1, frmPed.dtgPedidos.RowCount)
                      Assert.Equal(290D, CDec(frmPed.dtgPedidos.Item(5, 0).Value))
                      ' Pending messages run before the current cell moves to row 0, the row whose
                      ' Id btnAceptar is then expected to leave in pbIdPedido.
                      Application.DoEvents()
                      frmPed.dtgPedidos.CurrentCell = frmPed.dtgPedidos.Item(1, 0)
                      Pulsar(frmPed.btnAceptar)
                  End Sub)
        Dim inPedido As Integer
        EnUI(Sub()
                 ' Points the search at datos01, the database the expected Id is read from below.
                 cApp.cBaseDDPZ = "datos01"
                 Formas.frmBuscarPedido.ShowDialog()
                 inPedido = Formas.frmBuscarPedido.pbIdPedido
                 Formas.frmBuscarPedido.Close()
             End Sub)
        ' Both sides are converted to Long because Valor returns the column's own boxed type.
        ' Without this, Assert.Equal could compare values of different types.
        Assert.Equal(CLng(Valor("SELECT Id FROM datos01.pedidos WHERE Factura = 102")), CLng(inPedido))

        Dim stBusqueda As String = Nothing
        ' Two answers are queued for the same window name: the first showing takes the
        ' search-then-Aceptar answer, and the second showing takes Cancelar. A default instance
        ' shown again counts as a new showing because Atender forgets a window once it hides.
        Responder(Function(f) f.Name = "frmBuscarCliente", Sub(f)
                                                               CType(f, frmBuscarCliente).txtBusqueda.Text = "BOUTIQUE"
                                                               Pulsar(CType(f, frmBuscarCliente).btnAceptar)
                                                           End Sub)
        Responder(Function(f) f.Name = "frmBuscarCliente", Sub(f) Pulsar(CType(f, frmBuscarCliente).btnCancelar))
        EnUI(Sub()
                 Formas.frmBuscarCliente.ShowDialog()
                 stBusqueda = Formas.frmBuscarCliente.txtBusqueda.Text
                 Formas.frmBuscarCliente.ShowDialog()
                 stBusqueda &= "|" & Formas.frmBuscarCliente.txtBusqueda.Text
                 Formas.frmBuscarCliente.Close()
             End Sub)
        ' The second showing ends with an empty search text, so the result is "BOUTIQUE|" rather
        ' than "BOUTIQUE|BOUTIQUE".
        Assert.Equal("BOUTIQUE|", stBusqueda)
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub

    <Fact>
    Public Sub ElEditorAbreResaltaYGuardaUnRtf()
        Dim stArchivo As String = Path.Combine(Path.GetTempPath(), "editor-prueba.rtf")
        EnUI(Sub()
                 ' The RichTextBox is created and saved on the UI thread, like every control in
                 ' these tests.
                 Using rtbOrigen As New RichTextBox With {.Text = "Hola mundo"}
                     rtbOrigen.SaveFile(stArchivo)
                 End Using
             End Sub)
        ' Holds the file as first written, to show below that a cancelled edit leaves it
        ' unchanged.
        Dim stOriginal As String = File.ReadAllText(stArchivo)
        ' Queues the answer, then opens the editor modally on the UI thread and returns its
        ' pbAceptado. Each call makes "Hola" bold and ends with Aceptar or Cancelar according to
        ' blAceptar.
        Dim Editar As Func(Of Boolean, Boolean) = Function(blAceptar)
                                                      Responder(Function(f) TypeOf f Is pelmeDex.frmEditor,
                                                                Sub(f)
                                                                    Dim frmEd As pelmeDex.frmEditor = CType(f, pelmeDex.frmEditor)
                                                                    Assert.Equal("Hola mundo", frmEd.artEditor.Text.TrimEnd)
                                                                    ' Select(0, 4) covers "Hola". A failing assertion
                                                                    ' inside the answer is caught by the dialog watcher,
                                                                    ' which closes the editor and makes the next EnUI
                                                                    ' fail.
                                                                    frmEd.artEditor.Select(0, 4)
                                                                    Pulsar(frmEd.btnNegrita)
                                                                    ' The character map and Paint start (here, their stand-ins).
                                                                    Pulsar(frmEd.btnMapa)
                                                                    Pulsar(frmEd.btnDibujo)
                                                                    Pulsar(If(blAceptar, frmEd.btnAceptar, frmEd.btnCancelar))
                                                                End Sub)
                                                      Dim blAceptado As Boolean
                                                      EnUI(Sub()
                                                               Using frmEditor As New pelmeDex.frmEditor With {.pbArchivoAeditar = stArchivo}
                                                                   frmEditor.ShowDialog()
                                                                   blAceptado = frmEditor.pbAceptado
                                                               End Using
                                                           End Sub)
                                                      Return blAceptado
                                                  End Function
        Assert.False(Editar(False))
        Assert.Equal(stOriginal, File.ReadAllText(stArchivo))
        Assert.True(Editar(True))
        EnUI(Sub()
                 Using rtbLeido As New RichTextBox
                     rtbLeido.LoadFile(stArchivo)
                     ' Characters 0 to 3 ("Hola") must be bold and 5 to 9 ("mundo") must not,
                     ' which shows that only the selection was formatted before saving.
                     rtbLeido.Select(0, 4)
                     Assert.True(rtbLeido.SelectionFont.Bold)
                     rtbLeido.Select(5, 5)
                     Assert.False(rtbLeido.SelectionFont.Bold)
                 End Using
             End Sub)
    End Sub
End Class
