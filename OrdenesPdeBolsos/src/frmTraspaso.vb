Option Explicit On
Public Class frmTraspaso
  ''' <summary>
  ''' Shared reader for the form's queries, including those run inside GenerarTraspaso and
  ''' GenerarEntrada. After a successful AbrirConsulta the code reads that query's row through it,
  ''' so any value needed later must be taken before the next query reuses it. GrabaHistoricoAlmacen
  ''' is handed it while it still holds a productos row.
  ''' </summary>
  Private dtR As Odbc.OdbcDataReader

  ''' <summary>
  ''' Holds one store row from traspasar. Only the combo text "BaseDD - Nombre" is kept. Later code
  ''' recovers the database name as the text before the first space, e.g. "ALM1 - Centro" gives
  ''' "ALM1", so a database name cannot itself contain a space.
  ''' </summary>
  Private Class clsBodegas
    Public BaseDD As String
    Public Nombre As String
  End Class

  ''' <summary>
  ''' Drops the form's reference to the shared reader when the form is disposed.
  ''' </summary>
  Private Sub frmTraspaso_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    dtR = Nothing
  End Sub

  ''' <summary>
  ''' Prepares the buttons and common controls and fills cmbBodegas with the stores the current user
  ''' may transfer from. It then applies the grid colours and saved column widths and resets to the
  ''' employee step through Inicia.
  ''' </summary>
  Private Sub frmTraspaso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim clsB As clsBodegas
    Dim clsE As New clsEfectos

    IniciarForm(Me)

    clsE.IniciaBoton(btnAceptar, clsEfectos.TipoBoton.Aceptar)
    clsE.IniciaBoton(btnAceptar2, clsEfectos.TipoBoton.Aceptar)
    clsE.IniciaBoton(btnCancelar, clsEfectos.TipoBoton.Continuar)
    clsE.IniciaBoton(btnGrabar, clsEfectos.TipoBoton.Grabar)

    CrearComun(txtEmpleado, "!", True, "", lblRaya1, clsE)
    CrearComun(txtProducto, "!", True, "", lblRaya2, clsE)
    CrearComun(cmbBodegas, "", True, "", Nothing, clsE)

    ' Only the stores assigned to the logged-in user in traspasar are listed, ordered by Bodega.
    If AbrirConsulta(dtR, "traspasar WHERE IdUsuario = " & pbUsers.IdUsuario.ToString & " ORDER BY Bodega", "Bodega, NombreComercial") Then
      ' The first row is read before Read is called, relying on the reader already standing on the
      ' first row whenever AbrirConsulta returns True. Read returning False ends the loop after
      ' the last row.
      Do
        clsB = New clsBodegas
        clsB.BaseDD = dtR(0)
        clsB.Nombre = dtR(1)
        cmbBodegas.Items.Add(clsB.BaseDD & " - " & clsB.Nombre)
      Loop While dtR.Read
    End If

    dtgProds.RowsDefaultCellStyle.BackColor = cApp.Efec.ColorFuerte
    dtgProds.AlternatingRowsDefaultCellStyle.BackColor = cApp.Efec.ColorSuave
    LeerTamañosDGV(Me.Name, dtgProds)

    Inicia()
    ' With no stores the form stays open, but btnAceptar_Click only beeps because it checks the
    ' combo count. With one store the combo is locked on it; with more, the user may switch.
    If cmbBodegas.Items.Count = 0 Then
      jlMsgBox("Al usuario actual no se le han definido las bodegas de las que puede realizar traspasos", "Alerta", Nothing, MessageBoxIcon.Error)
    Else
      cmbBodegas.SelectedIndex = 0
      cmbBodegas.Enabled = cmbBodegas.Items.Count > 1
    End If
    clsE = Nothing
  End Sub

  ''' <summary>
  ''' Returns the form to the employee step. Product entry, the three later buttons and the grid are
  ''' disabled or hidden, the grid is emptied, and Enter fires btnAceptar. Called on load, on a
  ''' confirmed cancel and once the grid has been emptied by saving.
  ''' </summary>
  Private Sub Inicia()
    txtProducto.Clear()
    btnAceptar.Enabled = True
    Label3.Text = Nothing
    Label4.Text = Nothing
    txtEmpleado.Enabled = True
    txtEmpleado.Clear()
    txtProducto.Enabled = False
    btnAceptar2.Visible = False
    btnCancelar.Visible = False
    btnGrabar.Visible = False
    dtgProds.Rows.Clear()
    dtgProds.Enabled = False
    txtEmpleado.Focus()
    Me.AcceptButton = btnAceptar
  End Sub

  ''' <summary>
  ''' Doubles backslashes and single quotes so the text can sit inside a quoted SQL literal, e.g.
  ''' a'b\c becomes a''b\\c.
  ''' </summary>
  Private Function EscaparSQL(ByVal elTexto As String) As String
    Return Replace(Replace(elTexto, "\", "\\"), "'", "''")
  End Function

#Region "Código autogenerado"
#Region "Vendedor"
  ''' <summary>
  ''' Destination database, taken from encargados.PuntoDeVenta when an employee is accepted.
  ''' GenerarTraspaso records it as Destino and BaseDeDatos, and GenerarMovimientos opens it for the
  ''' receipt. It keeps the last accepted value until another employee is accepted.
  ''' </summary>
  Dim prBaseDDentrada As String

  ''' <summary>
  ''' Accepting an employee takes two lookups. First, encargados gives the destination store; then
  ''' the vendedores table of the database named in configuracion under PdeV 1 gives the seller's
  ''' name. The product step is unlocked only when both succeed.
  ''' </summary>
  Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    Dim stVendedor As String = txtEmpleado.Text.Trim
    Dim stBaseDD As String
    Label3.Text = Nothing
    Label4.Text = Nothing
    ' In VB, comparing a String with Nothing is also true for an empty string, so a blank or
    ' all-space entry beeps.
    If stVendedor = Nothing Or
      cmbBodegas.Items.Count = 0 Then
      Beep()
      txtEmpleado.Focus()
    Else
      If AbrirConsulta(dtR, "encargados WHERE Vendedor = '" & EscaparSQL(stVendedor) & "' LIMIT 1", "*") Then
        ' The destination is stored and shown before the vendedores check. If that check fails,
        ' both keep this value while the product step stays locked.
        prBaseDDentrada = dtR("PuntoDeVenta")
        Label4.Text = prBaseDDentrada + " - " + dtR("NombreComercial")
        stBaseDD = deBdD.LeeDato("PdeV 1", cApp.cnnBdD, "configuracion")
        If AbrirConsulta(dtR, stBaseDD & ".vendedores WHERE Clave = '" & EscaparSQL(stVendedor) & "' LIMIT 1", "Nombre") Then
          btnAceptar.Enabled = False
          Label3.Text = dtR(0)
          txtEmpleado.Enabled = False
          btnAceptar2.Visible = True
          btnCancelar.Visible = True
          btnGrabar.Visible = True
          dtgProds.Enabled = True
          txtProducto.Clear()
          txtProducto.Enabled = True
          txtProducto.Focus()
        Else
          jlMsgBox("El vendedor indicado no está registrado en PZ", "ERROR", Nothing, MessageBoxIcon.Error)
        End If
      Else
        jlMsgBox("El vendedor indicado no está registrado", "ERROR", Nothing, MessageBoxIcon.Error)
        txtEmpleado.Focus()
      End If
    End If
  End Sub
#End Region

#Region "Salir sin grabar"
  ''' <summary>
  ''' Asks for confirmation only when rows would be lost; an empty grid resets straight away.
  ''' </summary>
  Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
    Dim blDeveras As Boolean = True
    If dtgProds.RowCount > 0 Then
      blDeveras = SiOno("¿Está seguro de cancelar? la información introducida se perderá", "Atención")
    End If
    If blDeveras Then
      Inicia()
    End If
  End Sub
#End Region

#Region "Localiza el producto"
  ''' <summary>
  ''' Column order matters: callers read dtR(0) as Descrip and dtR(1) as Existencia.
  ''' </summary>
  Private Function BuscarProducto(ByVal laClave As String, ByVal cualBdD As String) As Boolean
    Return AbrirConsulta(dtR, cualBdD & ".productos WHERE Clave = '" & EscaparSQL(laClave) & "' LIMIT 1", "Descrip, Existencia")
  End Function

  ''' <summary>
  ''' Adds one unit of a product from the selected source store. The typed code is first tried as an
  ''' alternate key, whose main key then replaces it; otherwise it is used as the main key. The
  ''' product must exist and have stock above zero.
  ''' </summary>
  Private Sub btnAceptar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar2.Click
    Dim stProducto As String = Trim(txtProducto.Text)
    Dim stDescripcion As String = Nothing
    Dim blSiApareceElProd As Boolean = False

    Dim inPos As Short, stBaseDD As String

    txtProducto.Text = stProducto
    If stProducto = Nothing Then
      Beep()
      txtProducto.Focus()
    Else

      ' InStr is 1-based, so the text before the space is inPos - 1 characters: "ALM1 - Centro"
      ' gives inPos 5 and "ALM1". Combo items are always built with " - ", so a space is present.
      inPos = InStr(cmbBodegas.Text, Space(1))
      stBaseDD = vbLeft(cmbBodegas.Text, inPos - 1)

      ' A matched alternate key is swapped for its main key, so grid rows always hold main keys
      ' and repeat scans by either key land on the same row. If the alternate key exists but its
      ' product does not, the "no existe" message is shown.
      If AbrirConsulta(dtR, stBaseDD & ".clavesalternas WHERE ClaveAlterna = '" & EscaparSQL(stProducto) & "' LIMIT 1", "ClaveProducto") Then
        stProducto = dtR(0)
        If BuscarProducto(stProducto, stBaseDD) Then
          stDescripcion = dtR(0)
          blSiApareceElProd = True
        End If
      Else
        If BuscarProducto(stProducto, stBaseDD) Then
          stDescripcion = dtR(0)
          blSiApareceElProd = True
        End If
      End If

      If blSiApareceElProd Then
        txtProducto.Clear()
        ' dtR still holds the productos row from BuscarProducto, where column 1 is Existencia, so
        ' zero or negative stock blocks the add.
        If dtR(1) <= 0 Then
          'Mensaje de no hay existencia y no se puede vender
          jlMsgBox("El producto indicado no cuenta con existencia en la bodega indicada", "Atención")
        Else
          With dtgProds
            Dim inPosic As Short
            Dim blNvoProd As Boolean = True
            ' Grid columns are 0 key, 1 description, 2 quantity, 3 store text and 4 stock when
            ' first added. A row matches on key and full store text. Scanning the same product
            ' twice from one store raises its quantity from 1 to 2, while the same product from
            ' another store gets its own row.
            For inPosic = 0 To .RowCount - 1
              If .Item(0, inPosic).Value = stProducto And .Item(3, inPosic).Value = cmbBodegas.Text Then
                Dim inUbica As Short = .Item(2, inPosic).Value + 1
                .Item(2, inPosic).Value = inUbica
                blNvoProd = False
                Exit For
              End If
            Next

            If blNvoProd Then
              .Rows.Add(1)
              Dim inNvaPosic As Integer = .RowCount - 1
              .Item(0, inNvaPosic).Value = stProducto
              .Item(1, inNvaPosic).Value = stDescripcion
              .Item(2, inNvaPosic).Value = 1
              .Item(3, inNvaPosic).Value = cmbBodegas.Text
              ' Stock is captured once, when the row is created, and later scans do not refresh
              ' it.
              .Item(4, inNvaPosic).Value = dtR("Existencia")
            End If
          End With
        End If
      Else
        'Mensaje de no existe
        jlMsgBox("El producto indicado no existe", "Aviso")
      End If
    End If
  End Sub
#End Region

#Region "DatagridView"
  ''' <summary>
  ''' Saves each resized width under this form's name; LeerTamañosDGV restores them on load.
  ''' </summary>
  Private Sub dtgProds_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dtgProds.ColumnWidthChanged
    GrabaTamañoColumnaDGV(Me.Name, dtgProds, e)
  End Sub

  ''' <summary>
  ''' In the quantity column, Enter or a digit opens the cell editor with its text selected. A digit
  ''' is then resent with SendKeys so it reaches the editor and replaces the selected quantity.
  ''' </summary>
  Private Sub dtgProds_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtgProds.KeyPress
    If dtgProds.CurrentCell IsNot Nothing AndAlso dtgProds.CurrentCell.ColumnIndex = 2 Then
      Dim inAscii As Short = Asc(e.KeyChar)
      If inAscii = 13 Or (inAscii >= 48 And inAscii <= 57) Then
        If dtgProds.RowCount >= 1 Then
          dtgProds.BeginEdit(True)
          If (inAscii >= 48 And inAscii <= 57) Then
            SendKeys.Send(Chr(inAscii))
          End If
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' While the product box has focus, Enter adds the product through btnAceptar2 and Escape
  ''' cancels. Leaving the box clears both, so Enter and Escape in the grid or elsewhere press no
  ''' button.
  ''' </summary>
  Private Sub txtProducto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProducto.GotFocus
    Me.AcceptButton = btnAceptar2
    Me.CancelButton = btnCancelar
  End Sub

  Private Sub txtProducto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProducto.LostFocus
    Me.AcceptButton = Nothing
    Me.CancelButton = Nothing
  End Sub

  ''' <summary>
  ''' Delete removes the current row after confirming by its description in column 1; on an empty
  ''' grid it only beeps.
  ''' </summary>
  Private Sub dtgProds_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtgProds.KeyDown
    If e.KeyCode = Keys.Delete Then
      If dtgProds.RowCount > 0 Then
        Dim stProd As String = dtgProds.Item(1, dtgProds.CurrentRow.Index).Value
        If SiOno("¿Desea eliminar el producto «" & stProd & "»?", "Confirme") Then
          dtgProds.Rows.Remove(dtgProds.CurrentRow)
        End If
      Else
        Beep()
      End If
    ElseIf e.KeyCode = Keys.Enter Then
      If dtgProds.CurrentCell IsNot Nothing AndAlso dtgProds.CurrentCell.ColumnIndex <> 2 Then
        Dim stProducto, stDescripcion As String
        Dim stCantidad As String
        stProducto = dtgProds.Item(0, dtgProds.CurrentRow.Index).Value
        stDescripcion = dtgProds.Item(1, dtgProds.CurrentRow.Index).Value
        stCantidad = dtgProds.Item(2, dtgProds.CurrentRow.Index).Value
      End If
    End If
  End Sub

  Private Sub dtgProds_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgProds.CellContentClick

  End Sub
#End Region

#Region "Grabar"
  ''' <summary>
  ''' Saving needs at least one row and a confirmation.
  ''' </summary>
  Private Sub btnGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
    If dtgProds.RowCount = 0 Then
      Beep()
    Else
      If SiOno("¿Desea grabar el traspaso de mercancía?", "Confirme") Then
        GrabarTraspasos()
      End If
    End If
  End Sub
#End Region
#End Region

#Region "Funciones personales"
  ''' <summary>
  ''' Fills clnColecs with each distinct source database named in grid column 3, in first-seen
  ''' order. Collection is 1-based, hence the inner loop from 1 to Count. Rows from ALM1, ALM2, ALM1
  ''' yield ALM1 then ALM2.
  ''' </summary>
  Private Sub ObtenerBasesDD(ByRef clnColecs As Collection)
    Dim blYaLaAgregue As Boolean
    Dim inPos As Short
    Dim inI As Short
    Dim inJ As Short
    Dim cualBdD As String
    For inI = 0 To dtgProds.RowCount - 1
      cualBdD = dtgProds.Item(3, inI).Value
      inPos = InStr(cualBdD, Space(1))
      If inPos > 0 Then
        cualBdD = vbLeft(cualBdD, inPos - 1)
      End If
      blYaLaAgregue = False

      For inJ = 1 To clnColecs.Count
        If cualBdD = clnColecs(inJ) Then
          blYaLaAgregue = True
          Exit For
        End If
      Next

      If Not blYaLaAgregue Then
        clnColecs.Add(cualBdD)
      End If
    Next

  End Sub

  ''' <summary>
  ''' True only when the text has a space and the part before it equals laBaseDD exactly. So ("ALM10
  ''' - Norte", "ALM1") is False, and text without a space never matches.
  ''' </summary>
  Private Function EsLaEmpresa(ByVal elTexto As String, ByVal laBaseDD As String) As Boolean
    Dim inPos As Short
    inPos = InStr(elTexto, Space(1))
    EsLaEmpresa = False
    If inPos > 0 Then
      If vbLeft(elTexto, inPos - 1) = laBaseDD Then
        EsLaEmpresa = True
      End If
    End If
  End Function

  ''' <summary>
  ''' Appends the key and quantity of every row belonging to baseDD, in grid order, to the two
  ''' collections. They stay in step, so item i of each describes the same row. Because it appends,
  ''' the caller must pass empty collections.
  ''' </summary>
  Private Sub SusProductos(ByVal baseDD As String, ByRef clnProds As Collection, ByRef clnCants As Collection)
    Dim inI As Short
    For inI = 0 To dtgProds.RowCount - 1
      If EsLaEmpresa(dtgProds.Item(3, inI).Value, baseDD) Then
        clnProds.Add(dtgProds.Item(0, inI).Value)
        clnCants.Add(dtgProds.Item(2, inI).Value)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Reads the counter in the sistema row selected by stDatoConfig and returns it plus one; with no
  ''' such row the result is 1. With blGrabarFolio the new value is written back, e.g. Contenido 41
  ''' returns and stores 42.
  ''' </summary>
  Private Function SiguienteFolio(ByVal xBdD As pelmeDex.BasesDD, ByVal cnn As Odbc.OdbcConnection, ByVal stDatoConfig As String, ByVal stTablaMaestra As String, ByVal stLlave As String, Optional ByVal blGrabarFolio As Boolean = False) As Integer
    Dim dtRst As Odbc.OdbcDataReader = Nothing
    SiguienteFolio = 0

    stLlave = UCase(stLlave)
    stTablaMaestra = LCase(stTablaMaestra)
    If xBdD.AbrirConsulta(dtRst, cnn, CambXXX("sistema WHERE Dato = 'XXX'", stDatoConfig), "*") Then
      SiguienteFolio = jlVal(dtRst("Contenido"))
    End If
    dtRst = Nothing

    SiguienteFolio += 1

    If blGrabarFolio Then
      xBdD.EjecutarSQL(xBdD, "UPDATE sistema SET Contenido = '" & SiguienteFolio & CambXXX("' WHERE Dato = 'XXX'", stDatoConfig), True)
    End If

  End Function

  ''' <summary>
  ''' Takes the next folio from SiguienteFolio, which has already stored it, then probes the master
  ''' table for a record holding that folio under the stLlave column, stepping past every taken
  ''' number. blNoEncontrado becomes True after a collision, and only then is the free folio written
  ''' back. Example: counter 41 with traspasos already holding 42 and 43 skips both, finds 44 free,
  ''' sets the counter to 44 and returns 44.
  ''' </summary>
  Private Function Foliar(ByVal xBdD As pelmeDex.BasesDD, ByVal cnn As Odbc.OdbcConnection, _
                          ByVal stDatoConfig As String, ByVal stTablaMaestra As String, _
                          ByVal stLlave As String) As Integer

    Dim blNoEncontrado As Boolean
    Dim dbFolio As Long

    Dim dtRst As Odbc.OdbcDataReader = Nothing
    blNoEncontrado = False

    dbFolio = SiguienteFolio(xBdD, cnn, stDatoConfig, stTablaMaestra, stLlave, True)

    Do
      If xBdD.AbrirConsulta(dtRst, cnn, stTablaMaestra & CambXXX(" WHERE XXX = ", stLlave) & dbFolio, "*") Then
        'Si se encontró el folio
        blNoEncontrado = True
      Else
        If blNoEncontrado Then
          xBdD.EjecutarSQL(xBdD, "UPDATE sistema SET Contenido = '" & dbFolio & CambXXX("' WHERE Dato = 'XXX'", stDatoConfig), True)
        End If
        Exit Do
      End If
      dbFolio = dbFolio + 1
    Loop
    dtRst = Nothing

    Return dbFolio
  End Function

  ''' <summary>
  ''' Writes one historicoalmacen movement for the product in rstProd, then sets that product's
  ''' stock. rstProd must stand on a full productos row (Clave, Existencia, Precio1, Costo,
  ''' CostoProm, Id). Previous stock is the current Existencia; the new one is previous + entry −
  ''' exit. With 10 in stock and an exit of 3, it records 10 and 7 and leaves the product at 7.
  ''' </summary>
  Private Function GrabaHistoricoAlmacen(ByVal objBdD As pelmeDex.BasesDD, ByVal rstProd As Odbc.OdbcDataReader, _
                                         ByVal cnnBdD As Odbc.OdbcConnection, ByVal snEntrada As Single, _
                                         ByVal snSalida As Single, ByVal stMotivo As String) As Integer
    With objBdD
      .AddNewEdit()

      .AgregaCampo("Producto", rstProd("Clave"), "'")
      .AgregaCampo("Fecha", Format(Now, cApp.cPlantillaFecha), "'")
      .AgregaCampo("Hora", Format(Now, "HH:mm"), "'")
      .AgregaCampo("Entrada", snEntrada.ToString, "'")
      .AgregaCampo("Salida", snSalida.ToString, "'")

      Dim sExistenciaAct As Single = rstProd("Existencia") 'Existencia real

      .AgregaCampo("ExistenciaAnterior", sExistenciaAct.ToString, "'")

      sExistenciaAct = sExistenciaAct + snEntrada - snSalida

      .AgregaCampo("ExistenciaActual", sExistenciaAct.ToString, "'")

      .AgregaCampo("Precio", rstProd("Precio1").ToString, "'")
      .AgregaCampo("Costo", rstProd("Costo").ToString, "'")
      .AgregaCampo("CostoPromedio", rstProd("CostoProm").ToString, "'")
      .AgregaCampo("Usuario", vbLeft(pbUsers.Usuario, 10), "'")
      .AgregaCampo("Motivo", stMotivo, "'")

      .AgregarRegistro(cnnBdD, "historicoalmacen")

      'Regresar el id del movimiento, antes de actualizar el almacén
      GrabaHistoricoAlmacen = .LastId(cnnBdD, "historicoalmacen", "Id")

      .AddNewEdit()

      ' The stock written to productos equals ExistenciaActual of the movement just recorded.
      .AgregaCampo("Existencia", sExistenciaAct.ToString, "'")

      .ActualizarRegistro(cnnBdD, "productos", "Id = " & rstProd("Id").ToString)

    End With


  End Function

#Region "Genera Salida"
  ''' <summary>
  ''' Writes the transfer-out in the source database: a folio from the TR- counter, checked against
  ''' traspasos.Traspaso, one header naming the destination, and a detail row per product with
  ''' Partida 1, 2, … in grid order. Products found in the source productos also get a stock exit,
  ''' the transfer stamp on productos and the movement Id on their detail row. The folio is returned
  ''' for GenerarEntrada.
  ''' </summary>
  Private Function GenerarTraspaso(ByVal trpBdD As pelmeDex.BasesDD, ByVal trpCnnPZ As Odbc.OdbcConnection, ByVal baseDD As String, ByVal clnProds As Collection, ByVal clnCants As Collection) As Integer
    Dim blNoEsta As Boolean
    Dim inIdTrasDet As Integer
    Dim inIdKardex As Integer
    Dim inFolioSalida As Integer = Foliar(trpBdD, trpCnnPZ, "TR-", "traspasos", "Traspaso")
    Dim inIdSalida As Integer
    Dim inI As Integer

    ' Collection is a reference type, so filling these ByVal parameters fills the caller's
    ' collections. GenerarMovimientos then hands the same lists to GenerarEntrada, giving both
    ' sides the same products and Partida numbers.
    SusProductos(baseDD, clnProds, clnCants)

    With trpBdD

      .AddNewEdit()
      .AgregaCampo("Traspaso", inFolioSalida.ToString, "'")
      .AgregaCampo("Serie", Nothing, "'")
      .AgregaCampo("NumTraspaso", inFolioSalida.ToString, "'")
      .AgregaCampo("Fecha", Format(Now, cApp.cPlantillaFecha), "'")
      .AgregaCampo("Usuario", vbLeft(pbUsers.Usuario, 10), "'")
      .AgregaCampo("Hora", Format(Now, "HH:mm"), "'")
      .AgregaCampo("Destino", prBaseDDentrada, "'")
      .AgregaCampo("FechaEntrada", Format(Now, cApp.cPlantillaFecha), "'")
      .AgregaCampo("Concepto", "TRASPASO", "'")
      .AgregaCampo("Pendiente", "0", "'")
      .AgregaCampo("BaseDeDatos", prBaseDDentrada, "'")
      .AgregaCampo("VersionPZ", "APP", "'")
      .AgregaCampo("EquipoPZ", vbLeft(My.Computer.Name, 25), "'")
      .AgregaCampo("Afectada", "1", "'")

      .AgregarRegistro(trpCnnPZ, "traspasos")

      'Traer el folio de la salida
      inIdSalida = .LastId(trpCnnPZ, "traspasos", "Id")

      For inI = 1 To clnProds.Count
        blNoEsta = False
        .AddNewEdit()

        .AgregaCampo("Traspaso", inFolioSalida.ToString, "'")
        .AgregaCampo("Partida", inI.ToString, "'")
        .AgregaCampo("Producto", clnProds(inI), "'")
        .AgregaCampo("Cantidad", clnCants(inI).ToString, "'")

        ' The full row is needed both for the copied description and prices and for
        ' GrabaHistoricoAlmacen. blNoEsta is True when the product was found. Otherwise the detail
        ' row is still written, without description or prices, and no stock moves.
        If .AbrirConsulta(dtR, trpCnnPZ, "productos WHERE Clave = '" & EscaparSQL(clnProds(inI)) & "' LIMIT 1", "*") Then
          blNoEsta = True
          .AgregaCampo("Descrip", dtR("Descrip"), "'")
          .AgregaCampo("CostoProm", dtR("CostoProm"), "'")
          .AgregaCampo("Costo", dtR("Costo"), "'")
          .AgregaCampo("Precio", dtR("Precio1"), "'")
          .AgregaCampo("Precio1", dtR("Precio1"), "'")

        End If

        .AgregarRegistro(trpCnnPZ, "traspasosdetalle")
        'Traer el renglon generado
        inIdTrasDet = .LastId(trpCnnPZ, "traspasosdetalle", "Id")

        If blNoEsta Then
          ' Records an exit of the transferred quantity; the motive carries folio and line, e.g.
          ' TRASPASO 44-2.
          inIdKardex = GrabaHistoricoAlmacen(trpBdD, dtR, trpCnnPZ, 0, clnCants(inI), "TRASPASO " & inFolioSalida & "-" & inI)

          ' The source productos row keeps the Id, quantity and date of its latest transfer.
          .AddNewEdit()
          .AgregaCampo("IdTraspaso", inIdSalida.ToString, "'")
          .AgregaCampo("CantTraspaso", clnCants(inI).ToString, "'")
          .AgregaCampo("FechaTraspaso", Format(Now, cApp.cPlantillaFecha), "'")

          .ActualizarRegistro(trpCnnPZ, "productos", CambXXX("Clave = 'XXX'", EscaparSQL(clnProds(inI))))

          .AddNewEdit()
          .AgregaCampo("IdKardex", inIdKardex.ToString, "'")

          .ActualizarRegistro(trpCnnPZ, "traspasosdetalle", "Id = " & inIdTrasDet.ToString)
        End If
      Next

    End With

    Return inFolioSalida
  End Function
#End Region

#Region "Genera Entrada"
  ''' <summary>
  ''' Writes the receipt in the destination database: a folio from the ENTRADA counter, checked
  ''' against entradas.Entrada, and a header pointing at the transfer folio and the sending
  ''' database. Each product then gets a detail row, a stock entry, the receipt stamp on productos
  ''' and the movement link. Finally the source's traspasos row is stamped with this receipt folio
  ''' through trpBdD.
  ''' </summary>
  Private Sub GenerarEntrada(ByVal entBdD As pelmeDex.BasesDD, ByVal entCnnPZ As Odbc.OdbcConnection, ByVal baseDD As String, ByVal clnProds As Collection, ByVal clnCants As Collection, ByVal inTraspaso As Integer, ByVal trpBdD As pelmeDex.BasesDD, ByVal trpCnnPZ As Odbc.OdbcConnection)
    Dim inFolioEntrada As Integer
    Dim inIdTrasDet As Integer
    Dim inIdKardex As Integer
    Dim inI As Integer, inV As Byte
    Dim inIdEntrada As Integer

    With entBdD
      inFolioEntrada = Foliar(entBdD, entCnnPZ, "ENTRADA", "entradas", "Entrada")

      .AddNewEdit()
      .AgregaCampo("Entrada", inFolioEntrada.ToString, "'")
      .AgregaCampo("Fecha", Format(Now, cApp.cPlantillaFecha), "'")
      .AgregaCampo("Usuario", vbLeft(pbUsers.Usuario, 10), "'")
      .AgregaCampo("Hora", Format(Now, "HH:mm"), "'")
      .AgregaCampo("Destino", baseDD, "'")
      .AgregaCampo("Traspaso", inTraspaso.ToString, "'")
      .AgregaCampo("Concepto", "ENTRADA", "'")
      .AgregaCampo("FechaTraspaso", Format(Now, cApp.cPlantillaFecha), "'")
      .AgregaCampo("VersionPZ", "APP", "'")
      .AgregaCampo("EquipoPZ", vbLeft(My.Computer.Name, 25), "'")
      .AgregaCampo("Afectada", "1", "'")
      .AgregaCampo("EmpresaEnvia", baseDD, "'")

      .AgregarRegistro(entCnnPZ, "entradas")

      inIdEntrada = .LastId(entCnnPZ, "entradas", "Id")

      For inI = 1 To clnProds.Count
        ' Up to two passes per product. When the key is missing in the destination productos, the
        ' first pass inserts a bare row with just Clave and FechaRegistro, and the second pass
        ' finds it and records the entry. If the second query still finds nothing, that product
        ' gets no entry line, and Partida keeps its grid position either way.
        For inV = 1 To 2 'Intentarlo más veces
          'Checar si ya está el producto en entBdD
          If Not .AbrirConsulta(dtR, entCnnPZ, "productos WHERE Clave = '" & EscaparSQL(clnProds(inI)) & "' LIMIT 1", "*") Then
            .AddNewEdit()
            .AgregaCampo("Clave", clnProds(inI), "'")
            .AgregaCampo("FechaRegistro", Format(Now, cApp.cPlantillaFecha), "'")
            .AgregarRegistro(entCnnPZ, "productos")
          Else
            .AddNewEdit()
            .AgregaCampo("Entrada", inFolioEntrada.ToString, "'")
            .AgregaCampo("Partida", inI.ToString, "'")
            .AgregaCampo("Producto", clnProds(inI), "'")
            .AgregaCampo("Descrip", dtR("Descrip"), "'")
            .AgregaCampo("Cantidad", clnCants(inI).ToString, "'")
            .AgregaCampo("CostoProm", dtR("CostoProm"), "'")
            .AgregaCampo("Costo", dtR("Costo"), "'")
            .AgregaCampo("Precio", dtR("Precio1"), "'")
            .AgregaCampo("Precio1", dtR("Precio1"), "'")

            .AgregarRegistro(entCnnPZ, "entradasdetalle")

            inIdTrasDet = .LastId(entCnnPZ, "entradasdetalle", "Id")

            ' Records an entry of the quantity: with 5 in stock and 3 received it records 5 and 8.
            inIdKardex = GrabaHistoricoAlmacen(entBdD, dtR, entCnnPZ, clnCants(inI), 0, "ENTRADA " & inFolioEntrada & "-" & inI)

            .AddNewEdit()
            .AgregaCampo("IdEntrada", inIdEntrada.ToString, "'")
            .AgregaCampo("CantEntrada", clnCants(inI).ToString, "'")
            .AgregaCampo("FechaEntrada", Format(Now, cApp.cPlantillaFecha), "'")

            .ActualizarRegistro(entCnnPZ, "productos", CambXXX("Clave = 'XXX'", EscaparSQL(clnProds(inI))))

            .AddNewEdit()
            .AgregaCampo("IdKardex", inIdKardex.ToString, "'")

            .ActualizarRegistro(entCnnPZ, "entradasdetalle", "Id = " & inIdTrasDet.ToString)

            Exit For
          End If
        Next
      Next

      ' Links the two sides: the source traspasos row whose Traspaso equals the transfer folio
      ' receives this Entrada folio.
      trpBdD.AddNewEdit()
      trpBdD.AgregaCampo("Entrada", inFolioEntrada.ToString, "'")
      trpBdD.ActualizarRegistro(trpCnnPZ, "traspasos", "Traspaso = " & inTraspaso.ToString)
    End With

  End Sub
#End Region

#Region "Cuerpo"
  ''' <summary>
  ''' entBdD/entCnnPZ open the destination store and trpBdD/trpCnnPZ the source store. The
  ''' transfer-out is written through trpBdD/trpCnnPZ and the receipt through entBdD/entCnnPZ. The
  ''' source pair is also passed into GenerarEntrada so it can stamp the entry folio on the
  ''' transfer-out.
  ''' </summary>
  Private Sub GenerarMovimientos(ByVal baseDD As String)
    Dim trpBdD As New pelmeDex.BasesDD
    Dim entBdD As New pelmeDex.BasesDD
    Dim trpCnnPZ As New Odbc.OdbcConnection
    Dim entCnnPZ As New Odbc.OdbcConnection
    ' Start empty; GenerarTraspaso fills them through SusProductos.
    Dim clnP As New Collection, clnC As New Collection
    Dim inFolioSalida As Integer
    Dim inI As Short

    With trpBdD
      .cMiBase = baseDD
      ' Both connections reuse deBdD's credentials and port; only the database differs.
      .cPassword = deBdD.cPassword
      .cPuerto = deBdD.cPuerto
      .cUsuario = deBdD.cUsuario
    End With

    With entBdD
      .cMiBase = prBaseDDentrada
      .cPassword = deBdD.cPassword
      .cPuerto = deBdD.cPuerto
      .cUsuario = deBdD.cUsuario


      ' If either database fails to open, AbrirBdD tells so, nothing is written for this source
      ' store and its products stay in the grid; once written, they leave it.
      If .AbrirBdD(entCnnPZ, entBdD, prBaseDDentrada) Then
        If trpBdD.AbrirBdD(trpCnnPZ, trpBdD, baseDD) Then
          inFolioSalida = GenerarTraspaso(trpBdD, trpCnnPZ, baseDD, clnP, clnC)
          GenerarEntrada(entBdD, entCnnPZ, baseDD, clnP, clnC, inFolioSalida, trpBdD, trpCnnPZ)
          ' Removal runs from the last row down because RemoveAt shifts later rows up; going
          ' backwards keeps every index not yet visited pointing at the same row.
          For inI = dtgProds.RowCount - 1 To 0 Step -1
            If EsLaEmpresa(dtgProds.Item(3, inI).Value, baseDD) Then dtgProds.Rows.RemoveAt(inI)
          Next
        End If
      End If
      ' Both closes run whether or not the opens succeeded.
      .CerrarBdD(entCnnPZ)
      trpBdD.CerrarBdD(trpCnnPZ)
    End With
  End Sub
#End Region

  ''' <summary>
  ''' One transfer pair is saved per source store. The form is reset once every store is saved;
  ''' the products of a store that could not be opened stay, to be saved again.
  ''' </summary>
  Private Sub GrabarTraspasos()
    Dim clnColec As New Collection
    Dim inI As Short
    ' Each distinct source database is saved in turn, with its own transfer and receipt folios.
    ObtenerBasesDD(clnColec)
    For inI = 1 To clnColec.Count
      GenerarMovimientos(clnColec.Item(inI))
    Next
    ' A grid that is not empty means some store was not saved; the form then stays on the product
    ' step with those rows.
    If dtgProds.RowCount = 0 Then Inicia()
  End Sub
#End Region

End Class
