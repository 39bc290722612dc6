' Lets the user search orders by date range and customer code, lists the matches in a grid and
' returns the chosen order's Id through pbIdPedido. Accept and cancel hide the form rather than
' close it, so the caller reads pbIdPedido after the form is hidden. btnAceptar appears only after
' a search fills the grid. Typing a customer code shows that customer's name live in a label.
Option Explicit On

Imports Jl_General
Imports Jl_PostgreSQL

Public Class frmBuscarPedido

    ''' <summary>
    ''' Holds the Id read from hidden column 0 on accept, or 0 on cancel; it is left unchanged if
    ''' accept runs with no current row.
    ''' </summary>
    Public pbIdPedido As Integer

    Private Sub frmBuscarPedido_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GrabaCoordenadas(Me)
    End Sub

    Private Sub frmBuscarPedido_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With New clsEfectos

            .SubrayarControl(dtpFechaI, lblSub)
            .SubrayarControl(dtpFechaF, lblSub2)
            .SubrayarControl(txtCliente, lblSub3)

            .IniciaBoton(btnAceptar, clsEfectos.TipoBoton.Aceptar)
            .IniciaBoton(btnCancelar, clsEfectos.TipoBoton.Continuar)
            .IniciaBoton(btnAceptar2, clsEfectos.TipoBoton.Normal)

            ' It stays hidden until a search succeeds, so nothing can be accepted before the grid
            ' has results.
            btnAceptar.Visible = False

        End With

        BordearForm(Me, False, False, True, False)

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' 0 tells the caller that no order was chosen.
        pbIdPedido = 0
        Me.Hide()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If dtgPedidos.CurrentRow Is Nothing Then Exit Sub
        ' Column 0 is the Id from the search's column list; it is hidden in the grid but still
        ' read here.
        pbIdPedido = dtgPedidos.Item(0, dtgPedidos.CurrentRow.Index).Value
        Me.Hide()
    End Sub

    Private Sub dtpFechaI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpFechaI.KeyPress
        jlEnter(e, "9")
    End Sub

    Private Sub dtpFechaF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpFechaF.KeyPress
        jlEnter(e, "9")
    End Sub

    Private Sub txtCliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.GotFocus
        txtCliente.SelectAll()
    End Sub

    Private Sub txtCliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCliente.KeyDown
        Teclas(e.KeyCode)
    End Sub

    Private Sub txtCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        jlEnter(e, "!")
    End Sub

    Private Sub btnAceptar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar2.Click
        Dim sSql As String

        ' The series condition is added on every search, using the SeriePedidos value from the
        ' configuracion table.
        SumaWhereAnd(sSql, CambXXX("Serie = 'XXX'", deBdD.LeeDato("SeriePedidos", cApp.cnnBdD, "configuracion", False)))

        ' An unchecked date picker adds no bound, so that side of the range stays open.
        If dtpFechaI.Checked = True Then SumaWhereAnd(sSql, CambXXX("Fecha >= 'XXX'", Format(DateValue(dtpFechaI.Text), cApp.cPlantillaFecha)))

        If dtpFechaF.Checked = True Then SumaWhereAnd(sSql, CambXXX("Fecha <= 'XXX'", Format(DateValue(dtpFechaF.Text), cApp.cPlantillaFecha)))

        ' Single quotes are doubled, so a name such as O'Neil cannot end the quoted literal early.
        If Not txtCliente.Text.Trim = Nothing Then SumaWhereAnd(sSql, CambXXX("Cliente = 'XXX'", txtCliente.Text.Trim.Replace("'", "''")))

        ' The conditions follow the table name, and newest orders come first.
        sSql = "pedidos" & sSql & " ORDER BY Fecha DESC"

        ' Hiding the button before the query means accept is offered only when this query
        ' succeeds.
        btnAceptar.Visible = False

        If AbrirDataGrid(dtgPedidos, sSql, "Id, Serie, Factura, Cliente, Fecha, (Subtotal + IVA + ImpuestoAd) AS Total, Nombre", Name, True, True, 50) Then

            ' The indices follow the column list: 0 Id, 4 Fecha and 5 the computed Total of
            ' Subtotal + IVA + ImpuestoAd.
            dtgPedidos.Columns(0).Visible = False

            dtgPedidos.Columns(4).DefaultCellStyle.Format = cApp.cFormatoFechaLe
            dtgPedidos.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' N2 shows two decimals, so 1234.5 appears as 1,234.50 under a comma-grouping culture.
            dtgPedidos.Columns(5).DefaultCellStyle.Format = "N2"
            dtgPedidos.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            btnAceptar.Visible = True

        End If

    End Sub

    Private Sub dtgPedidos_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgPedidos.CellContentDoubleClick
        ' A double-click goes through the same current-row check as accept.
        btnAceptar_Click(sender, e)
    End Sub

    Private Sub dtgPedidos_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dtgPedidos.ColumnWidthChanged
        GrabaTamañoColumnaDGV(Name, dtgPedidos, e)
    End Sub

    Private Sub txtCliente_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.TextChanged
        Dim dr As Odbc.OdbcDataReader = Nothing

        ' The label is hidden first, so it stays hidden for an empty code or a code with no match.
        Label4.Visible = False

        If txtCliente.Text.Trim = Nothing Then Exit Sub

        ' LIMIT 1 takes one name even if the key repeats, and the reader is closed only when the
        ' query opened it.
        If AbrirConsulta(dr, "clientes WHERE Clave = '" & txtCliente.Text.Trim.Replace("'", "''") & "' LIMIT 1", "Nombre", True) Then

            Label4.Text = dr(0)
            Label4.Visible = True
            dr.Close()

        End If

    End Sub

End Class
