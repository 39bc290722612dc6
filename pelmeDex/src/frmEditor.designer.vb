<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditor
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditor))
        Me.FontDialogo = New System.Windows.Forms.FontDialog
        Me.ColorDialogo = New System.Windows.Forms.ColorDialog
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnNegrita = New System.Windows.Forms.Button
        Me.btnDibujo = New System.Windows.Forms.Button
        Me.btnMapa = New System.Windows.Forms.Button
        Me.btnColor = New System.Windows.Forms.Button
        Me.lblColor = New System.Windows.Forms.Label
        Me.btnFuente = New System.Windows.Forms.Button
        Me.lblTam = New System.Windows.Forms.Label
        Me.lblFuente = New System.Windows.Forms.Label
        Me.btnAlJus = New System.Windows.Forms.Button
        Me.btnAlDer = New System.Windows.Forms.Button
        Me.btnAlCen = New System.Windows.Forms.Button
        Me.btnAlIzq = New System.Windows.Forms.Button
        Me.btnViñeta = New System.Windows.Forms.Button
        Me.btnSubrayado = New System.Windows.Forms.Button
        Me.btnTachado = New System.Windows.Forms.Button
        Me.btnCursiva = New System.Windows.Forms.Button
        Me.btnRehacer = New System.Windows.Forms.Button
        Me.btnDeshacer = New System.Windows.Forms.Button
        Me.artEditor = New System.Windows.Forms.RichTextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTips
        '
        Me.ToolTips.IsBalloon = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(1, 30)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(981, 554)
        Me.TabControl1.TabIndex = 17
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.TabPage1.Controls.Add(Me.btnCancelar)
        Me.TabPage1.Controls.Add(Me.btnAceptar)
        Me.TabPage1.Controls.Add(Me.btnNegrita)
        Me.TabPage1.Controls.Add(Me.btnDibujo)
        Me.TabPage1.Controls.Add(Me.btnMapa)
        Me.TabPage1.Controls.Add(Me.btnColor)
        Me.TabPage1.Controls.Add(Me.lblColor)
        Me.TabPage1.Controls.Add(Me.btnFuente)
        Me.TabPage1.Controls.Add(Me.lblTam)
        Me.TabPage1.Controls.Add(Me.lblFuente)
        Me.TabPage1.Controls.Add(Me.btnAlJus)
        Me.TabPage1.Controls.Add(Me.btnAlDer)
        Me.TabPage1.Controls.Add(Me.btnAlCen)
        Me.TabPage1.Controls.Add(Me.btnAlIzq)
        Me.TabPage1.Controls.Add(Me.btnViñeta)
        Me.TabPage1.Controls.Add(Me.btnSubrayado)
        Me.TabPage1.Controls.Add(Me.btnTachado)
        Me.TabPage1.Controls.Add(Me.btnCursiva)
        Me.TabPage1.Controls.Add(Me.btnRehacer)
        Me.TabPage1.Controls.Add(Me.btnDeshacer)
        Me.TabPage1.Controls.Add(Me.artEditor)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(973, 528)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Texto en edición"
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.Location = New System.Drawing.Point(927, 1)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(32, 24)
        Me.btnCancelar.TabIndex = 37
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.Location = New System.Drawing.Point(878, 1)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(32, 24)
        Me.btnAceptar.TabIndex = 36
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'btnNegrita
        '
        Me.btnNegrita.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNegrita.Location = New System.Drawing.Point(448, 1)
        Me.btnNegrita.Name = "btnNegrita"
        Me.btnNegrita.Size = New System.Drawing.Size(32, 24)
        Me.btnNegrita.TabIndex = 5
        Me.btnNegrita.Text = "N"
        Me.btnNegrita.UseVisualStyleBackColor = True
        '
        'btnDibujo
        '
        Me.btnDibujo.BackColor = System.Drawing.SystemColors.Control
        Me.btnDibujo.Font = New System.Drawing.Font("Wingdings 2", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnDibujo.Location = New System.Drawing.Point(666, 1)
        Me.btnDibujo.Name = "btnDibujo"
        Me.btnDibujo.Size = New System.Drawing.Size(32, 24)
        Me.btnDibujo.TabIndex = 11
        Me.btnDibujo.Text = "$"
        Me.btnDibujo.UseVisualStyleBackColor = False
        '
        'btnMapa
        '
        Me.btnMapa.BackColor = System.Drawing.SystemColors.Control
        Me.btnMapa.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnMapa.Location = New System.Drawing.Point(633, 1)
        Me.btnMapa.Name = "btnMapa"
        Me.btnMapa.Size = New System.Drawing.Size(32, 24)
        Me.btnMapa.TabIndex = 10
        Me.btnMapa.Text = "ª"
        Me.btnMapa.UseVisualStyleBackColor = False
        '
        'btnColor
        '
        Me.btnColor.BackColor = System.Drawing.SystemColors.Control
        Me.btnColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnColor.Location = New System.Drawing.Point(314, 1)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(27, 24)
        Me.btnColor.TabIndex = 2
        Me.btnColor.Text = "..."
        Me.btnColor.UseVisualStyleBackColor = False
        '
        'lblColor
        '
        Me.lblColor.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColor.Location = New System.Drawing.Point(265, 2)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(48, 22)
        Me.lblColor.TabIndex = 35
        Me.lblColor.Text = "Abc"
        Me.lblColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFuente
        '
        Me.btnFuente.BackColor = System.Drawing.SystemColors.Control
        Me.btnFuente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFuente.Location = New System.Drawing.Point(229, 2)
        Me.btnFuente.Name = "btnFuente"
        Me.btnFuente.Size = New System.Drawing.Size(27, 24)
        Me.btnFuente.TabIndex = 1
        Me.btnFuente.Text = "..."
        Me.btnFuente.UseVisualStyleBackColor = False
        '
        'lblTam
        '
        Me.lblTam.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblTam.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTam.Location = New System.Drawing.Point(179, 2)
        Me.lblTam.Name = "lblTam"
        Me.lblTam.Size = New System.Drawing.Size(48, 22)
        Me.lblTam.TabIndex = 33
        Me.lblTam.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFuente
        '
        Me.lblFuente.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblFuente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFuente.Location = New System.Drawing.Point(3, 2)
        Me.lblFuente.Name = "lblFuente"
        Me.lblFuente.Size = New System.Drawing.Size(174, 22)
        Me.lblFuente.TabIndex = 32
        Me.lblFuente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAlJus
        '
        Me.btnAlJus.BackColor = System.Drawing.SystemColors.Control
        Me.btnAlJus.Image = CType(resources.GetObject("btnAlJus.Image"), System.Drawing.Image)
        Me.btnAlJus.Location = New System.Drawing.Point(817, 1)
        Me.btnAlJus.Name = "btnAlJus"
        Me.btnAlJus.Size = New System.Drawing.Size(32, 24)
        Me.btnAlJus.TabIndex = 15
        Me.btnAlJus.UseVisualStyleBackColor = False
        Me.btnAlJus.Visible = False
        '
        'btnAlDer
        '
        Me.btnAlDer.BackColor = System.Drawing.SystemColors.Control
        Me.btnAlDer.Image = CType(resources.GetObject("btnAlDer.Image"), System.Drawing.Image)
        Me.btnAlDer.Location = New System.Drawing.Point(784, 1)
        Me.btnAlDer.Name = "btnAlDer"
        Me.btnAlDer.Size = New System.Drawing.Size(32, 24)
        Me.btnAlDer.TabIndex = 14
        Me.btnAlDer.UseVisualStyleBackColor = False
        '
        'btnAlCen
        '
        Me.btnAlCen.BackColor = System.Drawing.SystemColors.Control
        Me.btnAlCen.Image = CType(resources.GetObject("btnAlCen.Image"), System.Drawing.Image)
        Me.btnAlCen.Location = New System.Drawing.Point(751, 1)
        Me.btnAlCen.Name = "btnAlCen"
        Me.btnAlCen.Size = New System.Drawing.Size(32, 24)
        Me.btnAlCen.TabIndex = 13
        Me.btnAlCen.UseVisualStyleBackColor = False
        '
        'btnAlIzq
        '
        Me.btnAlIzq.BackColor = System.Drawing.SystemColors.Control
        Me.btnAlIzq.Image = CType(resources.GetObject("btnAlIzq.Image"), System.Drawing.Image)
        Me.btnAlIzq.Location = New System.Drawing.Point(718, 1)
        Me.btnAlIzq.Name = "btnAlIzq"
        Me.btnAlIzq.Size = New System.Drawing.Size(32, 24)
        Me.btnAlIzq.TabIndex = 12
        Me.btnAlIzq.UseVisualStyleBackColor = False
        '
        'btnViñeta
        '
        Me.btnViñeta.BackColor = System.Drawing.SystemColors.Control
        Me.btnViñeta.Image = CType(resources.GetObject("btnViñeta.Image"), System.Drawing.Image)
        Me.btnViñeta.Location = New System.Drawing.Point(600, 1)
        Me.btnViñeta.Name = "btnViñeta"
        Me.btnViñeta.Size = New System.Drawing.Size(32, 24)
        Me.btnViñeta.TabIndex = 9
        Me.btnViñeta.UseVisualStyleBackColor = False
        '
        'btnSubrayado
        '
        Me.btnSubrayado.BackColor = System.Drawing.SystemColors.Control
        Me.btnSubrayado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubrayado.Location = New System.Drawing.Point(547, 1)
        Me.btnSubrayado.Name = "btnSubrayado"
        Me.btnSubrayado.Size = New System.Drawing.Size(32, 24)
        Me.btnSubrayado.TabIndex = 8
        Me.btnSubrayado.Text = "S"
        Me.btnSubrayado.UseVisualStyleBackColor = False
        '
        'btnTachado
        '
        Me.btnTachado.BackColor = System.Drawing.SystemColors.Control
        Me.btnTachado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Strikeout), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTachado.Location = New System.Drawing.Point(514, 1)
        Me.btnTachado.Name = "btnTachado"
        Me.btnTachado.Size = New System.Drawing.Size(32, 24)
        Me.btnTachado.TabIndex = 7
        Me.btnTachado.Text = "T"
        Me.btnTachado.UseVisualStyleBackColor = False
        '
        'btnCursiva
        '
        Me.btnCursiva.BackColor = System.Drawing.SystemColors.Control
        Me.btnCursiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCursiva.Location = New System.Drawing.Point(481, 1)
        Me.btnCursiva.Name = "btnCursiva"
        Me.btnCursiva.Size = New System.Drawing.Size(32, 24)
        Me.btnCursiva.TabIndex = 6
        Me.btnCursiva.Text = "K"
        Me.btnCursiva.UseVisualStyleBackColor = False
        '
        'btnRehacer
        '
        Me.btnRehacer.BackColor = System.Drawing.SystemColors.Control
        Me.btnRehacer.Image = CType(resources.GetObject("btnRehacer.Image"), System.Drawing.Image)
        Me.btnRehacer.Location = New System.Drawing.Point(395, 1)
        Me.btnRehacer.Name = "btnRehacer"
        Me.btnRehacer.Size = New System.Drawing.Size(32, 24)
        Me.btnRehacer.TabIndex = 4
        Me.btnRehacer.UseVisualStyleBackColor = False
        '
        'btnDeshacer
        '
        Me.btnDeshacer.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeshacer.Image = CType(resources.GetObject("btnDeshacer.Image"), System.Drawing.Image)
        Me.btnDeshacer.Location = New System.Drawing.Point(362, 1)
        Me.btnDeshacer.Name = "btnDeshacer"
        Me.btnDeshacer.Size = New System.Drawing.Size(32, 24)
        Me.btnDeshacer.TabIndex = 3
        Me.btnDeshacer.UseVisualStyleBackColor = False
        '
        'artEditor
        '
        Me.artEditor.AcceptsTab = True
        Me.artEditor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.artEditor.BackColor = System.Drawing.Color.Silver
        Me.artEditor.Location = New System.Drawing.Point(0, 30)
        Me.artEditor.Name = "artEditor"
        Me.artEditor.Size = New System.Drawing.Size(971, 496)
        Me.artEditor.TabIndex = 0
        Me.artEditor.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(973, 528)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Configuración"
        '
        'frmEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.ClientSize = New System.Drawing.Size(984, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Editor de textos"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FontDialogo As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDialogo As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnNegrita As System.Windows.Forms.Button
    Friend WithEvents btnDibujo As System.Windows.Forms.Button
    Friend WithEvents btnMapa As System.Windows.Forms.Button
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents btnFuente As System.Windows.Forms.Button
    Friend WithEvents lblTam As System.Windows.Forms.Label
    Friend WithEvents lblFuente As System.Windows.Forms.Label
    Friend WithEvents btnAlJus As System.Windows.Forms.Button
    Friend WithEvents btnAlDer As System.Windows.Forms.Button
    Friend WithEvents btnAlCen As System.Windows.Forms.Button
    Friend WithEvents btnAlIzq As System.Windows.Forms.Button
    Friend WithEvents btnViñeta As System.Windows.Forms.Button
    Friend WithEvents btnSubrayado As System.Windows.Forms.Button
    Friend WithEvents btnTachado As System.Windows.Forms.Button
    Friend WithEvents btnCursiva As System.Windows.Forms.Button
    Friend WithEvents btnRehacer As System.Windows.Forms.Button
    Friend WithEvents btnDeshacer As System.Windows.Forms.Button
    Friend WithEvents artEditor As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
End Class
