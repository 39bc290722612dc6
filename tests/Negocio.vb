Imports OrdenesPdeBolsos

''' <summary>
''' Configuration, sellers in charge and stock transfers, on the stand-in stores.
''' </summary>
Public Class Negocio
    ''' <summary>
    ''' Replaces every PDEV and BODEGA setting with the lists given, numbered from 1 in order:
    ''' {"datos01", "datos02"} gives "PDEV 1" and "PDEV 2". Sesion runs first, so the program and
    ''' its database are up before rows are written.
    ''' </summary>
    Private Sub Configurar(ByVal stPuntosDeVenta() As String, ByVal stBodegas() As String)
        Programa.Sesion()
        Ejecutar("DELETE FROM bddtraspasos.configuracion WHERE Dato LIKE 'PDEV%' OR Dato LIKE 'BODEGA%'")
        For inI As Integer = 0 To stPuntosDeVenta.Length - 1
            Ejecutar("INSERT INTO bddtraspasos.configuracion (Dato, Contenido) VALUES (?, ?)", "PDEV " & (inI + 1), stPuntosDeVenta(inI))
        Next
        For inI As Integer = 0 To stBodegas.Length - 1
            Ejecutar("INSERT INTO bddtraspasos.configuracion (Dato, Contenido) VALUES (?, ?)", "BODEGA " & (inI + 1), stBodegas(inI))
        Next
    End Sub

    ''' <summary>
    ''' Reads one kind of setting back as a comma-joined list. The pattern keeps a space after the
    ''' prefix. The order is the text of Dato, which matches the numbering in Configurar while a
    ''' list has fewer than ten entries.
    ''' </summary>
    Private Function Configurados(ByVal stDato As String) As String
        Return String.Join(",", Tabla("SELECT Contenido FROM bddtraspasos.configuracion WHERE Dato LIKE ? ORDER BY Dato", stDato & " %").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
    End Function

    ''' <summary>
    ''' Opens a screen from the dashboard menu after closing every form hosted in its panel, so each
    ''' test starts on a new instance. The last DoEvents lets the messages from the click run before
    ''' the test reads the form.
    ''' </summary>
    Private Sub Abrir(ByVal stBoton As String, ByVal frmFormulario As Func(Of Form))
        Programa.Sesion()
        OlvidarRespuestas()
        EnUI(Sub()
                 ' The forms are copied to a list first, because closing a hosted form can take it
                 ' out of the Controls collection being looped over.
                 For Each frmAbierta As Form In Formas.MenuDashBoard.pnlFormulario.Controls.OfType(Of Form).ToList
                     frmAbierta.Close()
                 Next
             End Sub)
        PulsarMenu(stBoton)
        EnUI(Sub() Application.DoEvents())
    End Sub

    <Fact>
    Public Sub ConfiguracionGuardaPuntosDeVentaBodegasYRuta()
        ' Only datos03 is configured, so index 2 is the one item checked when the screen opens.
        Configurar(New String() {"datos03"}, New String() {})
        ' A database without trade name is listed, and saved, by its bare name.
        Ejecutar("CREATE DATABASE IF NOT EXISTS datos04")
        ' Finally drops datos04 even when an assertion fails, so no later test lists an extra
        ' database.
        Try
            Abrir("Configuracion", Function() Formas.frmConfiguracion)
            EnUI(Sub()
                     Dim frmConf As frmConfiguracion = Formas.frmConfiguracion
                     ' Each database shows its trade name after "   -   ". The positions of this
                     ' list are the indices checked below.
                     Assert.Equal(New String() {"datos01   -   TIENDA CENTRO", "datos02   -   TIENDA NORTE", "datos03   -   BODEGA SUR", "datos04"}, frmConf.clbPdeVs.Items.Cast(Of String).ToArray)
                     Assert.Equal(New Integer() {2}, frmConf.clbPdeVs.CheckedIndices.Cast(Of Integer).ToArray)
                     ' Unchecking index 2 and checking 0, 1 and 3 makes the points of sale
                     ' datos01, datos02 and datos04. Checking warehouse indices 1 and 2 gives
                     ' datos02 and datos03, as asserted after saving.
                     frmConf.clbPdeVs.SetItemChecked(2, False)
                     frmConf.clbPdeVs.SetItemChecked(0, True)
                     frmConf.clbPdeVs.SetItemChecked(1, True)
                     frmConf.clbPdeVs.SetItemChecked(3, True)
                     frmConf.clbBodegas.SetItemChecked(1, True)
                     frmConf.clbBodegas.SetItemChecked(2, True)
                     frmConf.txtRuta.Text = RutaPZ
                     Pulsar(frmConf.btnGrabar)
                 End Sub)
        Finally
            Ejecutar("DROP DATABASE datos04")
        End Try
        ' The settings are read after the UI call returns, so they show what btnGrabar wrote.
        Assert.Equal("datos01,datos02,datos04", Configurados("PDEV"))
        Assert.Equal("datos02,datos03", Configurados("BODEGA"))
        Assert.Equal(RutaPZ, New pelmeDex.DeINIs().LeeIni("Configuración", "RutaPZ", ArchivoIni))
    End Sub

    <Fact>
    Public Sub EncargadosSeGuardanSeMuevenYSeBorran()
        RecargarPuntoDeVenta()
        Configurar(New String() {}, New String() {})
        ' The answer is queued before Abrir because the screen raises its error while opening,
        ' when no point of sale is configured.
        ResponderMensaje("Error")
        Abrir("Encargados", Function() Formas.frmEncargados)
        Assert.Contains("No se han configurado las empresas para los puntos de venta", AvisosVistos())
        EnUI(Sub() Formas.frmEncargados.Close())

        Configurar(New String() {"datos01", "datos02"}, New String() {})
        Ejecutar("DELETE FROM bddtraspasos.encargados")
        ' datos02's company has no trade name.
        Ejecutar("DELETE FROM generalseldazo.empresas WHERE BaseDeDatos = 'datos02'")
        Abrir("Encargados", Function() Formas.frmEncargados)
        ' The lambda reads Formas.frmEncargados each time it is called, so every step sees the
        ' form instance now open.
        Dim frmEnc As Func(Of frmEncargados) = Function() Formas.frmEncargados
        EnUI(Sub()
                 Assert.Equal(New String() {"datos01 - TIENDA CENTRO", "datos02"}, frmEnc().cmbEmpresas.Items.Cast(Of String).ToArray)
                 ' Only the sellers present in every point of sale, the first one included.
                 Assert.Equal(New String() {"V01" & ChrW(160) & "- ANA LÓPEZ", "V02" & ChrW(160) & "- BRUNO DÍAZ"}, frmEnc().cmbEncargados.Items.Cast(Of String).ToArray)
             End Sub)
        ' Each save asks for confirmation, so one "&Sí" answer is queued before each press.
        ResponderMensaje("Confirme", "&Sí")
        EnUI(Sub()
                 frmEnc().cmbEmpresas.SelectedIndex = 1
                 Pulsar(frmEnc().cmdGrabar)
             End Sub)
        ' The bare list entry gives an empty trade name in the saved row.
        Assert.Equal(New Object() {"V01", "datos02", ""}, Tabla("SELECT Vendedor, PuntoDeVenta, NombreComercial FROM bddtraspasos.encargados").Rows(0).ItemArray)
        ResponderMensaje("Confirme", "&Sí")
        EnUI(Sub()
                 frmEnc().cmbEmpresas.SelectedIndex = 0
                 Pulsar(frmEnc().cmdGrabar)
             End Sub)
        ' Saving V01 again with datos01 leaves a single row, so a second save replaces the
        ' seller's row instead of adding one.
        Dim dtEncargados As DataTable = Tabla("SELECT Vendedor, PuntoDeVenta, NombreComercial FROM bddtraspasos.encargados")
        Assert.Equal(1, dtEncargados.Rows.Count)
        Assert.Equal(New Object() {"V01", "datos01", "TIENDA CENTRO"}, dtEncargados.Rows(0).ItemArray)

        ' The question that the Delete key raises is answered Sí before the key is sent.
        ResponderMensaje("Atención", "&Sí")
        EnUI(Sub()
                 Dim dgvLista As DataGridView = frmEnc().dtgLista
                 Assert.Equal(1, dgvLista.RowCount)
                 ' Column 1 joins the point of sale and its trade name with " - ".
                 Assert.Equal("datos01 - TIENDA CENTRO", dgvLista.Item(1, 0).Value)
                 dgvLista.CurrentCell = dgvLista.Item(0, 0)
                 ' The KeyUp handler is called directly with a Delete key on the current cell. The
                 ' row must leave both the grid and the table.
                 Invocar(frmEnc(), "dtgLista_KeyUp", dgvLista, New KeyEventArgs(Keys.Delete))
                 Assert.Equal(0, dgvLista.RowCount)
             End Sub)
        Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM bddtraspasos.encargados")))
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub

    ''' <summary>
    ''' The database name is joined into the SQL, since an identifier can't be a bound parameter.
    ''' Only the product key is bound.
    ''' </summary>
    Private Function Existencia(ByVal stBase As String, ByVal stClave As String) As Decimal
        Return CDec(Valor("SELECT Existencia FROM " & stBase & ".productos WHERE Clave = ?", stClave))
    End Function

    <Fact>
    Public Sub TraspasoDeDosBodegasAlPuntoDeVentaDelEncargado()
        RecargarPuntoDeVenta()
        ' Points of sale datos01 and datos02, warehouses datos02 and datos03. V01 is in charge of
        ' datos01 and V04 of datos02.
        Configurar(New String() {"datos01", "datos02"}, New String() {"datos02", "datos03"})
        Ejecutar("DELETE FROM bddtraspasos.encargados")
        Ejecutar("INSERT INTO bddtraspasos.encargados (Vendedor, PuntoDeVenta, NombreComercial) VALUES ('V01', 'datos01', 'TIENDA CENTRO'), ('V04', 'datos02', 'TIENDA NORTE')")
        ' User 1's traspasar rows are the warehouses the screen offers, in the order cmbBodegas is
        ' asserted to show.
        Ejecutar("DELETE FROM bddtraspasos.traspasar WHERE IdUsuario = 1")
        Ejecutar("INSERT INTO bddtraspasos.traspasar (IdUsuario, Bodega, NombreComercial) VALUES (1, 'datos02', 'TIENDA NORTE'), (1, 'datos03', 'BODEGA SUR')")
        Abrir("Traspasos", Function() Formas.frmTraspaso)
        Dim frmTrp As Func(Of frmTraspaso) = Function() Formas.frmTraspaso
        ' Types a product code and presses btnAceptar2, which adds it from the warehouse selected
        ' in cmbBodegas.
        Dim Capturar As Action(Of String) = Sub(stTexto) EnUI(Sub()
                                                                 frmTrp().txtProducto.Text = stTexto
                                                                 Pulsar(frmTrp().btnAceptar2)
                                                             End Sub)

        ' Sellers: one unknown, one in charge but not in the first point of sale's sellers.
        ResponderMensaje("ERROR")
        ' One ERROR answer is queued for each rejected seller, V99 and V04. V01 is accepted last.
        ResponderMensaje("ERROR")
        For Each stVendedor As String In New String() {"V99", "V04", "V01"}
            EnUI(Sub()
                     frmTrp().txtEmpleado.Text = stVendedor
                     Pulsar(frmTrp().btnAceptar)
                 End Sub)
        Next
        ' Both rejections carry this text. The full wording with "en PZ" is checked next.
        Assert.Equal(2, Avisos.Where(Function(a) a.Contains("El vendedor indicado no está registrado")).Count)
        Assert.Contains("El vendedor indicado no está registrado en PZ", AvisosVistos())
        EnUI(Sub()
                 Assert.Equal(New String() {"datos02 - TIENDA NORTE", "datos03 - BODEGA SUR"}, frmTrp().cmbBodegas.Items.Cast(Of String).ToArray)
                 ' The accepted seller's name and the point of sale in his charge are shown in
                 ' these labels.
                 Assert.Equal("ANA LÓPEZ", frmTrp().Label3.Text)
                 Assert.Equal("datos01 - TIENDA CENTRO", frmTrp().Label4.Text)
             End Sub)

        ' From datos02: P001 twice, P002 by its alternate code, P004 without stock, an unknown one.
        ResponderMensaje("Atención")
        ' One answer is queued for each rejected code, P004 and P999.
        ResponderMensaje("Aviso")
        For Each stCodigo As String In New String() {"P001", "P001", "7501234567890", "P004", "P999"}
            Capturar(stCodigo)
        Next
        Assert.Contains("no cuenta con existencia", AvisosVistos())
        Assert.Contains("El producto indicado no existe", AvisosVistos())
        ' The quantity is typed over (a digit opens the cell's editor; under Xvfb the digit resent
        ' by SendKeys reaches no window, so it is typed in the editor here).
        EnUI(Sub()
                 Dim dgvProductos As DataGridView = frmTrp().dtgProds
                 ' Row 1 is P002, entered by its alternate code, and column 2 holds the quantity,
                 ' which is set to 3 here.
                 dgvProductos.CurrentCell = dgvProductos.Item(2, 1)
                 Invocar(frmTrp(), "dtgProds_KeyPress", dgvProductos, New KeyPressEventArgs("3"c))
                 Assert.True(dgvProductos.IsCurrentCellInEditMode)
                 dgvProductos.EditingControl.Text = "3"
                 dgvProductos.EndEdit()
             End Sub)
        ' From datos03: P003 by its alternate code, and P001, which is then taken out again.
        EnUI(Sub() frmTrp().cmbBodegas.SelectedIndex = 1)
        Capturar("MOCH-AZ")
        Capturar("P001")
        ResponderMensaje("Confirme", "&Sí")
        EnUI(Sub()
                 Dim dgvProductos As DataGridView = frmTrp().dtgProds
                 ' Row 3 is P001 from datos03. A repeated code from the same warehouse only raised
                 ' P001 to 2, but from another warehouse it got its own row, and that row is
                 ' deleted here after the confirmation.
                 dgvProductos.CurrentCell = dgvProductos.Item(0, 3)
                 Invocar(frmTrp(), "dtgProds_KeyDown", dgvProductos, New KeyEventArgs(Keys.Delete))
                 Dim stRenglones As String = String.Join(";", dgvProductos.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "|" & r.Cells(2).Value & "|" & r.Cells(3).Value).ToArray)
                 Assert.Equal("P001|2|datos02 - TIENDA NORTE;P002|3|datos02 - TIENDA NORTE;P003|1|datos03 - BODEGA SUR", stRenglones)
             End Sub)
        ' Until btnGrabar is pressed, datos02 holds no transfer except folio 11.
        Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM datos02.traspasos WHERE Traspaso <> 11")))

        ' With the stores out of reach nothing is saved, and the products stay to be saved again.
        ResponderMensaje("Confirme", "&Sí")
        ' Two "Base de datos" notices are answered for the failed save.
        ResponderMensaje("Base de datos")
        ResponderMensaje("Base de datos")
        EnUI(Sub()
                 Dim stPassword As String = deBdD.cPassword
                 ' A wrong password makes the connection fail. It is restored in the same UI call,
                 ' before the next save uses it.
                 deBdD.cPassword = "otra"
                 Pulsar(frmTrp().btnGrabar)
                 deBdD.cPassword = stPassword
                 Assert.Equal(3, frmTrp().dtgProds.RowCount)
             End Sub)
        Assert.Contains("No fue posible conectar", AvisosVistos())
        ' Saving again, with the real password, writes the three rows kept from the failed
        ' attempt.
        ResponderMensaje("Confirme", "&Sí")
        EnUI(Sub() Pulsar(frmTrp().btnGrabar))
        Assert.DoesNotContain("INESPERADO", AvisosVistos())

        ' One transfer pair per source warehouse: folio 11 was taken in datos02, entry 21 in datos01.
        Assert.Equal("12", Valor("SELECT Contenido FROM datos02.sistema WHERE Dato = 'TR-'"))
        Assert.Equal("11", Valor("SELECT Contenido FROM datos03.sistema WHERE Dato = 'TR-'"))
        ' The entries are numbered in the order of the warehouses: datos02's transfer got entry 22
        ' and datos03's entry 23, and the counter is left at the last number used.
        Assert.Equal("23", Valor("SELECT Contenido FROM datos01.sistema WHERE Dato = 'ENTRADA'"))
        ' Numbers are turned into Long, so the comparison doesn't depend on the column types the
        ' driver returns.
        Assert.Equal(New Object() {12L, "datos01", 22L}, Tabla("SELECT Traspaso, Destino, Entrada FROM datos02.traspasos WHERE Traspaso <> 11").Rows(0).ItemArray.Select(Function(o) If(TypeOf o Is String, o, CObj(CLng(o)))).ToArray)
        Assert.Equal(23L, CLng(Valor("SELECT Entrada FROM datos03.traspasos WHERE Traspaso = 11")))
        ' Partida numbers the lines of one transfer from 1. IdKardex > 0 keeps only the lines that
        ' got a kardex entry.
        Assert.Equal("P001:2.00:1,P002:3.00:2", String.Join(",", Tabla("SELECT CONCAT(Producto, ':', Cantidad, ':', Partida) FROM datos02.traspasosdetalle WHERE IdKardex > 0 ORDER BY Partida").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray))
        Assert.Equal("22:P001:2.00,22:P002:3.00,23:P003:1.00", String.Join(",", Tabla("SELECT CONCAT(Entrada, ':', Producto, ':', Cantidad) FROM datos01.entradasdetalle WHERE IdKardex > 0 ORDER BY Entrada, Partida").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray))
        Assert.Equal("datos02,datos03", String.Join(",", Tabla("SELECT EmpresaEnvia FROM datos01.entradas WHERE Entrada > 21 ORDER BY Entrada").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray))

        ' Stock: out of the sources, into the destination, where P003 was created.
        Assert.Equal(New Decimal() {8D, 1D, 7D, 7D, 6D, 1D}, New Decimal() {Existencia("datos02", "P001"), Existencia("datos02", "P002"), Existencia("datos03", "P003"),
                                                                         Existencia("datos01", "P001"), Existencia("datos01", "P002"), Existencia("datos01", "P003")})
        ' Only the two lines sent from datos02 leave history there, each with the stock before and
        ' after.
        Assert.Equal("10.00>8.00,4.00>1.00", String.Join(",", Tabla("SELECT CONCAT(ExistenciaAnterior, '>', ExistenciaActual) FROM datos02.historicoalmacen ORDER BY Id").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray))
        ' One entry movement per received line: two from datos02, one from datos03.
        Assert.Equal(3L, CLng(Valor("SELECT COUNT(*) FROM datos01.historicoalmacen WHERE Entrada > 0 AND Motivo LIKE 'ENTRADA %'")))
        Assert.NotNull(Valor("SELECT FechaRegistro FROM datos01.productos WHERE Clave = 'P003'"))
    End Sub
End Class
