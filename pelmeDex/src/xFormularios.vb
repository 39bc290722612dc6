''' <summary>
''' Dresses a form opened inside the dashboard's work area: the user's background colour and a
''' title bar with the form's Text in the dashboard's title colours and a button that closes it.
''' </summary>
Public Class xFormularios
    Public TextoTitulo As Color = Color.White
    Public FondoTitulo As Color = Color.SteelBlue

    Private frmFormulario As Form
    Private inColorFondo As Integer

    ''' <summary>
    ''' The form to dress, with the user's background colour as a Win32 integer.
    ''' </summary>
    Public WriteOnly Property Formulario(ByVal ColorFondo As Integer) As Form
        Set(ByVal value As Form)
            frmFormulario = value
            inColorFondo = ColorFondo
        End Set
    End Property

    Public Sub IniciaFormulario()
        Dim frmDentro As Form = frmFormulario
        frmDentro.BackColor = ColorTranslator.FromWin32(inColorFondo)
        Dim pnTitulo As Panel = yFormularios.BarraDeTitulo(frmDentro, TextoTitulo, FondoTitulo, yFormularios.AltoTitulo)
        yFormularios.AgregarBoton(pnTitulo, "X", TextoTitulo, Sub() frmDentro.Close())
        ' Controls that show the form through them take its colour.
        For Each ctlControl As Control In frmDentro.Controls
            If TypeOf ctlControl Is CheckBox OrElse TypeOf ctlControl Is RadioButton Then ctlControl.BackColor = frmDentro.BackColor
        Next
        MostrarPestañas(frmDentro)
    End Sub

    ''' <summary>
    ''' Forms show one page or another by taking pages out of their tab controls. Under Mono the
    ''' page left selected after the selected one goes stays hidden, so it is selected again.
    ''' </summary>
    Private Sub MostrarPestañas(ByVal ctlDentro As Control)
        For Each ctlControl As Control In ctlDentro.Controls
            If TypeOf ctlControl Is TabControl Then
                Dim tabPaginas As TabControl = CType(ctlControl, TabControl)
                Dim Reseleccionar As MethodInvoker = Sub()
                                                         If tabPaginas.IsDisposed OrElse tabPaginas.TabCount = 0 Then Exit Sub
                                                         Dim inPagina As Integer = Math.Max(0, Math.Min(tabPaginas.SelectedIndex, tabPaginas.TabCount - 1))
                                                         tabPaginas.SelectedIndex = -1
                                                         tabPaginas.SelectedIndex = inPagina
                                                     End Sub
                ' After the removal has ended, when the tab control has taken its new selection.
                AddHandler tabPaginas.ControlRemoved, Sub() If tabPaginas.IsHandleCreated Then tabPaginas.BeginInvoke(Reseleccionar)
            End If
            MostrarPestañas(ctlControl)
        Next
    End Sub
End Class
