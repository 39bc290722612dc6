Imports pelmeDex

''' <summary>
''' Authorization dialog that takes a user name and password and reports through blAceptado whether
''' that user holds permission 16 according to Acceso. Accept reads the named user's stored password
''' and module list and compares the passwords. The form hides itself only on success or on cancel,
''' so a caller can still read blAceptado afterwards.
''' </summary>
Public Class frmAutoriz

    ''' <summary>
    ''' Set to False on cancel and at the start of each accept attempt, so a failed try never leaves
    ''' an earlier True.
    ''' </summary>
    Public blAceptado As Boolean = False

    Private Sub frmAutoriz_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        LimpiarControlActual()
    End Sub

    Private Sub frmAutoriz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Fx As New clsEfectos

        Me.CancelButton = btnCancelar
        Fx.IniciaBoton(btnCancelar, clsEfectos.TipoBoton.Continuar)
        Fx.IniciaBoton(btnAceptar, clsEfectos.TipoBoton.Aceptar)

        BordearForm(Me, False, False, False, False)
        Me.BackColor = System.Drawing.ColorTranslator.FromWin32(pbUsers.ColorFondo)

        txtUsuario.Focus()

        Fx = Nothing

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        blAceptado = False
        Me.Hide()

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim AuxUser As New AuxiliarUsuarios
        Dim tbDatos As Odbc.OdbcDataReader = Nothing

        blAceptado = False

        AsignaCodecs(AuxUser)

        ' Only two columns are read, password first and modules second, which is why tbDatos(0)
        ' and tbDatos(1) are used below; if no row is returned, focus goes back to the user name.
        If AbrirConsulta(tbDatos, "usuarios WHERE " & _
                         AuxUser.BusquedaUsuario(txtUsuario.Text), _
                         AuxUser.LeePassword & "," & AuxUser.LeeModulos, False) Then

            ' Both sides are upper-cased, so the password check ignores case; a mismatch only
            ' moves focus to the password box.
            If txtPassword.Text.ToUpper = tbDatos(0).ToString.ToUpper Then
                blAceptado = Acceso(16, tbDatos(1))

                If blAceptado = False Then
                    jlMsgBox("El usuario indicado no cuenta con el permiso requerido", "Alerta", Nothing, Windows.Forms.MessageBoxIcon.Error, 5, 1, 2, True)
                End If

            Else
                txtPassword.Focus()

            End If
            tbDatos.Close()
        Else
            txtUsuario.Focus()
        End If

        ' An unknown user, a wrong password or a missing permission beeps and leaves the dialog
        ' open for another try.
        If blAceptado Then
            Me.Hide()
        Else
            Beep()
        End If

        AuxUser = Nothing


    End Sub

    Private Sub txtUsuario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsuario.GotFocus

        txtUsuario.SelectAll()

    End Sub

    Private Sub txtUsuario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUsuario.KeyDown

        Teclas(e.KeyCode)

    End Sub

    Private Sub txtUsuario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUsuario.KeyPress

        jlEnter(e, "!")

    End Sub

    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus

        txtPassword.SelectAll()

    End Sub

    Private Sub txtPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown

        Teclas(e.KeyCode)

    End Sub

    Private Sub txtPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress

        jlEnter(e, "!")

    End Sub

End Class
