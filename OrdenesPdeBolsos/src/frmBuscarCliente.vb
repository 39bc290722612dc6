''' <summary>
''' A search dialog that only hides itself from its own buttons, so the instance and the text in
''' txtBusqueda stay available to whoever showed it. Accept leaves the typed text in place, while
''' Cancel empties it first, so after a cancel the box is always empty.
''' </summary>
Public Class frmBuscarCliente

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        txtBusqueda.Text = Space(0) : Me.Hide()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.Hide()
    End Sub

    Private Sub txtBusqueda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBusqueda.GotFocus
        ' Selecting all on focus lets a fresh keystroke replace the earlier search, which matters
        ' because the hidden form keeps its last text between showings.
        txtBusqueda.SelectAll()
    End Sub

    Private Sub txtBusqueda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBusqueda.KeyDown
        Teclas(e.KeyCode)
    End Sub

    Private Sub txtBusqueda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBusqueda.KeyPress
        jlEnter(e, "!")
    End Sub

    Private Sub frmBuscarCliente_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        LimpiarControlActual()
        GrabaCoordenadas(Me)
    End Sub

    Private Sub frmBuscarCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim vClase As New clsEfectos
        vClase.SubrayarControl(txtBusqueda, lblSub)
        vClase.IniciaBoton(btnAceptar, clsEfectos.TipoBoton.Aceptar)
        vClase.IniciaBoton(btnCancelar, clsEfectos.TipoBoton.Continuar)
        BordearForm(Me, False, False, True, False)
    End Sub

End Class
