<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class abcUsuarios
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnBodegas = New System.Windows.Forms.Button
        Me.btnAccesoE = New System.Windows.Forms.Button
        Me.lblRaya6 = New System.Windows.Forms.Label
        Me.lblRaya5 = New System.Windows.Forms.Label
        Me.lblRaya4 = New System.Windows.Forms.Label
        Me.lblRaya3 = New System.Windows.Forms.Label
        Me.lblRaya2 = New System.Windows.Forms.Label
        Me.lblRaya1 = New System.Windows.Forms.Label
        Me.txtUsuario = New System.Windows.Forms.TextBox
        Me.chkNormal = New System.Windows.Forms.CheckBox
        Me.btnVerPassw = New System.Windows.Forms.Button
        Me.lblMuestraFondoControles = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblMuestraColorFondo = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnEliminar = New System.Windows.Forms.Button
        Me.btnModulos = New System.Windows.Forms.Button
        Me.cmdCambiar = New System.Windows.Forms.Button
        Me.txtPass3 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPass2 = New System.Windows.Forms.TextBox
        Me.txtPass1 = New System.Windows.Forms.TextBox
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdListar = New System.Windows.Forms.Button
        Me.cmdAceptar = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.btnRegresar2 = New System.Windows.Forms.Button
        Me.btnGrabar = New System.Windows.Forms.Button
        Me.trvModulos = New System.Windows.Forms.TreeView
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.btnRegresar = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.cmbMeses = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbUnidades = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnGenerar = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnRegresar3 = New System.Windows.Forms.Button
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.btnGrabar2 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.clbBodegas = New System.Windows.Forms.CheckedListBox
        Me.DialogoColor = New System.Windows.Forms.ColorDialog
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(-4, 27)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(859, 535)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Gray
        Me.TabPage1.Controls.Add(Me.btnBodegas)
        Me.TabPage1.Controls.Add(Me.btnAccesoE)
        Me.TabPage1.Controls.Add(Me.lblRaya6)
        Me.TabPage1.Controls.Add(Me.lblRaya5)
        Me.TabPage1.Controls.Add(Me.lblRaya4)
        Me.TabPage1.Controls.Add(Me.lblRaya3)
        Me.TabPage1.Controls.Add(Me.lblRaya2)
        Me.TabPage1.Controls.Add(Me.lblRaya1)
        Me.TabPage1.Controls.Add(Me.txtUsuario)
        Me.TabPage1.Controls.Add(Me.chkNormal)
        Me.TabPage1.Controls.Add(Me.btnVerPassw)
        Me.TabPage1.Controls.Add(Me.lblMuestraFondoControles)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.lblMuestraColorFondo)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.btnEliminar)
        Me.TabPage1.Controls.Add(Me.btnModulos)
        Me.TabPage1.Controls.Add(Me.cmdCambiar)
        Me.TabPage1.Controls.Add(Me.txtPass3)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.txtPass2)
        Me.TabPage1.Controls.Add(Me.txtPass1)
        Me.TabPage1.Controls.Add(Me.txtNombre)
        Me.TabPage1.Controls.Add(Me.cmdCancelar)
        Me.TabPage1.Controls.Add(Me.cmdGrabar)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.cmdListar)
        Me.TabPage1.Controls.Add(Me.cmdAceptar)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(851, 506)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Datos generales"
        '
        'btnBodegas
        '
        Me.btnBodegas.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnBodegas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBodegas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBodegas.Location = New System.Drawing.Point(690, 181)
        Me.btnBodegas.Name = "btnBodegas"
        Me.btnBodegas.Size = New System.Drawing.Size(115, 44)
        Me.btnBodegas.TabIndex = 31
        Me.btnBodegas.Text = "Relacionar bodegas"
        Me.btnBodegas.UseVisualStyleBackColor = False
        '
        'btnAccesoE
        '
        Me.btnAccesoE.CausesValidation = False
        Me.btnAccesoE.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAccesoE.Location = New System.Drawing.Point(690, 452)
        Me.btnAccesoE.Name = "btnAccesoE"
        Me.btnAccesoE.Size = New System.Drawing.Size(115, 44)
        Me.btnAccesoE.TabIndex = 30
        Me.btnAccesoE.Text = "Generar AE"
        Me.btnAccesoE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAccesoE.UseVisualStyleBackColor = True
        '
        'lblRaya6
        '
        Me.lblRaya6.AutoSize = True
        Me.lblRaya6.Location = New System.Drawing.Point(7, 473)
        Me.lblRaya6.Name = "lblRaya6"
        Me.lblRaya6.Size = New System.Drawing.Size(51, 17)
        Me.lblRaya6.TabIndex = 28
        Me.lblRaya6.Text = "Label5"
        '
        'lblRaya5
        '
        Me.lblRaya5.AutoSize = True
        Me.lblRaya5.Location = New System.Drawing.Point(7, 456)
        Me.lblRaya5.Name = "lblRaya5"
        Me.lblRaya5.Size = New System.Drawing.Size(51, 17)
        Me.lblRaya5.TabIndex = 25
        Me.lblRaya5.Text = "Label4"
        '
        'lblRaya4
        '
        Me.lblRaya4.AutoSize = True
        Me.lblRaya4.Location = New System.Drawing.Point(7, 442)
        Me.lblRaya4.Name = "lblRaya4"
        Me.lblRaya4.Size = New System.Drawing.Size(51, 17)
        Me.lblRaya4.TabIndex = 24
        Me.lblRaya4.Text = "Label3"
        '
        'lblRaya3
        '
        Me.lblRaya3.AutoSize = True
        Me.lblRaya3.Location = New System.Drawing.Point(7, 425)
        Me.lblRaya3.Name = "lblRaya3"
        Me.lblRaya3.Size = New System.Drawing.Size(51, 17)
        Me.lblRaya3.TabIndex = 23
        Me.lblRaya3.Text = "Label2"
        '
        'lblRaya2
        '
        Me.lblRaya2.AutoSize = True
        Me.lblRaya2.Location = New System.Drawing.Point(7, 408)
        Me.lblRaya2.Name = "lblRaya2"
        Me.lblRaya2.Size = New System.Drawing.Size(51, 17)
        Me.lblRaya2.TabIndex = 22
        Me.lblRaya2.Text = "Label1"
        '
        'lblRaya1
        '
        Me.lblRaya1.AutoSize = True
        Me.lblRaya1.Location = New System.Drawing.Point(7, 391)
        Me.lblRaya1.Name = "lblRaya1"
        Me.lblRaya1.Size = New System.Drawing.Size(63, 17)
        Me.lblRaya1.TabIndex = 21
        Me.lblRaya1.Text = "lblRaya1"
        '
        'txtUsuario
        '
        Me.txtUsuario.BackColor = System.Drawing.Color.LightSeaGreen
        Me.txtUsuario.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsuario.Location = New System.Drawing.Point(171, 25)
        Me.txtUsuario.MaxLength = 20
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(218, 28)
        Me.txtUsuario.TabIndex = 1
        '
        'chkNormal
        '
        Me.chkNormal.AutoSize = True
        Me.chkNormal.ForeColor = System.Drawing.Color.White
        Me.chkNormal.Location = New System.Drawing.Point(628, 452)
        Me.chkNormal.Name = "chkNormal"
        Me.chkNormal.Size = New System.Drawing.Size(288, 21)
        Me.chkNormal.TabIndex = 20
        Me.chkNormal.Text = "Formato de ventanas normal de Windows"
        Me.chkNormal.UseVisualStyleBackColor = True
        Me.chkNormal.Visible = False
        '
        'btnVerPassw
        '
        Me.btnVerPassw.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVerPassw.Location = New System.Drawing.Point(512, 315)
        Me.btnVerPassw.Name = "btnVerPassw"
        Me.btnVerPassw.Size = New System.Drawing.Size(115, 43)
        Me.btnVerPassw.TabIndex = 19
        Me.btnVerPassw.Text = "Ver " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "contraseña"
        Me.btnVerPassw.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnVerPassw.UseVisualStyleBackColor = True
        '
        'lblMuestraFondoControles
        '
        Me.lblMuestraFondoControles.BackColor = System.Drawing.Color.Silver
        Me.lblMuestraFondoControles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMuestraFondoControles.Location = New System.Drawing.Point(651, 384)
        Me.lblMuestraFondoControles.Name = "lblMuestraFondoControles"
        Me.lblMuestraFondoControles.Size = New System.Drawing.Size(90, 52)
        Me.lblMuestraFondoControles.TabIndex = 18
        Me.lblMuestraFondoControles.Visible = False
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(747, 388)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 52)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Color para el fondo de controles"
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(627, 357)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(207, 17)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "<-- Doble click para cambiar -->"
        Me.Label8.Visible = False
        '
        'lblMuestraColorFondo
        '
        Me.lblMuestraColorFondo.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblMuestraColorFondo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMuestraColorFondo.Location = New System.Drawing.Point(726, 296)
        Me.lblMuestraColorFondo.Name = "lblMuestraColorFondo"
        Me.lblMuestraColorFondo.Size = New System.Drawing.Size(90, 52)
        Me.lblMuestraColorFondo.TabIndex = 15
        Me.lblMuestraColorFondo.Visible = False
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(633, 296)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 52)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Color para el fondo de ventanas:"
        Me.Label6.Visible = False
        '
        'btnEliminar
        '
        Me.btnEliminar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEliminar.Location = New System.Drawing.Point(154, 452)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(115, 44)
        Me.btnEliminar.TabIndex = 11
        Me.btnEliminar.Text = "Borrar"
        Me.btnEliminar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'btnModulos
        '
        Me.btnModulos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnModulos.Location = New System.Drawing.Point(171, 181)
        Me.btnModulos.Name = "btnModulos"
        Me.btnModulos.Size = New System.Drawing.Size(115, 44)
        Me.btnModulos.TabIndex = 10
        Me.btnModulos.Text = "Acceso a módulos"
        Me.btnModulos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnModulos.UseVisualStyleBackColor = True
        '
        'cmdCambiar
        '
        Me.cmdCambiar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCambiar.Location = New System.Drawing.Point(512, 181)
        Me.cmdCambiar.Name = "cmdCambiar"
        Me.cmdCambiar.Size = New System.Drawing.Size(115, 43)
        Me.cmdCambiar.TabIndex = 6
        Me.cmdCambiar.Text = "Ca&mbiar contraseña"
        Me.cmdCambiar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCambiar.UseVisualStyleBackColor = True
        '
        'txtPass3
        '
        Me.txtPass3.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPass3.Location = New System.Drawing.Point(278, 360)
        Me.txtPass3.MaxLength = 10
        Me.txtPass3.Name = "txtPass3"
        Me.txtPass3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass3.Size = New System.Drawing.Size(218, 35)
        Me.txtPass3.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(58, 283)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(165, 24)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Contraseña actual:"
        '
        'txtPass2
        '
        Me.txtPass2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPass2.Location = New System.Drawing.Point(278, 318)
        Me.txtPass2.MaxLength = 10
        Me.txtPass2.Name = "txtPass2"
        Me.txtPass2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass2.Size = New System.Drawing.Size(218, 35)
        Me.txtPass2.TabIndex = 8
        '
        'txtPass1
        '
        Me.txtPass1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPass1.Location = New System.Drawing.Point(278, 276)
        Me.txtPass1.MaxLength = 10
        Me.txtPass1.Name = "txtPass1"
        Me.txtPass1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass1.Size = New System.Drawing.Size(218, 35)
        Me.txtPass1.TabIndex = 7
        '
        'txtNombre
        '
        Me.txtNombre.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombre.Location = New System.Drawing.Point(171, 90)
        Me.txtNombre.MaxLength = 60
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(653, 35)
        Me.txtNombre.TabIndex = 4
        '
        'cmdCancelar
        '
        Me.cmdCancelar.CausesValidation = False
        Me.cmdCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancelar.Location = New System.Drawing.Point(512, 452)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(115, 44)
        Me.cmdCancelar.TabIndex = 13
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'cmdGrabar
        '
        Me.cmdGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGrabar.Location = New System.Drawing.Point(336, 452)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(115, 44)
        Me.cmdGrabar.TabIndex = 12
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdGrabar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(58, 367)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(189, 24)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Confirme contraseña:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(58, 325)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Nueva contraseña:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(58, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 24)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Nombre:"
        '
        'cmdListar
        '
        Me.cmdListar.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdListar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdListar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdListar.Location = New System.Drawing.Point(618, 14)
        Me.cmdListar.Name = "cmdListar"
        Me.cmdListar.Size = New System.Drawing.Size(115, 44)
        Me.cmdListar.TabIndex = 3
        Me.cmdListar.Text = "&Listar"
        Me.cmdListar.UseVisualStyleBackColor = False
        '
        'cmdAceptar
        '
        Me.cmdAceptar.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdAceptar.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdAceptar.FlatAppearance.BorderSize = 0
        Me.cmdAceptar.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdAceptar.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdAceptar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAceptar.Location = New System.Drawing.Point(427, 14)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(115, 44)
        Me.cmdAceptar.TabIndex = 2
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdAceptar.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(58, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Usuario:"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage2.Controls.Add(Me.btnRegresar2)
        Me.TabPage2.Controls.Add(Me.btnGrabar)
        Me.TabPage2.Controls.Add(Me.trvModulos)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(851, 506)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Accesos"
        '
        'btnRegresar2
        '
        Me.btnRegresar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRegresar2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegresar2.Location = New System.Drawing.Point(641, 447)
        Me.btnRegresar2.Name = "btnRegresar2"
        Me.btnRegresar2.Size = New System.Drawing.Size(115, 44)
        Me.btnRegresar2.TabIndex = 6
        Me.btnRegresar2.Text = "Regresar"
        Me.btnRegresar2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRegresar2.UseVisualStyleBackColor = True
        '
        'btnGrabar
        '
        Me.btnGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGrabar.Location = New System.Drawing.Point(141, 447)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(115, 44)
        Me.btnGrabar.TabIndex = 5
        Me.btnGrabar.Text = "Grabar"
        Me.btnGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGrabar.UseVisualStyleBackColor = True
        '
        'trvModulos
        '
        Me.trvModulos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvModulos.CheckBoxes = True
        Me.trvModulos.Location = New System.Drawing.Point(8, 16)
        Me.trvModulos.Name = "trvModulos"
        Me.trvModulos.Size = New System.Drawing.Size(823, 425)
        Me.trvModulos.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage3.Controls.Add(Me.DataGridView1)
        Me.TabPage3.Controls.Add(Me.btnRegresar)
        Me.TabPage3.Controls.Add(Me.btnAceptar)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(851, 506)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Lista de usuarios"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.ControlDark
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.GridColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DataGridView1.Location = New System.Drawing.Point(6, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(827, 416)
        Me.DataGridView1.TabIndex = 5
        '
        'btnRegresar
        '
        Me.btnRegresar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRegresar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegresar.Location = New System.Drawing.Point(625, 438)
        Me.btnRegresar.Name = "btnRegresar"
        Me.btnRegresar.Size = New System.Drawing.Size(115, 44)
        Me.btnRegresar.TabIndex = 4
        Me.btnRegresar.Text = "Regresar"
        Me.btnRegresar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRegresar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(135, 438)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(115, 44)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage4.Controls.Add(Me.cmbMeses)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.cmbUnidades)
        Me.TabPage4.Controls.Add(Me.Label11)
        Me.TabPage4.Controls.Add(Me.btnGenerar)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.btnRegresar3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(851, 506)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Crear acceso electrónico"
        '
        'cmbMeses
        '
        Me.cmbMeses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMeses.FormattingEnabled = True
        Me.cmbMeses.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbMeses.Location = New System.Drawing.Point(283, 114)
        Me.cmbMeses.Name = "cmbMeses"
        Me.cmbMeses.Size = New System.Drawing.Size(50, 24)
        Me.cmbMeses.TabIndex = 17
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(46, 117)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(131, 17)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Vigencia en meses:"
        '
        'cmbUnidades
        '
        Me.cmbUnidades.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnidades.FormattingEnabled = True
        Me.cmbUnidades.Location = New System.Drawing.Point(283, 77)
        Me.cmbUnidades.Name = "cmbUnidades"
        Me.cmbUnidades.Size = New System.Drawing.Size(103, 24)
        Me.cmbUnidades.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(46, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(205, 17)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Unidad para generar el archivo"
        '
        'btnGenerar
        '
        Me.btnGenerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerar.Location = New System.Drawing.Point(271, 180)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(115, 44)
        Me.btnGenerar.TabIndex = 13
        Me.btnGenerar.Text = "Generar archivo"
        Me.btnGenerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(46, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(340, 17)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Generar archivo para acceso electrónico del usuario"
        '
        'btnRegresar3
        '
        Me.btnRegresar3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRegresar3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegresar3.Location = New System.Drawing.Point(688, 415)
        Me.btnRegresar3.Name = "btnRegresar3"
        Me.btnRegresar3.Size = New System.Drawing.Size(115, 44)
        Me.btnRegresar3.TabIndex = 5
        Me.btnRegresar3.Text = "Regresar"
        Me.btnRegresar3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRegresar3.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage5.Controls.Add(Me.btnGrabar2)
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.TabPage5.Controls.Add(Me.clbBodegas)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(851, 506)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Bodegas relacionadas"
        '
        'btnGrabar2
        '
        Me.btnGrabar2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGrabar2.Location = New System.Drawing.Point(599, 299)
        Me.btnGrabar2.Name = "btnGrabar2"
        Me.btnGrabar2.Size = New System.Drawing.Size(115, 44)
        Me.btnGrabar2.TabIndex = 24
        Me.btnGrabar2.Text = "&Grabar"
        Me.btnGrabar2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGrabar2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(111, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(434, 17)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Lista de bodegas de las que puede realizar traspasos este usuario:"
        '
        'clbBodegas
        '
        Me.clbBodegas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbBodegas.FormattingEnabled = True
        Me.clbBodegas.Location = New System.Drawing.Point(114, 129)
        Me.clbBodegas.Name = "clbBodegas"
        Me.clbBodegas.Size = New System.Drawing.Size(600, 130)
        Me.clbBodegas.TabIndex = 22
        '
        'abcUsuarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(850, 557)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "abcUsuarios"
        Me.Text = "Catálogo de usuarios"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdListar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents txtPass2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPass1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPass3 As System.Windows.Forms.TextBox
    Friend WithEvents cmdCambiar As System.Windows.Forms.Button
    Friend WithEvents btnRegresar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents trvModulos As System.Windows.Forms.TreeView
    Friend WithEvents btnModulos As System.Windows.Forms.Button
    Friend WithEvents btnRegresar2 As System.Windows.Forms.Button
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblMuestraColorFondo As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DialogoColor As System.Windows.Forms.ColorDialog
    Friend WithEvents lblMuestraFondoControles As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnVerPassw As System.Windows.Forms.Button
    Friend WithEvents chkNormal As System.Windows.Forms.CheckBox
    Friend WithEvents lblRaya5 As System.Windows.Forms.Label
    Friend WithEvents lblRaya4 As System.Windows.Forms.Label
    Friend WithEvents lblRaya3 As System.Windows.Forms.Label
    Friend WithEvents lblRaya2 As System.Windows.Forms.Label
    Friend WithEvents lblRaya1 As System.Windows.Forms.Label
    Friend WithEvents lblRaya6 As System.Windows.Forms.Label
    Friend WithEvents btnAccesoE As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents btnRegresar3 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbUnidades As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMeses As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents btnBodegas As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents clbBodegas As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnGrabar2 As System.Windows.Forms.Button
End Class
