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
        Dim pnTitulo As Panel = yFormularios.BarraDeTitulo(frmDentro, TextoTitulo, FondoTitulo, 30)
        yFormularios.AgregarBoton(pnTitulo, "X", TextoTitulo, Sub() frmDentro.Close())
        ' Controls that show the form through them take its colour.
        For Each ctlControl As Control In frmDentro.Controls
            If TypeOf ctlControl Is CheckBox OrElse TypeOf ctlControl Is RadioButton Then ctlControl.BackColor = frmDentro.BackColor
        Next
    End Sub
End Class
