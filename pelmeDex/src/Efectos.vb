Imports System.Drawing.Drawing2D

''' <summary>
''' Painting effects.
''' </summary>
Public Class Efectos
    ''' <summary>
    ''' Paints a linear gradient from clInicial to clFinal over the control, from its Paint event.
    ''' </summary>
    Public Sub Degradado(ByVal ctlControl As Control, ByVal e As PaintEventArgs, ByVal clInicial As Color, ByVal clFinal As Color, Optional ByVal Modo As LinearGradientMode = LinearGradientMode.Vertical)
        Dim rcArea As Rectangle = ctlControl.ClientRectangle
        If rcArea.Width <= 0 OrElse rcArea.Height <= 0 Then Exit Sub
        Using brDegradado As New LinearGradientBrush(rcArea, clInicial, clFinal, Modo)
            e.Graphics.FillRectangle(brDegradado, rcArea)
        End Using
    End Sub
End Class
