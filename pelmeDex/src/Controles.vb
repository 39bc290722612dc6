''' <summary>
''' Keyboard handling for the input controls: Enter and the Up and Down arrows move between
''' fields, and a template shapes the typed keys.
''' </summary>
Public Class Controles
    ''' <summary>
    ''' Enter moves to the next control; any other key is shaped by the template: "!" upper case,
    ''' "9" digits only.
    ''' </summary>
    Public Sub jlEnter(ByVal e As KeyPressEventArgs, Optional ByVal stPlantilla As String = "")
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            MoverFoco(True)
        Else
            AplicarPlantilla(e, stPlantilla)
        End If
    End Sub

    ''' <summary>
    ''' Up moves to the previous control and Down to the next.
    ''' </summary>
    Public Sub Teclas(ByVal inKeyCode As Integer)
        If inKeyCode = Keys.Up Then
            MoverFoco(False)
        ElseIf inKeyCode = Keys.Down Then
            MoverFoco(True)
        End If
    End Sub

    Friend Shared Sub AplicarPlantilla(ByVal e As KeyPressEventArgs, ByVal stPlantilla As String)
        If Char.IsControl(e.KeyChar) Then Exit Sub
        Select Case stPlantilla
            Case "!"
                e.KeyChar = Char.ToUpper(e.KeyChar)
            Case "9"
                If Not Char.IsDigit(e.KeyChar) Then e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The control with the focus, looked for down from the active window (or, with no window
    ''' manager to say which is active, the last window shown).
    ''' </summary>
    Friend Shared Function ControlActivo() As Control
        Dim ctlActivo As Control = Form.ActiveForm
        If ctlActivo Is Nothing Then ctlActivo = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
        Do While TypeOf ctlActivo Is ContainerControl AndAlso CType(ctlActivo, ContainerControl).ActiveControl IsNot Nothing
            ctlActivo = CType(ctlActivo, ContainerControl).ActiveControl
        Loop
        Return ctlActivo
    End Function

    Private Sub MoverFoco(ByVal blAdelante As Boolean)
        Dim ctlActivo As Control = ControlActivo()
        If ctlActivo Is Nothing OrElse TypeOf ctlActivo Is Form Then Exit Sub
        Dim frmDueño As Form = ctlActivo.FindForm()
        If frmDueño IsNot Nothing Then frmDueño.SelectNextControl(ctlActivo, blAdelante, True, True, True)
    End Sub
End Class
