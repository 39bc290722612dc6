''' <summary>
''' Asks for a password before showing or giving away another's: the caller reads PasswordTextBox
''' after ShowDialog, empty when the dialog was cancelled.
''' </summary>
Public Class frmAutorizacion

    Private Sub frmAutorizacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Fx As New clsEfectos
        Fx.IniciaBoton(OK, clsEfectos.TipoBoton.Aceptar)
        Fx.IniciaBoton(Cancel, clsEfectos.TipoBoton.Continuar)
        BordearForm(Me, False, False, False, False)
        PasswordTextBox.Focus()
        Fx = Nothing
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        PasswordTextBox.Text = Space(0)
        Me.Close()
    End Sub

End Class
