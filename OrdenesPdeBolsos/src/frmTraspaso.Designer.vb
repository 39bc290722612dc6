<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTraspaso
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
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtEmpleado = New System.Windows.Forms.TextBox()
    Me.lblRaya1 = New System.Windows.Forms.Label()
    Me.btnAceptar = New System.Windows.Forms.Button()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.txtProducto = New System.Windows.Forms.TextBox()
    Me.lblRaya2 = New System.Windows.Forms.Label()
    Me.btnAceptar2 = New System.Windows.Forms.Button()
    Me.btnCancelar = New System.Windows.Forms.Button()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.btnGrabar = New System.Windows.Forms.Button()
    Me.cmbBodegas = New System.Windows.Forms.ComboBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.dtgProds = New System.Windows.Forms.DataGridView()
    Me.colClave = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colDescrip = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Bodega = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Existe = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.GroupBox1.SuspendLayout()
    CType(Me.dtgProds, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(25, 56)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(83, 20)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Vendedor:"
    '
    'txtEmpleado
    '
    Me.txtEmpleado.Location = New System.Drawing.Point(140, 53)
    Me.txtEmpleado.Name = "txtEmpleado"
    Me.txtEmpleado.Size = New System.Drawing.Size(240, 26)
    Me.txtEmpleado.TabIndex = 1
    '
    'lblRaya1
    '
    Me.lblRaya1.AutoSize = True
    Me.lblRaya1.Location = New System.Drawing.Point(701, 25)
    Me.lblRaya1.Name = "lblRaya1"
    Me.lblRaya1.Size = New System.Drawing.Size(70, 20)
    Me.lblRaya1.TabIndex = 22
    Me.lblRaya1.Text = "lblRaya1"
    '
    'btnAceptar
    '
    Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnAceptar.Location = New System.Drawing.Point(436, 44)
    Me.btnAceptar.Name = "btnAceptar"
    Me.btnAceptar.Size = New System.Drawing.Size(115, 44)
    Me.btnAceptar.TabIndex = 2
    Me.btnAceptar.Text = "&Aceptar"
    Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnAceptar.UseVisualStyleBackColor = True
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(140, 148)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(147, 20)
    Me.Label2.TabIndex = 24
    Me.Label2.Text = "Del punto de venta:"
    '
    'Label3
    '
    Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label3.BackColor = System.Drawing.SystemColors.Window
    Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Label3.Location = New System.Drawing.Point(140, 100)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(672, 25)
    Me.Label3.TabIndex = 25
    '
    'Label4
    '
    Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label4.BackColor = System.Drawing.SystemColors.Window
    Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Label4.Location = New System.Drawing.Point(293, 147)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(519, 52)
    Me.Label4.TabIndex = 26
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(79, 89)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(152, 20)
    Me.Label5.TabIndex = 27
    Me.Label5.Text = "Código de producto:"
    '
    'txtProducto
    '
    Me.txtProducto.Location = New System.Drawing.Point(250, 86)
    Me.txtProducto.Name = "txtProducto"
    Me.txtProducto.Size = New System.Drawing.Size(240, 26)
    Me.txtProducto.TabIndex = 4
    '
    'lblRaya2
    '
    Me.lblRaya2.AutoSize = True
    Me.lblRaya2.Location = New System.Drawing.Point(9, 69)
    Me.lblRaya2.Name = "lblRaya2"
    Me.lblRaya2.Size = New System.Drawing.Size(70, 20)
    Me.lblRaya2.TabIndex = 29
    Me.lblRaya2.Text = "lblRaya6"
    '
    'btnAceptar2
    '
    Me.btnAceptar2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnAceptar2.Location = New System.Drawing.Point(520, 80)
    Me.btnAceptar2.Name = "btnAceptar2"
    Me.btnAceptar2.Size = New System.Drawing.Size(115, 44)
    Me.btnAceptar2.TabIndex = 5
    Me.btnAceptar2.Text = "&Aceptar"
    Me.btnAceptar2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnAceptar2.UseVisualStyleBackColor = True
    '
    'btnCancelar
    '
    Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCancelar.Location = New System.Drawing.Point(668, 291)
    Me.btnCancelar.Name = "btnCancelar"
    Me.btnCancelar.Size = New System.Drawing.Size(115, 44)
    Me.btnCancelar.TabIndex = 6
    Me.btnCancelar.Text = "&Cancelar"
    Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnCancelar.UseVisualStyleBackColor = True
    '
    'GroupBox1
    '
    Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox1.BackColor = System.Drawing.Color.Silver
    Me.GroupBox1.Controls.Add(Me.btnGrabar)
    Me.GroupBox1.Controls.Add(Me.cmbBodegas)
    Me.GroupBox1.Controls.Add(Me.Label7)
    Me.GroupBox1.Controls.Add(Me.Label6)
    Me.GroupBox1.Controls.Add(Me.dtgProds)
    Me.GroupBox1.Controls.Add(Me.btnCancelar)
    Me.GroupBox1.Controls.Add(Me.lblRaya2)
    Me.GroupBox1.Controls.Add(Me.Label5)
    Me.GroupBox1.Controls.Add(Me.btnAceptar2)
    Me.GroupBox1.Controls.Add(Me.txtProducto)
    Me.GroupBox1.Location = New System.Drawing.Point(29, 222)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(812, 355)
    Me.GroupBox1.TabIndex = 32
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Mercancía"
    '
    'btnGrabar
    '
    Me.btnGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnGrabar.Location = New System.Drawing.Point(375, 291)
    Me.btnGrabar.Name = "btnGrabar"
    Me.btnGrabar.Size = New System.Drawing.Size(115, 44)
    Me.btnGrabar.TabIndex = 35
    Me.btnGrabar.Text = "&Grabar"
    Me.btnGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnGrabar.UseVisualStyleBackColor = True
    '
    'cmbBodegas
    '
    Me.cmbBodegas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbBodegas.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbBodegas.FormattingEnabled = True
    Me.cmbBodegas.Location = New System.Drawing.Point(111, 28)
    Me.cmbBodegas.Name = "cmbBodegas"
    Me.cmbBodegas.Size = New System.Drawing.Size(672, 37)
    Me.cmbBodegas.TabIndex = 3
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(7, 31)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(69, 20)
    Me.Label7.TabIndex = 34
    Me.Label7.Text = "Bodega:"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(6, 260)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(248, 20)
    Me.Label6.TabIndex = 33
    Me.Label6.Text = "Pulse SUPR para quitar producto."
    '
    'dtgProds
    '
    Me.dtgProds.AllowUserToAddRows = False
    Me.dtgProds.AllowUserToResizeRows = False
    Me.dtgProds.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dtgProds.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dtgProds.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colClave, Me.colDescrip, Me.colCantidad, Me.Bodega, Me.Existe})
    Me.dtgProds.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.dtgProds.Location = New System.Drawing.Point(6, 130)
    Me.dtgProds.Name = "dtgProds"
    Me.dtgProds.Size = New System.Drawing.Size(796, 127)
    Me.dtgProds.TabIndex = 32
    '
    'colClave
    '
    Me.colClave.HeaderText = "Clave"
    Me.colClave.Name = "colClave"
    '
    'colDescrip
    '
    Me.colDescrip.HeaderText = "Descripción"
    Me.colDescrip.Name = "colDescrip"
    '
    'colCantidad
    '
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.colCantidad.DefaultCellStyle = DataGridViewCellStyle1
    Me.colCantidad.HeaderText = "Cantidad"
    Me.colCantidad.Name = "colCantidad"
    '
    'Bodega
    '
    Me.Bodega.HeaderText = "Bodega que surte"
    Me.Bodega.Name = "Bodega"
    Me.Bodega.Width = 200
    '
    'Existe
    '
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.Existe.DefaultCellStyle = DataGridViewCellStyle2
    Me.Existe.HeaderText = "Existencia"
    Me.Existe.Name = "Existe"
    '
    'frmTraspaso
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.ActiveBorder
    Me.ClientSize = New System.Drawing.Size(871, 615)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.btnAceptar)
    Me.Controls.Add(Me.lblRaya1)
    Me.Controls.Add(Me.txtEmpleado)
    Me.Controls.Add(Me.Label1)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.Name = "frmTraspaso"
    Me.Text = "Traspaso de mercancía"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.dtgProds, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtEmpleado As System.Windows.Forms.TextBox
  Friend WithEvents lblRaya1 As System.Windows.Forms.Label
  Friend WithEvents btnAceptar As System.Windows.Forms.Button
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents txtProducto As System.Windows.Forms.TextBox
  Friend WithEvents lblRaya2 As System.Windows.Forms.Label
  Friend WithEvents btnAceptar2 As System.Windows.Forms.Button
  Friend WithEvents btnCancelar As System.Windows.Forms.Button
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents dtgProds As System.Windows.Forms.DataGridView
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents cmbBodegas As System.Windows.Forms.ComboBox
  Friend WithEvents btnGrabar As System.Windows.Forms.Button
  Friend WithEvents colClave As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents colDescrip As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents colCantidad As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Bodega As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Existe As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
