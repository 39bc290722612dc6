''' <summary>
''' Gives a dialog a title bar of its own: the form's Text on FondoTitulo, close and minimize
''' buttons as asked, and dragging the window by the bar.
''' </summary>
Public Class yFormularios
    Public TextoTitulo As Color = Color.White
    Public FondoTitulo As Color = Color.SteelBlue
    ''' <summary>
    ''' It must be set before BordeFormulario is called.
    ''' </summary>
    Public Formulario As Form

    ''' <summary>
    ''' xFormularios uses the same height for the bars it adds.
    ''' </summary>
    Friend Const AltoTitulo As Integer = 30

    Public Sub BordeFormulario(Optional ByVal blConCerrar As Boolean = True, Optional ByVal blConMinimizar As Boolean = True)
        Dim frmDialogo As Form = Formulario
        Dim pnTitulo As Panel = BarraDeTitulo(frmDialogo, TextoTitulo, FondoTitulo, AltoTitulo)
        If blConCerrar Then AgregarBoton(pnTitulo, "X", TextoTitulo, Sub() frmDialogo.Close())
        If blConMinimizar Then AgregarBoton(pnTitulo, "_", TextoTitulo, Sub() frmDialogo.WindowState = FormWindowState.Minimized)
        frmDialogo.FormBorderStyle = FormBorderStyle.None
        ' The title label fills the whole bar, so it needs the drag as well; otherwise the bar
        ' itself would hardly ever get the mouse.
        For Each ctlBarra As Control In pnTitulo.Controls
            If TypeOf ctlBarra Is Label Then PermitirArrastre(frmDialogo, ctlBarra)
        Next
        PermitirArrastre(frmDialogo, pnTitulo)
    End Sub

    ''' <summary>
    ''' Adds a bar docked on top of the form, moving the form's controls down and growing the form
    ''' by the bar's height so that nothing is hidden under it.
    ''' </summary>
    Friend Shared Function BarraDeTitulo(ByVal frmFormulario As Form, ByVal clTexto As Color, ByVal clFondo As Color, ByVal inAlto As Integer) As Panel
        ' Only controls that are not docked are moved down by the bar's height. Docked controls
        ' are placed again by the layout.
        For Each ctlControl As Control In frmFormulario.Controls
            If ctlControl.Dock = DockStyle.None Then ctlControl.Top += inAlto
        Next
        ' A 300-pixel-high form becomes 330 pixels high, so its content keeps its full height
        ' below the bar.
        If frmFormulario.Dock = DockStyle.None Then frmFormulario.Height += inAlto
        Dim pnTitulo As New Panel With {.Dock = DockStyle.Top, .Height = inAlto, .BackColor = clFondo, .Name = "pnTituloJL"}
        Dim lblTitulo As New Label With {.Text = frmFormulario.Text, .ForeColor = clTexto, .BackColor = Color.Transparent,
                                         .AutoSize = False, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft,
                                         .Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)}
        pnTitulo.Controls.Add(lblTitulo)
        ' The label follows any later change to the form's Text.
        AddHandler frmFormulario.TextChanged, Sub() lblTitulo.Text = frmFormulario.Text
        ' The bar is added after the loop, so the loop does not push the bar down. Added last, it
        ' is docked first and sits above any other control docked at the top.
        frmFormulario.Controls.Add(pnTitulo)
        Return pnTitulo
    End Function

    Friend Shared Sub AgregarBoton(ByVal pnTitulo As Panel, ByVal stTexto As String, ByVal clTexto As Color, ByVal Accion As Action)
        ' The width equals the bar's height, so each button is square, 30 by 30 with AltoTitulo.
        Dim btnBoton As New Button With {.Text = stTexto, .Dock = DockStyle.Right, .Width = pnTitulo.Height, .ForeColor = clTexto,
                                         .FlatStyle = FlatStyle.Flat, .TabStop = False, .Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)}
        btnBoton.FlatAppearance.BorderSize = 0
        AddHandler btnBoton.Click, Sub() Accion()
        pnTitulo.Controls.Add(btnBoton)
    End Sub

    ''' <summary>
    ''' Dragging ctlAsa with the left button moves frmFormulario.
    ''' </summary>
    Friend Sub PermitirArrastre(ByVal frmFormulario As Form, ByVal ctlAsa As Control)
        ' Each call gets its own pair of captured locals, so several handles on one form each
        ' track their own drag.
        Dim ptInicio As Point
        Dim blArrastrando As Boolean = False
        AddHandler ctlAsa.MouseDown, Sub(sender As Object, e As MouseEventArgs)
                                         ' Screen coordinates are used because the handle moves
                                         ' with the form, so coordinates relative to the control
                                         ' would not show how far the mouse has moved.
                                         If e.Button = MouseButtons.Left Then blArrastrando = True : ptInicio = Control.MousePosition
                                     End Sub
        AddHandler ctlAsa.MouseMove, Sub(sender As Object, e As MouseEventArgs)
                                         If Not blArrastrando Then Exit Sub
                                         Dim ptAhora As Point = Control.MousePosition
                                         ' A form at (100,100) with the mouse going from (500,300)
                                         ' to (510,295) moves to (110,95). ptInicio then takes the
                                         ' new point, so each move applies only the latest change.
                                         frmFormulario.Location = New Point(frmFormulario.Left + ptAhora.X - ptInicio.X, frmFormulario.Top + ptAhora.Y - ptInicio.Y)
                                         ptInicio = ptAhora
                                     End Sub
        ' Releasing any button ends the drag. Only the left button starts one.
        AddHandler ctlAsa.MouseUp, Sub() blArrastrando = False
    End Sub
End Class
