''' <summary>
''' The common look of the input controls: their back colour off and on focus, no border on text
''' boxes when TextBoxSinBorde, and the input template of Controles.jlEnter ("!" upper case, "9"
''' digits only).
''' </summary>
Public Class ComunDeControles
    Public FondoGotFocus As Color = Color.Azure
    Public FondoNormal As Color = Color.Gainsboro
    Public TextBoxSinBorde As Boolean = False

    Public Sub Crear(ByVal ctlControl As Control, Optional ByVal stPlantilla As String = "", Optional ByVal blPermitirVacio As Boolean = True, Optional ByVal stMascara As String = "")
        Dim clNormal As Color = FondoNormal, clConFoco As Color = FondoGotFocus
        ctlControl.BackColor = clNormal
        AddHandler ctlControl.GotFocus, Sub() ctlControl.BackColor = clConFoco
        AddHandler ctlControl.LostFocus, Sub() ctlControl.BackColor = clNormal
        If TypeOf ctlControl Is TextBox Then
            Dim txtCaja As TextBox = CType(ctlControl, TextBox)
            If TextBoxSinBorde Then txtCaja.BorderStyle = BorderStyle.None
            If stPlantilla = "!" Then txtCaja.CharacterCasing = CharacterCasing.Upper
        ElseIf TypeOf ctlControl Is MaskedTextBox AndAlso stMascara <> Space(0) Then
            CType(ctlControl, MaskedTextBox).Mask = stMascara
        End If
        If stPlantilla <> Space(0) Then
            AddHandler ctlControl.KeyPress, Sub(sender As Object, e As KeyPressEventArgs)
                                                Controles.AplicarPlantilla(e, stPlantilla)
                                            End Sub
        End If
        ' A field that must not stay empty warns when it is left so.
        If Not blPermitirVacio Then
            AddHandler ctlControl.Leave, Sub()
                                             If ctlControl.Visible AndAlso Trim(ctlControl.Text) = Space(0) Then Beep()
                                         End Sub
        End If
    End Sub
End Class
