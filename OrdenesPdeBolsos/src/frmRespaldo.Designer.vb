<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRespaldo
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnProceder = New System.Windows.Forms.Button
        Me.chkPrincipal = New System.Windows.Forms.CheckBox
        Me.chkDePZ = New System.Windows.Forms.CheckBox
        Me.chkGeneral = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblRuta = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblIdent = New System.Windows.Forms.Label
        Me.lblTiempo = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(51, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bases de datos a respaldar:"
        '
        'btnProceder
        '
        Me.btnProceder.Location = New System.Drawing.Point(478, 366)
        Me.btnProceder.Name = "btnProceder"
        Me.btnProceder.Size = New System.Drawing.Size(105, 49)
        Me.btnProceder.TabIndex = 1
        Me.btnProceder.Text = "Respaldar"
        Me.btnProceder.UseVisualStyleBackColor = True
        '
        'chkPrincipal
        '
        Me.chkPrincipal.AutoSize = True
        Me.chkPrincipal.Checked = True
        Me.chkPrincipal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrincipal.Location = New System.Drawing.Point(181, 83)
        Me.chkPrincipal.Name = "chkPrincipal"
        Me.chkPrincipal.Size = New System.Drawing.Size(100, 21)
        Me.chkPrincipal.TabIndex = 2
        Me.chkPrincipal.Text = "La principal"
        Me.chkPrincipal.UseVisualStyleBackColor = True
        '
        'chkDePZ
        '
        Me.chkDePZ.AutoSize = True
        Me.chkDePZ.Checked = True
        Me.chkDePZ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDePZ.Location = New System.Drawing.Point(181, 121)
        Me.chkDePZ.Name = "chkDePZ"
        Me.chkDePZ.Size = New System.Drawing.Size(85, 21)
        Me.chkDePZ.TabIndex = 3
        Me.chkDePZ.Text = "La de PZ"
        Me.chkDePZ.UseVisualStyleBackColor = True
        '
        'chkGeneral
        '
        Me.chkGeneral.AutoSize = True
        Me.chkGeneral.Checked = True
        Me.chkGeneral.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGeneral.Location = New System.Drawing.Point(181, 157)
        Me.chkGeneral.Name = "chkGeneral"
        Me.chkGeneral.Size = New System.Drawing.Size(145, 21)
        Me.chkGeneral.TabIndex = 4
        Me.chkGeneral.Text = "GeneralSeldaZo"
        Me.chkGeneral.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(51, 197)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Ruta del respaldo:"
        '
        'lblRuta
        '
        Me.lblRuta.BackColor = System.Drawing.Color.DarkGray
        Me.lblRuta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRuta.Location = New System.Drawing.Point(181, 197)
        Me.lblRuta.Name = "lblRuta"
        Me.lblRuta.Size = New System.Drawing.Size(402, 69)
        Me.lblRuta.TabIndex = 6
        Me.lblRuta.Text = "Bases de datos a respaldar:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(51, 279)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Identificación del respaldo:"
        '
        'lblIdent
        '
        Me.lblIdent.BackColor = System.Drawing.Color.DarkGray
        Me.lblIdent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIdent.Location = New System.Drawing.Point(233, 279)
        Me.lblIdent.Name = "lblIdent"
        Me.lblIdent.Size = New System.Drawing.Size(350, 25)
        Me.lblIdent.TabIndex = 8
        '
        'lblTiempo
        '
        Me.lblTiempo.BackColor = System.Drawing.Color.DarkGray
        Me.lblTiempo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTiempo.Location = New System.Drawing.Point(54, 319)
        Me.lblTiempo.Name = "lblTiempo"
        Me.lblTiempo.Size = New System.Drawing.Size(529, 25)
        Me.lblTiempo.TabIndex = 9
        Me.lblTiempo.Visible = False
        '
        'frmRespaldo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(610, 440)
        Me.Controls.Add(Me.lblTiempo)
        Me.Controls.Add(Me.lblIdent)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblRuta)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkGeneral)
        Me.Controls.Add(Me.chkDePZ)
        Me.Controls.Add(Me.chkPrincipal)
        Me.Controls.Add(Me.btnProceder)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmRespaldo"
        Me.Text = "Respaldo de bases de datos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnProceder As System.Windows.Forms.Button
    Friend WithEvents chkPrincipal As System.Windows.Forms.CheckBox
    Friend WithEvents chkDePZ As System.Windows.Forms.CheckBox
    Friend WithEvents chkGeneral As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRuta As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblIdent As System.Windows.Forms.Label
    Friend WithEvents lblTiempo As System.Windows.Forms.Label
End Class
