' Styles WinForms buttons as flat, borderless controls with centered text, a shared font and
' separate colors for normal, hover and pressed states, and draws an underline below a control
' using a label. Every IniciaBoton overload ends in the private IniciaElBoton_. The colors come
' either from cApp.Efec, chosen by a TipoBoton value, or straight from the caller. A font set
' through Fuente only affects buttons styled after it is set.
Imports VB = Microsoft.VisualBasic

Public Class clsEfectos
    ''' <summary>
    ''' The one Font object assigned to every button styled by this instance; it defaults to
    ''' 12-point Microsoft Sans Serif.
    ''' </summary>
    Private mvFuente As New Font("Microsoft Sans Serif", 12)

    Public Enum TipoBoton
        Aceptar = 0
        Borrar = 1
        Normal = 2
        Continuar = 3
        Grabar = 4
    End Enum

    Private Sub IniciaElBoton_(ByVal Boton As Button, _
    ByVal ColorNormal As Color, _
    ByVal ColorDownBack As Color, _
    ByVal ColorMouseOver As Color)
        With Boton
            .FlatAppearance.BorderSize = 0
            .FlatStyle = FlatStyle.Flat
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = ColorNormal
            ' The border color matches the back color, so no border shows even if BorderSize is
            ' later raised.
            .FlatAppearance.BorderColor = ColorNormal
            .FlatAppearance.MouseDownBackColor = ColorDownBack
            .FlatAppearance.MouseOverBackColor = ColorMouseOver
            .Font = mvFuente
        End With
    End Sub

    Public WriteOnly Property Fuente() As System.Drawing.Font
        Set(ByVal vNewValue As System.Drawing.Font)
            ' Passing Nothing restores the default font, so IniciaElBoton_ never assigns a null
            ' font.
            If IsNothing(vNewValue) = True Then
                mvFuente = New Font("Microsoft Sans Serif", 12)
            Else
                mvFuente = vNewValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each TipoBoton member selects a normal/down/over color triple from cApp.Efec; a value
    ''' outside the five members matches no branch and leaves the button unchanged.
    ''' </summary>
    Public Sub IniciaBoton(ByVal Boton As Button, Optional ByVal byEstilo As TipoBoton = TipoBoton.Normal)
        With Boton
            If byEstilo = clsEfectos.TipoBoton.Aceptar Then
                IniciaElBoton_(Boton, cApp.Efec.BtAcepNormal, cApp.Efec.BtAcepDown, cApp.Efec.BtAcepOver)
            ElseIf byEstilo = clsEfectos.TipoBoton.Borrar Then
                IniciaElBoton_(Boton, cApp.Efec.BtBorrNormal, cApp.Efec.BtBorrDown, cApp.Efec.BtBorrOver)
            ElseIf byEstilo = clsEfectos.TipoBoton.Normal Then
                IniciaElBoton_(Boton, cApp.Efec.BtAccNormal, cApp.Efec.BtAccDown, cApp.Efec.BtAccOver)
            ElseIf byEstilo = clsEfectos.TipoBoton.Continuar Then
                IniciaElBoton_(Boton, cApp.Efec.BtContNormal, cApp.Efec.BtContDown, cApp.Efec.BtContOver)
            ElseIf byEstilo = clsEfectos.TipoBoton.Grabar Then
                IniciaElBoton_(Boton, cApp.Efec.BtGrabNormal, cApp.Efec.BtGrabDown, cApp.Efec.BtGrabOver)
            End If
        End With
    End Sub

    Public Sub IniciaBoton(ByVal Boton As Button, _
    ByVal ColorNormal As Color, _
    ByVal ColorDownBack As Color, _
    ByVal ColorMouseOver As Color)
        Call IniciaElBoton_(Boton, ColorNormal, ColorDownBack, ColorMouseOver)
    End Sub

    Public Sub IniciaBoton(ByVal Boton As Button, _
    ByVal MismoColor As Color)
        ' With the same color for all three states, hovering or pressing gives no visual feedback.
        Call IniciaElBoton_(Boton, MismoColor, MismoColor, MismoColor)
    End Sub

    Public Sub SubrayarControl(ByVal ElControl As System.Windows.Forms.Control,
    ByVal lblEtiqueta As System.Windows.Forms.Label)

        ' The label becomes a solid bar as wide as the control, 3 pixels below it, so it must
        ' share the control's parent coordinates; for example, Top 10 and Height 20 place the bar
        ' at Top 33.
        With lblEtiqueta
            ElControl.BackColor = cApp.Efec.FondoNormal
            ' AutoSize is turned off so the Height and Width set below are not recalculated from
            ' the text.
            .AutoSize = False
            .Text = Space(0)
            .Height = CInt(cApp.Efec.GrosorRaya)
            .Width = ElControl.Width
            .BackColor = cApp.Efec.ColorRaya
            .Top = ElControl.Top + ElControl.Height + 3
            .Left = ElControl.Left
        End With

    End Sub

End Class
