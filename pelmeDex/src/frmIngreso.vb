''' <summary>
''' The login window of Conexion.PedirUsuario: user name and password, OK and Cancel.
''' </summary>
Friend Class frmIngreso
    Inherits Form

    Friend lblPrograma As New Label
    Friend txtUsuario As New TextBox
    Friend txtPassword As New TextBox
    Friend btnAceptar As New Button
    Friend btnCancelar As New Button

    Public Sub New()
        ' With no border the window has no system title bar, so it can only be moved through the
        ' drag handle that the constructor sets up at its end.
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(460, 250)
        Me.BackColor = Color.SteelBlue
        Me.Font = New Font("Microsoft Sans Serif", 11)
        ' It stays above other windows, so the prompt cannot be lost behind a window that is
        ' already open.
        Me.TopMost = True
        Me.Name = "frmIngreso"

        With lblPrograma
            ' It spans the full 460-pixel width across the top 35 pixels, and it is the handle by
            ' which the borderless window is dragged.
            .Bounds = New Rectangle(0, 0, 460, 35)
            .TextAlign = ContentAlignment.MiddleCenter
            .ForeColor = Color.White
            .BackColor = Color.MidnightBlue
            .Font = New Font("Microsoft Sans Serif", 13, FontStyle.Bold)
        End With
        Dim picUsuario As New PictureBox With {.Image = My.Resources.Usuario, .SizeMode = PictureBoxSizeMode.Zoom, .Bounds = New Rectangle(130, 60, 32, 32)}
        Dim picCandado As New PictureBox With {.Image = My.Resources.Candado, .SizeMode = PictureBoxSizeMode.Zoom, .Bounds = New Rectangle(130, 115, 32, 32)}
        Dim lblUsuario As New Label With {.Text = "Usuario:", .ForeColor = Color.White, .Bounds = New Rectangle(170, 45, 200, 20)}
        Dim lblPassword As New Label With {.Text = "Contraseña:", .ForeColor = Color.White, .Bounds = New Rectangle(170, 100, 200, 20)}
        With txtUsuario
            .Name = "txtUsuario"
            .Bounds = New Rectangle(170, 67, 260, 25)
            ' Letters typed are turned to capitals, so the user name is always uppercase whatever
            ' the state of the keyboard.
            .CharacterCasing = CharacterCasing.Upper
        End With
        With txtPassword
            .Name = "txtPassword"
            .Bounds = New Rectangle(170, 122, 260, 25)
            ' The password is uppercased too, so the case in which it is typed makes no difference
            ' to what the caller receives.
            .CharacterCasing = CharacterCasing.Upper
            .UseSystemPasswordChar = True
        End With
        With btnAceptar
            .Name = "btnAceptar"
            .Text = "&Aceptar"
            .Bounds = New Rectangle(200, 190, 110, 40)
            .BackColor = Color.FromArgb(192, 255, 192)
            ' Setting DialogResult makes the button close a modal ShowDialog with OK without any
            ' click handler. Cancel below works the same way.
            .DialogResult = DialogResult.OK
        End With
        With btnCancelar
            .Name = "btnCancelar"
            .Text = "&Cancelar"
            .Bounds = New Rectangle(320, 190, 110, 40)
            .BackColor = Color.FromArgb(255, 255, 192)
            .DialogResult = DialogResult.Cancel
        End With
        Me.Controls.AddRange(New Control() {lblPrograma, picUsuario, picCandado, lblUsuario, lblPassword, txtUsuario, txtPassword, btnAceptar, btnCancelar})
        ' Enter acts as Aceptar and Esc as Cancelar from any field.
        Me.AcceptButton = btnAceptar
        Me.CancelButton = btnCancelar
        Dim deArrastre As New yFormularios
        deArrastre.PermitirArrastre(Me, lblPrograma)
    End Sub

    Private Sub frmIngreso_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Focus is set in Shown, after the window is on screen. When the user name already holds
        ' text, the cursor goes straight to the password.
        If txtUsuario.Text = Space(0) Then txtUsuario.Focus() Else txtPassword.Focus()
    End Sub
End Class
