<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestauracion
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
        Me.lblAviso = New System.Windows.Forms.Label()
        Me.btnProceder = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblArchivo = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.ofdDialogo = New System.Windows.Forms.OpenFileDialog()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblAviso
        '
        Me.lblAviso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAviso.Location = New System.Drawing.Point(32, 48)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(531, 66)
        Me.lblAviso.TabIndex = 0
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnProceder
        '
        Me.btnProceder.Enabled = False
        Me.btnProceder.Location = New System.Drawing.Point(458, 363)
        Me.btnProceder.Name = "btnProceder"
        Me.btnProceder.Size = New System.Drawing.Size(105, 49)
        Me.btnProceder.TabIndex = 2
        Me.btnProceder.Text = "Restaurar"
        Me.btnProceder.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(29, 142)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Archivo de respaldo:"
        '
        'lblArchivo
        '
        Me.lblArchivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblArchivo.Location = New System.Drawing.Point(32, 169)
        Me.lblArchivo.Name = "lblArchivo"
        Me.lblArchivo.Size = New System.Drawing.Size(413, 66)
        Me.lblArchivo.TabIndex = 4
        Me.lblArchivo.Text = "Archivo"
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(468, 169)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(95, 36)
        Me.btnBuscar.TabIndex = 5
        Me.btnBuscar.Text = "Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'ofdDialogo
        '
        Me.ofdDialogo.FileName = "OpenFileDialog1"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(29, 286)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(0, 17)
        Me.lblDescripcion.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 240)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(396, 34)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "(La ruta del respaldo no debe contener acentos ni caracteres" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "especiales, o" & _
    " el archivo no será leído correctamente)"
        '
        'frmRestauracion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(605, 437)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.lblArchivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnProceder)
        Me.Controls.Add(Me.lblAviso)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmRestauracion"
        Me.Text = "Restauración de bases de datos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAviso As System.Windows.Forms.Label
    Friend WithEvents btnProceder As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblArchivo As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents ofdDialogo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
