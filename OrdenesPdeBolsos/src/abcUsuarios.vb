Option Explicit On
Imports System.IO.Stream
Imports System.Data.Odbc
Imports pelmeDex
Imports pelmeDex.ModsyFuncsPublic

''' <summary>
''' Per-user state for the record being edited: lnId is 0 while no saved user is loaded, which makes
''' cmdGrabar insert instead of update, and the string fields hold raw values read back from the
''' user row.
''' </summary>
Public Class abcUsuarios
    ''' <summary>
    ''' Stays True only until the first Shown event, so Inicia resets the form once and not on every
    ''' later Shown.
    ''' </summary>
    Private blEntrando As Boolean = True
    Private lnId As Long
    Private stModulos As String
    Private stPassword As String ' Ahi guardo la contraseña actual
    Private stMasDatos As String
    ''' <summary>
    ''' deMods turns the trvModulos check boxes into the stModulos string and back; deAU is set up
    ''' with AsignaCodecs on Load and builds the field expressions for reading and writing user
    ''' rows.
    ''' </summary>
    Private deMods As New TreeModulos
    Private deAU As New AuxiliarUsuarios

    ''' <summary>
    ''' Releases both helper objects when the form is disposed.
    ''' </summary>
    Private Sub abcUsuarios_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        LimpiarControlActual()
        deMods = Nothing
        deAU = Nothing
    End Sub

    ''' <summary>
    ''' AsignaCodecs must run before any deAU call, because every user query and save goes through
    ''' deAU.
    ''' </summary>
    Private Sub abcUsuarios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim deEfec As New clsEfectos

        AsignaCodecs(deAU)

        Dim TabP As TabPage
        ' Gives every tab page the application's soft colour before the tabs are detached by
        ' Inicia.
        For Each TabP In TabControl1.TabPages
            TabP.BackColor = cApp.Efec.ColorSuave
        Next
        ' Llamadas a CrearComun(cquElTexto, csEsNumero, cbDebeLlenar)
        CrearComun(txtUsuario, "!", True, "", lblRaya1, deEfec)
        CrearComun(txtNombre, "!", True, "", lblRaya2, deEfec)
        CrearComun(txtPass1, "!", True, "", lblRaya3, deEfec)
        CrearComun(txtPass2, "!", False, "", lblRaya4, deEfec)
        CrearComun(txtPass3, "!", False, "", lblRaya5, deEfec)

        ' Llamadas a IniciaBoton(nomDelboton, cuálEfecto)
        deEfec.IniciaBoton(cmdAceptar, clsEfectos.TipoBoton.Aceptar)
        deEfec.IniciaBoton(btnAceptar, clsEfectos.TipoBoton.Aceptar)
        deEfec.IniciaBoton(cmdListar, clsEfectos.TipoBoton.Normal)
        deEfec.IniciaBoton(btnEliminar, clsEfectos.TipoBoton.Borrar)
        deEfec.IniciaBoton(cmdCancelar, clsEfectos.TipoBoton.Continuar)
        deEfec.IniciaBoton(btnRegresar, clsEfectos.TipoBoton.Continuar)
        deEfec.IniciaBoton(btnRegresar2, clsEfectos.TipoBoton.Continuar)
        deEfec.IniciaBoton(btnRegresar3, clsEfectos.TipoBoton.Continuar)
        deEfec.IniciaBoton(btnModulos, clsEfectos.TipoBoton.Normal)
        deEfec.IniciaBoton(btnVerPassw, clsEfectos.TipoBoton.Normal)
        deEfec.IniciaBoton(cmdGrabar, clsEfectos.TipoBoton.Grabar)
        deEfec.IniciaBoton(btnGrabar, clsEfectos.TipoBoton.Grabar)
        deEfec.IniciaBoton(btnGenerar, clsEfectos.TipoBoton.Grabar)
        deEfec.IniciaBoton(btnAccesoE, clsEfectos.TipoBoton.Aceptar)
        deEfec.IniciaBoton(cmdCambiar, clsEfectos.TipoBoton.Normal)
        deEfec.IniciaBoton(btnBodegas, clsEfectos.TipoBoton.Grabar)
        deEfec.IniciaBoton(btnGrabar2, clsEfectos.TipoBoton.Grabar)

        ' Fills clbBodegas once per form load; LlenaSuReja later only ticks or clears these items,
        ' so the list is never rebuilt for each user.
        CargarBodegas()

        IniciarForm(Me)
        ' deEfec is needed only during Load, so it is released here.
        deEfec = Nothing
    End Sub

    ''' <summary>
    ''' Switches between lookup mode (False: only the user code and Aceptar/Listar work) and edit
    ''' mode (True). True enables the password boxes but does not show them; only
    ''' ContraseñaActualBien or the new-user path change their visibility.
    ''' </summary>
    Private Sub Controles(ByVal blValor As Boolean)
        Label2.Enabled = blValor
        Label3.Enabled = blValor
        Label4.Enabled = blValor
        Label5.Enabled = blValor
        txtNombre.Enabled = blValor
        txtPass1.Enabled = blValor
        txtPass2.Enabled = blValor
        txtPass3.Enabled = blValor
        ' lblRaya6 is hidden in both modes.
        lblRaya6.Visible = False
        If Not blValor Then
            Label3.Visible = False
            Label4.Visible = False
            Label5.Visible = False
            txtPass1.Visible = False
            txtPass2.Visible = False
            txtPass3.Visible = False
            lblRaya3.Visible = False
            lblRaya4.Visible = False
            lblRaya5.Visible = False
            cmdCambiar.Visible = False
        End If

        chkNormal.Enabled = blValor

        cmdGrabar.Enabled = blValor
        cmdCancelar.Enabled = blValor
        cmdAceptar.Enabled = Not blValor
        cmdListar.Enabled = Not blValor
    End Sub

    ''' <summary>
    ''' Returns the form to its empty lookup state: clears the loaded user, hides the action buttons
    ''' and the password boxes, and leaves only TabPage1 attached.
    ''' </summary>
    Private Sub Inicia()
        stPassword = Nothing
        stModulos = Nothing
        lnId = 0

        DeBotones(True)

        btnAccesoE.Visible = False

        cmdGrabar.Visible = False
        cmdCancelar.Visible = False
        btnVerPassw.Visible = False

        trvModulos.Visible = False

        btnModulos.Visible = False
        btnBodegas.Visible = False

        ' Setting Parent to Nothing removes a tab from TabControl1; the other handlers attach it
        ' again by setting Parent back.
        TabPage2.Parent = Nothing
        TabPage3.Parent = Nothing
        TabPage4.Parent = Nothing
        TabPage5.Parent = Nothing

        txtNombre.Clear()
        txtPass1.Clear()
        txtPass2.Clear()
        txtPass3.Clear()

        ' The colour samples stay disabled so their DoubleClick colour pickers cannot fire before
        ' a user is loaded.
        lblMuestraColorFondo.Enabled = False
        lblMuestraFondoControles.Enabled = False

        btnEliminar.Visible = False

        chkNormal.Checked = True

        Controles(False)

        Me.AcceptButton = cmdAceptar
        txtUsuario.Focus()
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Dim deRow As DataRow = Nothing

        ' An empty or blank user code just beeps and stays on the field.
        If txtUsuario.Text.Trim = Nothing Then
            Beep()
            txtUsuario.Focus()
            Exit Sub
        End If

        ' Clears the default button so Enter in the edit fields no longer starts a new lookup.
        Me.AcceptButton = Nothing

        lblMuestraColorFondo.Enabled = True
        lblMuestraFondoControles.Enabled = True

        cmdGrabar.Visible = True
        cmdCancelar.Visible = True

        ' A result of 0 from AbrirDataRow takes the found-user branch; any other result is handled
        ' as a user that does not exist.
        If AbrirDataRow(deRow, "usuarios WHERE " & _
                        deAU.BusquedaUsuario(txtUsuario.Text), _
                        deAU.LeeNombre & "," & deAU.LeePassword & _
               "," & deAU.LeeModulos & "," & deAU.LeeMasDatos & _
               ",ColorFondo,ColorFondoControles,Id,FormatoNormal", False) = 0 Then
            lnId = CLng(deRow!Id.ToString)

            Controles(True)

            stModulos = deRow!Modulos.ToString
            txtNombre.Text = deRow!Nombre.ToString
            stPassword = deRow!Codigo.ToString
            stMasDatos = deRow!MasDatos.ToString

            ' Colours are stored as Win32 integers, the same form ColorTranslator.ToWin32 writes
            ' in cmdGrabar, so a load and save round trip keeps them unchanged.
            lblMuestraColorFondo.BackColor = ColorTranslator.FromWin32(CInt(deRow.Item("ColorFondo")))
            lblMuestraFondoControles.BackColor = ColorTranslator.FromWin32(CInt(deRow.Item("ColorFondoControles")))

            cmdCambiar.Visible = True

            ' Only Ids above 1 get the delete and modules buttons, so the record with Id 1 cannot
            ' be deleted or have its modules edited here. For example, Id 1 leaves both hidden and
            ' Id 2 shows both.
            If lnId > 1 Then
                btnEliminar.Visible = True
                btnModulos.Visible = True
            End If

            txtNombre.Focus()

            ' Permission checks run with False and only adjust buttons; the handlers repeat the
            ' same checks with True when clicked.
            If Accede(5, False) = False Then
                cmdCambiar.Enabled = False
                cmdGrabar.Enabled = False
            End If
            If Accede(6, False) = False Then
                btnEliminar.Enabled = False
            End If
            If Accede(7, False) = False Then
                btnModulos.Enabled = False
            End If

            If Accede(9, False) Then
                btnVerPassw.Visible = True
            End If

            btnBodegas.Visible = True
            btnAccesoE.Visible = True

            ' FormatoNormal is stored as 1 or 0; any value other than 1 clears the box.
            chkNormal.Checked = (deRow.Item("FormatoNormal") = 1)

            ' The warehouse ticks depend on lnId, so they are refreshed only after it has been set
            ' above.
            LlenaSuReja()
        Else
            ' Creating a user needs permission 4. lnId stays 0, which makes cmdGrabar insert a new
            ' row.
            If Accede(4, False) Then
                If SiOno("El usuario indicado no existe. ¿Desea registrarlo?", "Nuevo usuario", True) Then
                    Controles(True)
                    ' The current-password box is kept hidden because a new user has no password
                    ' to check.
                    Label5.Visible = False
                    txtPass1.Visible = False
                    lblRaya3.Visible = False
                    txtNombre.Focus()
                Else
                    txtUsuario.Focus()
                End If
            Else
                txtUsuario.Focus()
            End If
        End If

        deRow = Nothing
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Inicia()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Dim cadenota As String
        Dim blnContinua As Boolean = True

        ' txtPass3 is visible only after the current password has been confirmed or when the user
        ' has none. In that case it must match txtPass2 after trimming.
        If txtPass3.Visible Then
            If Not txtPass3.Text.Trim = txtPass2.Text.Trim Then
                blnContinua = False
                jlMsgBox("La confirmación de contraseña es diferente", "Alerta", Nothing, MessageBoxIcon.Hand, 0, 1, 2, True)
                txtPass3.Focus()
            End If
        Else
            ' When the password is not being changed, the loaded password is copied into txtPass3
            ' so that the save below writes it back unchanged.
            txtPass3.Text = stPassword
        End If
        If blnContinua Then
            ' Inserting a new user needs permission 4 and updating one needs permission 5, the
            ' same checks cmdAceptar uses for the buttons.
            If lnId = 0 Then
                blnContinua = Accede(4, False)
            Else
                blnContinua = Accede(5, False)
            End If
        End If

        If blnContinua Then
            If SiOno("Confirme si desea grabar los datos del usuario", "Grabar usuario", True) Then
                If AbrirBdD(True, False) Then
                    With deBdD
                        .AgregaCampo("Usuario", deAU.EscribeUsuario(txtUsuario.Text), Nothing)
                        .AgregaCampo("Nombre", deAU.EscribeNombre(txtNombre.Text), Nothing)
                        .AgregaCampo("Codigo", deAU.EscribePassword(txtPass3.Text), Nothing)
                        .AgregaCampo("ColorFondo", ColorTranslator.ToWin32(lblMuestraColorFondo.BackColor), "'")
                        .AgregaCampo("ColorFondoControles", ColorTranslator.ToWin32(lblMuestraFondoControles.BackColor), "'")
                        .AgregaCampo("FormatoNormal", CStr(IIf(chkNormal.Checked, 1, 0)), "'")
                        If lnId = 0 Then
                            ' A new user gets a modules string of 500 "N" characters; existing
                            ' users keep their Modulos and MasDatos because the update does not
                            ' include those fields.
                            cadenota = New String("N"c, 500)
                            .AgregaCampo("Modulos", deAU.EscribeModulos(cadenota), Nothing)
                            .AgregaCampo("MasDatos", deAU.EscribeMasDatos(Nothing), Nothing)

                            .AgregarRegistro(cApp.cnnBdD, "usuarios")
                        Else
                            .ActualizarRegistro(cApp.cnnBdD, "usuarios", "Id=" + lnId.ToString)
                        End If
                    End With
                End If
                ' Resets the form after the user confirms, whether or not the database could be
                ' opened.
                Inicia()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Locks the identity fields and the other actions while a password change is in progress;
    ''' ContraseñaActualBien then enables cmdGrabar again.
    ''' </summary>
    Private Sub DeBotones(ByVal Valor As Boolean)
        btnEliminar.Enabled = Valor
        cmdGrabar.Enabled = Valor
        btnModulos.Enabled = Valor

        txtUsuario.Enabled = Valor
        txtNombre.Enabled = Valor
    End Sub

    ' Controles para el manejo de la contraseña
    Private Sub cmdCambiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCambiar.Click
        cmdCambiar.Visible = False
        DeBotones(False)
        ' A user with no stored password goes straight to entering the new password.
        If stPassword = Nothing Then
            ContraseñaActualBien()
        Else
            Label5.Visible = True
            txtPass1.Visible = True
            lblRaya3.Visible = True
            ' Pre-fills ten spaces; txtPass1_KeyPress compares the text exactly, so these must be
            ' replaced by the real password.
            txtPass1.Text = Space(10)
            txtPass1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs once the current password has been verified (or there is none): it hides the check box
    ''' and shows the new password and confirmation boxes that cmdGrabar validates.
    ''' </summary>
    Private Sub ContraseñaActualBien()
        Label5.Visible = False
        txtPass1.Visible = False
        lblRaya3.Visible = False
        Label3.Visible = True
        Label4.Visible = True
        txtPass2.Visible = True
        lblRaya4.Visible = True
        txtPass3.Visible = True
        lblRaya5.Visible = True
        cmdGrabar.Enabled = True
        txtPass2.Focus()
    End Sub

    Private Sub cmdListar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListar.Click
        ' With True, Accede handles a refusal itself and the list is not opened.
        If Accede(8, True) = False Then Exit Sub
        TabPage3.Parent = Me.TabControl1
        TabPage1.Parent = Nothing
        TabPage2.Parent = Nothing
        ' The grid shows the user code, the name and the Id in that order; column 2, the Id, is
        ' hidden, and column 0 is what btnAceptar reads.
        AbrirDataGrid(Me.DataGridView1, "usuarios ORDER BY " & deAU.CampoNombre(), _
                      deAU.LeeUsuario & CambXXX(",XXX,Id", deAU.LeeNombre), Me.Name, True, False, 50)
        Me.DataGridView1.Columns.Item(2).Visible = False
        Me.DataGridView1.Focus()
    End Sub

    ''' <summary>
    ''' Shared by the Aceptar button, Enter in the grid and a double-click. It goes back to TabPage1
    ''' first, then loads the selected user's code into txtUsuario and runs the normal lookup.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        btnRegresar_Click(sender, e)
        Me.txtUsuario.Text = CStr(Me.DataGridView1.Item(0, Me.DataGridView1.CurrentRow.Index).Value)
        cmdAceptar_Click(sender, e)
        txtUsuario.Focus()
    End Sub

    Private Sub btnRegresar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegresar.Click
        TabPage1.Parent = Me.TabControl1
        TabPage3.Parent = Nothing
        txtUsuario.Focus()
    End Sub

    Private Sub btnRegresar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegresar2.Click
        trvModulos.Visible = False
        TabPage1.Parent = Me.TabControl1
        TabPage2.Parent = Nothing
        ' Regresar y no alterar nada
    End Sub

    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        ' Rebuilds stModulos from the tree's check state and saves only the Modulos field of the
        ' loaded user.
        stModulos = deMods.CadenaModulos(Me.trvModulos, stModulos)

        If AbrirBdD(True, False) Then
            deBdD.AgregaCampo("Modulos", deAU.EscribeModulos(stModulos), Nothing)
            deBdD.ActualizarRegistro(cApp.cnnBdD, "usuarios", "Id=" + lnId.ToString)
            btnRegresar2_Click(sender, e)
        End If
    End Sub

    Private Sub btnModulos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModulos.Click
        If Accede(7, True) = False Then Exit Sub
        ' The tree is filled while it is still hidden, so the AfterCheck handler ignores the
        ' checks that loading makes.
        deMods.CargarModulos(trvModulos, stModulos, deBdD)
        trvModulos.Visible = True
        TabPage2.Parent = Me.TabControl1
        TabPage1.Parent = Nothing
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        If Accede(6, True) = False Then Exit Sub
        If SiOno("¿Está seguro de borrar al usuario?", "Borrar usuario", True) Then
            ' Deletes by lnId; the delete button is only shown for a loaded user with Id above 1.
            deBdD.EjecutarSQL(deBdD, "DELETE FROM usuarios WHERE Id=" + lnId.ToString, True)
            Inicia()
        End If
    End Sub

    Private Sub trvModulos_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvModulos.AfterCheck
        ' Only checks made by the user on the visible tree are passed to NodoCheck.
        If Me.trvModulos.Visible Then
            deMods.NodoCheck(e, Me.trvModulos, stModulos)
        End If
    End Sub

    Private Sub cmbGrupos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        jlEnter(e, "!")
    End Sub

    ''' <summary>
    ''' Saves column widths under the form name, the same key passed to AbrirDataGrid when the grid
    ''' is filled.
    ''' </summary>
    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        GrabaTamañoColumnaDGV(Me.Name, Me.DataGridView1, e)
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter Then btnAceptar_Click(sender, e)
    End Sub

    Private Sub DataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        btnAceptar_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Only fires after a user is loaded, because Inicia disables the sample labels and cmdAceptar
    ''' enables them.
    ''' </summary>
    Private Sub lblMuestraColorFondo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMuestraColorFondo.DoubleClick
        If DialogoColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblMuestraColorFondo.BackColor = DialogoColor.Color
        End If
    End Sub

    Private Sub lblMuestraFondoControles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMuestraFondoControles.DoubleClick
        If DialogoColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblMuestraFondoControles.BackColor = DialogoColor.Color
        End If
    End Sub

    Private Sub btnVerPassw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerPassw.Click
        Dim cadena As String

        ' Uses the default frmAutorizacion instance; disposing it after reading the text means the
        ' next use gets a fresh instance.
        frmAutorizacion.ShowDialog()

        ' The entry is trimmed and uppercased before it is compared with pbUsers.Password. A blank
        ' entry does nothing and a wrong one beeps.
        cadena = Trim(frmAutorizacion.PasswordTextBox.Text.ToUpper)
        frmAutorizacion.Dispose()

        If cadena <> Nothing Then
            If cadena = pbUsers.Password Then
                jlMsgBox("Contraseña del usuario:" & vbCr & vbLf & vbCr & vbLf & stPassword, "Contraseña", Nothing, MessageBoxIcon.Asterisk, 0, 1, 2, True)
            Else
                Beep()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inicia runs on the first Shown rather than in Load, so the focus call and tab changes happen
    ''' on a visible form.
    ''' </summary>
    Private Sub abcUsuarios_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If blEntrando = True Then
            blEntrando = False
            Inicia()
        End If
    End Sub

    Private Sub txtPass1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPass1.GotFocus
    End Sub

    Private Sub txtPass1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPass1.KeyPress
        ' Enter (character 13) checks the typed text against the stored password with no trimming.
        ' A match moves on to the new password boxes, a blank entry only beeps, and a wrong entry
        ' also shows a message.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True

            If txtPass1.Text = stPassword Then
                ContraseñaActualBien()
                Exit Sub
            End If

            Beep()
            If txtPass1.Text.Trim <> Nothing Then
                jlMsgBox("Contraseña incorrecta", "Alerta", Nothing, MessageBoxIcon.Hand, 0, 1, 2, True)
            End If
        Else
            ' Any other key is passed to jlEnter with "!", the same mode the text boxes are given
            ' in Load.
            jlEnter(e, "!")
        End If
    End Sub

    Private Sub cmbVendedores_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        jlEnter(e, "!")
    End Sub

    ''' <summary>
    ''' Needs the loaded user's own password, uppercased and trimmed. A match lists every ready
    ''' drive and opens TabPage4, selecting the first drive and the first month option.
    ''' </summary>
    Private Sub btnAccesoE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccesoE.Click
        Dim cadenota As String

        frmAutorizacion.PasswordLabel.Text = "¿Contraseña del usuario?"
        frmAutorizacion.ShowDialog()

        cadenota = Trim(frmAutorizacion.PasswordTextBox.Text.ToUpper)
        frmAutorizacion.Dispose()

        If cadenota <> Nothing Then
            If cadenota = stPassword Then
                cmbUnidades.Items.Clear()
                Dim unidades As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives()
                Dim aUnidad As System.IO.DriveInfo
                For Each aUnidad In unidades
                    If aUnidad.IsReady Then
                        cmbUnidades.Items.Add(aUnidad.Name)
                    End If
                Next
                cmbUnidades.SelectedIndex = 0
                cmbMeses.SelectedIndex = 0
                TabPage4.Parent = Me.TabControl1
                TabPage1.Parent = Nothing
            Else
                Beep()
            End If
        End If
    End Sub

    Private Sub btnRegresar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegresar3.Click
        TabPage1.Parent = Me.TabControl1
        TabPage4.Parent = Nothing
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Dim stArchivo As String
        Dim meses As Integer

        ' The chosen drive is where the access file is created.
        Dim stUnidad As String = cmbUnidades.Text
        If SiOno("Confirme si desea generar el archivo para acceso electrónico en la unidad " + stUnidad, "Archivo de acceso al programa", True) Then
            ' A separate AuxiliarUsuarios with its own codecs builds the file, leaving deAU free
            ' for writing to the database.
            Dim deAcceso As New AuxiliarUsuarios
            AsignaCodecs(deAcceso)
            Dim fecha As Date
            ' The month count is the selected index plus one. For example, index 2 gives 3 months,
            ' so the expiry is three months from now, passed through cApp.cFormatoFechaLe and back
            ' to a Date.
            meses = cmbMeses.SelectedIndex + 1
            fecha = DateAdd(DateInterval.Month, meses, Now)
            stArchivo = deAcceso.CrearAccesoElectronico("AccesoTraspasosBraleFen.ing", stUnidad, txtUsuario.Text, stPassword, CDate(Format(fecha, cApp.cFormatoFechaLe)))
            deAcceso = Nothing
            If AbrirBdD(True, False) Then
                With deBdD
                    ' Puts the returned value in front of MasDatos from its ninth character on, so
                    ' the first eight stored characters are dropped.
                    .AgregaCampo("MasDatos", deAU.EscribeMasDatos(stArchivo + Mid(stMasDatos, 9)), Nothing)
                    .ActualizarRegistro(cApp.cnnBdD, "usuarios", "Id=" + lnId.ToString)
                End With
            End If
            ' The message and the return to TabPage1 happen even if the database could not be
            ' opened.
            jlMsgBox("Archivo generado", "Listo", Nothing, MessageBoxIcon.Asterisk, 5, 1, 2, True)
            btnRegresar3_Click(sender, e)
        End If
    End Sub

    Private Sub txtUsuario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsuario.GotFocus
        txtUsuario.SelectAll()
    End Sub

    Private Sub txtNombre_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.GotFocus
        txtNombre.SelectAll()
    End Sub

    Private Sub txtPass2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPass2.GotFocus
        txtPass2.SelectAll()
    End Sub

    Private Sub txtPass3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPass3.GotFocus
        txtPass3.SelectAll()
    End Sub

    Private Sub btnBodegas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBodegas.Click
        ' The warehouse tab is only offered when CargarBodegas found at least one entry.
        If Me.clbBodegas.Items.Count > 0 Then
            Me.TabPage5.Parent = Me.TabControl1
            Me.TabControl1.SelectedTab = TabPage5
        Else
            jlMsgBox("Aún no están definidas las bodegas. Esto debe realizar en el módulo de «Configuración»", "Alerta", Nothing, MessageBoxIcon.Hand, 0, 1, 2, True)
        End If
    End Sub

    ''' <summary>
    ''' Reads configuration keys BODEGA 1, BODEGA 2 and so on (Str puts a space before a positive
    ''' number) until the first missing key. Each value becomes a "code - trade name" item.
    ''' </summary>
    Private Sub CargarBodegas()
        Dim odcR As OdbcDataReader = Nothing
        Dim i As Byte = 1

        Do While AbrirConsulta(odcR, "configuracion WHERE Dato = 'BODEGA" & Str(i) & "' LIMIT 1", "Contenido", False)
            ' Read before the reader is reused, because the next query replaces odcR.
            Dim stTexto As String = CStr(odcR.Item(0))
            ' The trade name comes first from generalpuntozero.empresas. If it is not found there,
            ' it comes from the generales table of the database named by the value. If neither has
            ' it, the item is only the code.
            If AbrirConsulta(odcR, "generalpuntozero.empresas WHERE BaseDeDatos = '" & _
                             Replace(stTexto, "'", "''") & "' LIMIT 1", "NombreComercial", False) Then
                stTexto += " - " + odcR.Item(0)
            Else
                If AbrirConsulta(odcR, stTexto + ".generales LIMIT 1", "NombreComercial", False) Then
                    stTexto += " - " + odcR.Item(0)
                End If
            End If
            Me.clbBodegas.Items.Add(stTexto)
            i += 1
        Loop
    End Sub
    ''' <summary>
    ''' Ticks each warehouse that has a traspasar row for lnId. The code is taken as the item text
    ''' before the first space. For example, "ALM1 - Tienda" is looked up as "ALM1".
    ''' </summary>
    Private Sub LlenaSuReja()
        Dim odcR As OdbcDataReader = Nothing
        Dim stBodega As String
        Dim shPos As Short
        Dim i As Byte

        ' The count check prevents CByte(-1) from overflowing when the list is empty.
        If Me.clbBodegas.Items.Count > 0 Then
            For i = 0 To CByte(Me.clbBodegas.Items.Count - 1)
                Me.clbBodegas.SetItemChecked(i, False)
                stBodega = CStr(Me.clbBodegas.Items.Item(i))
                shPos = CShort(InStr(stBodega, Space(1)))
                If shPos > 0 Then
                    stBodega = vbLeft(stBodega, CShort(shPos - 1))
                End If
                If AbrirConsulta(odcR, "traspasar WHERE IdUsuario = " + Me.lnId.ToString + " AND Bodega = '" + Replace(stBodega, "'", "''") + "' LIMIT 1", "*", False) Then
                    Me.clbBodegas.SetItemChecked(i, True)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces the user's warehouse set: all traspasar rows for lnId are deleted, then one row is
    ''' inserted for each checked item.
    ''' </summary>
    Private Sub btnGrabar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar2.Click
        Dim shPos As Short
        Dim i As Byte
        Dim stBodega As String
        Dim stNomCom As String

        deBdD.EjecutarSQL(deBdD, "DELETE FROM traspasar WHERE IdUsuario = " + Me.lnId.ToString, True)
        If Me.clbBodegas.CheckedItems.Count > 0 Then
            For i = 0 To CByte(Me.clbBodegas.CheckedItems.Count - 1)
                stBodega = CStr(Me.clbBodegas.CheckedItems.Item(i))
                shPos = CShort(InStr(stBodega, Space(1)))
                stNomCom = Nothing
                If shPos > 0 Then
                    ' Item text is "code - name". For "ALM1 - Tienda", the first space is at 5,
                    ' the code is the 4 characters before it, and the name starts at position 8,
                    ' skipping " - ".
                    stNomCom = Mid(stBodega, shPos + 3)
                    stBodega = vbLeft(stBodega, CShort(shPos - 1))
                End If
                ' Starts a new set of fields for each row so that values from the previous insert
                ' are not carried over.
                deBdD.AddNewEdit()
                deBdD.AgregaCampo("IdUsuario", Me.lnId.ToString, Nothing)
                deBdD.AgregaCampo("Bodega", stBodega, "'")
                deBdD.AgregaCampo("NombreComercial", stNomCom, "'")
                deBdD.AgregarRegistro(cApp.cnnBdD, "traspasar")
            Next
        End If
        ' Detaches the warehouse tab and goes back to the main tab whether or not anything was
        ' checked.
        Me.TabPage5.Parent = Nothing
        Me.TabControl1.SelectedTab = TabPage1
    End Sub
End Class
