<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuDashBoard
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MenuDashBoard))
        Me.panelCompleto = New System.Windows.Forms.Panel()
        Me.pnlFormulario = New System.Windows.Forms.Panel()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.btnVentanas = New System.Windows.Forms.Button()
        Me.pnlLogo = New System.Windows.Forms.Panel()
        Me.pctLogo = New System.Windows.Forms.PictureBox()
        Me.pnTitulo = New System.Windows.Forms.Panel()
        Me.btnMinimizar = New System.Windows.Forms.Button()
        Me.AxCrRp = New AxCrystal.AxCrystalReport()
        Me.btnMenu = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.BarraDeEstado = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrCrysRep = New System.Windows.Forms.Timer(Me.components)
        Me.Process1 = New System.Diagnostics.Process()
        Me.btnTeclado = New System.Windows.Forms.Button()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.panelCompleto.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlLogo.SuspendLayout()
        CType(Me.pctLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTitulo.SuspendLayout()
        CType(Me.AxCrRp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BarraDeEstado.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelCompleto
        '
        Me.panelCompleto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelCompleto.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.panelCompleto.Controls.Add(Me.pnlFormulario)
        Me.panelCompleto.Controls.Add(Me.pnlPrincipal)
        Me.panelCompleto.Controls.Add(Me.pnTitulo)
        Me.panelCompleto.Location = New System.Drawing.Point(0, 0)
        Me.panelCompleto.Name = "panelCompleto"
        Me.panelCompleto.Size = New System.Drawing.Size(974, 739)
        Me.panelCompleto.TabIndex = 0
        '
        'pnlFormulario
        '
        Me.pnlFormulario.BackColor = System.Drawing.Color.Black
        Me.pnlFormulario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFormulario.Location = New System.Drawing.Point(220, 35)
        Me.pnlFormulario.Name = "pnlFormulario"
        Me.pnlFormulario.Size = New System.Drawing.Size(754, 704)
        Me.pnlFormulario.TabIndex = 6
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.AutoScroll = True
        Me.pnlPrincipal.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.pnlPrincipal.Controls.Add(Me.btnVentanas)
        Me.pnlPrincipal.Controls.Add(Me.pnlLogo)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 35)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(220, 704)
        Me.pnlPrincipal.TabIndex = 5
        '
        'btnVentanas
        '
        Me.btnVentanas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnVentanas.Location = New System.Drawing.Point(0, 679)
        Me.btnVentanas.Name = "btnVentanas"
        Me.btnVentanas.Size = New System.Drawing.Size(220, 25)
        Me.btnVentanas.TabIndex = 11
        Me.btnVentanas.Text = "Ventanas"
        Me.btnVentanas.UseVisualStyleBackColor = True
        '
        'pnlLogo
        '
        Me.pnlLogo.Controls.Add(Me.pctLogo)
        Me.pnlLogo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLogo.Location = New System.Drawing.Point(0, 0)
        Me.pnlLogo.Name = "pnlLogo"
        Me.pnlLogo.Size = New System.Drawing.Size(220, 93)
        Me.pnlLogo.TabIndex = 10
        '
        'pctLogo
        '
        Me.pctLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.pctLogo.Image = My.Resources.Resources.Logo2
        Me.pctLogo.Location = New System.Drawing.Point(0, 6)
        Me.pctLogo.Name = "pctLogo"
        Me.pctLogo.Size = New System.Drawing.Size(217, 78)
        Me.pctLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pctLogo.TabIndex = 13
        Me.pctLogo.TabStop = False
        '
        'pnTitulo
        '
        Me.pnTitulo.BackColor = System.Drawing.SystemColors.HotTrack
        Me.pnTitulo.Controls.Add(Me.btnMinimizar)
        Me.pnTitulo.Controls.Add(Me.AxCrRp)
        Me.pnTitulo.Controls.Add(Me.btnMenu)
        Me.pnTitulo.Controls.Add(Me.btnCerrar)
        Me.pnTitulo.Controls.Add(Me.lblTitulo)
        Me.pnTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTitulo.Location = New System.Drawing.Point(0, 0)
        Me.pnTitulo.Name = "pnTitulo"
        Me.pnTitulo.Size = New System.Drawing.Size(974, 35)
        Me.pnTitulo.TabIndex = 1
        '
        'btnMinimizar
        '
        Me.btnMinimizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMinimizar.FlatAppearance.BorderSize = 0
        Me.btnMinimizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinimizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMinimizar.ForeColor = System.Drawing.Color.White
        Me.btnMinimizar.Location = New System.Drawing.Point(905, 5)
        Me.btnMinimizar.Name = "btnMinimizar"
        Me.btnMinimizar.Size = New System.Drawing.Size(26, 25)
        Me.btnMinimizar.TabIndex = 4
        Me.btnMinimizar.Text = "_"
        Me.btnMinimizar.UseVisualStyleBackColor = True
        '
        'AxCrRp
        '
        Me.AxCrRp.Enabled = True
        Me.AxCrRp.Location = New System.Drawing.Point(57, 2)
        Me.AxCrRp.Name = "AxCrRp"
        Me.AxCrRp.OcxState = CType(resources.GetObject("AxCrRp.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxCrRp.Size = New System.Drawing.Size(28, 28)
        Me.AxCrRp.TabIndex = 5
        '
        'btnMenu
        '
        Me.btnMenu.FlatAppearance.BorderSize = 0
        Me.btnMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu.ImageIndex = 12
        Me.btnMenu.ImageList = Me.ImageList1
        Me.btnMenu.Location = New System.Drawing.Point(6, 4)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Size = New System.Drawing.Size(25, 25)
        Me.btnMenu.TabIndex = 3
        Me.ToolTips.SetToolTip(Me.btnMenu, "Ocultar o mostrar el panel del menú")
        Me.btnMenu.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Catálogos.png")
        Me.ImageList1.Images.SetKeyName(1, "Usuarios.png")
        Me.ImageList1.Images.SetKeyName(2, "Menu2.png")
        Me.ImageList1.Images.SetKeyName(3, "Salir.png")
        Me.ImageList1.Images.SetKeyName(4, "Buscar.gif")
        Me.ImageList1.Images.SetKeyName(5, "RespRest32.png")
        Me.ImageList1.Images.SetKeyName(6, "Respaldo.png")
        Me.ImageList1.Images.SetKeyName(7, "Restauracion.png")
        Me.ImageList1.Images.SetKeyName(8, "Configuracion.png")
        Me.ImageList1.Images.SetKeyName(9, "CambioUs.png")
        Me.ImageList1.Images.SetKeyName(10, "Control.png")
        Me.ImageList1.Images.SetKeyName(11, "Empaque.png")
        Me.ImageList1.Images.SetKeyName(12, "Menu2.png")
        Me.ImageList1.Images.SetKeyName(13, "OrdenP.png")
        Me.ImageList1.Images.SetKeyName(14, "monitoreo.png")
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.FlatAppearance.BorderSize = 0
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.ForeColor = System.Drawing.Color.White
        Me.btnCerrar.Location = New System.Drawing.Point(937, 6)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(26, 25)
        Me.btnCerrar.TabIndex = 1
        Me.btnCerrar.Text = "X"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.Location = New System.Drawing.Point(108, 8)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(144, 20)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Título del programa"
        '
        'BarraDeEstado
        '
        Me.BarraDeEstado.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.BarraDeEstado.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.BarraDeEstado.Location = New System.Drawing.Point(0, 742)
        Me.BarraDeEstado.Name = "BarraDeEstado"
        Me.BarraDeEstado.Size = New System.Drawing.Size(978, 24)
        Me.BarraDeEstado.TabIndex = 4
        Me.BarraDeEstado.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(200, 19)
        Me.ToolStripStatusLabel1.Text = "Clave usuario"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel2.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(600, 19)
        Me.ToolStripStatusLabel2.Text = "Nombre usuario"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel3.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(135, 19)
        Me.ToolStripStatusLabel3.Text = "Versión programa"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.AutoSize = False
        Me.ToolStripStatusLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel4.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(135, 19)
        Me.ToolStripStatusLabel4.Text = "Ruta servidor"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.AutoSize = False
        Me.ToolStripStatusLabel5.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(125, 19)
        Me.ToolStripStatusLabel5.Text = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tmrCrysRep
        '
        Me.tmrCrysRep.Interval = 450
        '
        'Process1
        '
        Me.Process1.StartInfo.Domain = ""
        Me.Process1.StartInfo.LoadUserProfile = False
        Me.Process1.StartInfo.Password = Nothing
        Me.Process1.StartInfo.StandardErrorEncoding = Nothing
        Me.Process1.StartInfo.StandardOutputEncoding = Nothing
        Me.Process1.StartInfo.UserName = ""
        Me.Process1.SynchronizingObject = Me
        '
        'btnTeclado
        '
        Me.btnTeclado.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTeclado.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnTeclado.Image = My.Resources.Resources.Teclado
        Me.btnTeclado.Location = New System.Drawing.Point(921, 717)
        Me.btnTeclado.Name = "btnTeclado"
        Me.btnTeclado.Size = New System.Drawing.Size(52, 46)
        Me.btnTeclado.TabIndex = 0
        Me.ToolTips.SetToolTip(Me.btnTeclado, "Mostrar en pantalla el teclado de Windows")
        Me.btnTeclado.UseVisualStyleBackColor = False
        '
        'MenuDashBoard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Desktop
        Me.ClientSize = New System.Drawing.Size(978, 766)
        Me.Controls.Add(Me.btnTeclado)
        Me.Controls.Add(Me.BarraDeEstado)
        Me.Controls.Add(Me.panelCompleto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MenuDashBoard"
        Me.Text = "DashBoard"
        Me.panelCompleto.ResumeLayout(False)
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlLogo.ResumeLayout(False)
        CType(Me.pctLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTitulo.ResumeLayout(False)
        Me.pnTitulo.PerformLayout()
        CType(Me.AxCrRp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BarraDeEstado.ResumeLayout(False)
        Me.BarraDeEstado.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panelCompleto As System.Windows.Forms.Panel
    Friend WithEvents pnTitulo As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents BarraDeEstado As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnMenu As System.Windows.Forms.Button
    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents pnlLogo As System.Windows.Forms.Panel
    Friend WithEvents pctLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlFormulario As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents AxCrRp As AxCrystal.AxCrystalReport
    Friend WithEvents btnMinimizar As System.Windows.Forms.Button
    Friend WithEvents tmrCrysRep As System.Windows.Forms.Timer
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents btnTeclado As System.Windows.Forms.Button
    Friend WithEvents ToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents btnVentanas As System.Windows.Forms.Button


End Class
