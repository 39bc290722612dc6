''' <summary>
''' A small notice window that stays on top while work goes on: MuestraWnd shows it or changes its
''' text, QuitaWnd closes it.
''' </summary>
Public Class Alertas
    ''' <summary>
    ''' The colours are read each time the window paints, so a change shows at the next repaint.
    ''' </summary>
    Public DegradadoInicial As Color = Color.SteelBlue
    Public DegradadoFinal As Color = Color.LightBlue

    Private frmAviso As Form
    Private lblAviso As Label

    Public Sub MuestraWnd(ByVal stTexto As String)
        ' The window is reused, so repeated calls only change the text; once closed (and so
        ' disposed) it is built again.
        If frmAviso Is Nothing OrElse frmAviso.IsDisposed Then
            frmAviso = New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.CenterScreen,
                                      .ShowInTaskbar = False, .TopMost = True, .Size = New Size(360, 90)}
            lblAviso = New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .BackColor = Color.Transparent,
                                       .Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)}
            frmAviso.Controls.Add(lblAviso)
            ' The handler keeps its own form, so it still paints that window after frmAviso is
            ' cleared or replaced.
            Dim frmPintar As Form = frmAviso
            AddHandler frmAviso.Paint, Sub(sender As Object, e As PaintEventArgs)
                                           Dim deEfectos As New Efectos
                                           deEfectos.Degradado(frmPintar, e, DegradadoInicial, DegradadoFinal)
                                       End Sub
        End If
        lblAviso.Text = stTexto
        frmAviso.Show()
        ' Painting now and pumping messages lets the text show while the caller keeps the thread
        ' busy.
        frmAviso.Refresh()
        Application.DoEvents()
    End Sub

    Public Sub QuitaWnd()
        If frmAviso IsNot Nothing AndAlso Not frmAviso.IsDisposed Then frmAviso.Close()
        frmAviso = Nothing
    End Sub
End Class
