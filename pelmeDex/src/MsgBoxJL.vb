Imports System.Drawing.Drawing2D

''' <summary>
''' A message box with its own title bar and gradient background. Buttons are numbered from 1 in
''' the order AgregarBoton adds them; with none added it shows one accept button. Mostrar is modal
''' and answers the pressed button's text, NumeroBoton its number. Esc, closing the window and the
''' end of Segundos give the cancel button.
''' </summary>
Public Class MsgBoxJL
    Public Titulo As String = Space(0)
    Public Mensaje As String = Space(0)
    Public Icono As MessageBoxIcon = MessageBoxIcon.None
    ''' <summary>
    ''' Seconds until the box closes itself; 0 waits for a button.
    ''' </summary>
    Public Segundos As Integer = 0
    ''' <summary>
    ''' BotonDefault and BotonCancel are 1-based button numbers that Mostrar clamps to the buttons
    ''' actually shown. With the single default accept button, a cancel number of 2 becomes 1, so
    ''' Esc and the timeout answer that same button.
    ''' </summary>
    Public BotonDefault As Byte = 1
    Public BotonCancel As Byte = 2
    ''' <summary>
    ''' Colours as Win32 integers (ColorTranslator.ToWin32).
    ''' </summary>
    Public ColorMensaje As Integer = ColorTranslator.ToWin32(Color.Black)
    ''' <summary>
    ''' When ColorTitulo equals ColorLetrasTitulo, Mostrar falls back to SteelBlue with white
    ''' letters, since same-coloured letters would not show.
    ''' </summary>
    Public ColorTitulo As Integer = ColorTranslator.ToWin32(Color.SteelBlue)
    Public ColorLetrasTitulo As Integer = ColorTranslator.ToWin32(Color.White)
    ''' <summary>
    ''' A fully transparent gradient colour (alpha 0) is replaced in Mostrar by LightSteelBlue or
    ''' White respectively.
    ''' </summary>
    Public FondoDegradadoInicial As Color = Color.LightSteelBlue
    Public FondoDegradadoFinal As Color = Color.White

    ''' <summary>
    ''' Added texts are kept after Mostrar returns, so further AgregarBoton calls on the same
    ''' instance add to the earlier buttons.
    ''' </summary>
    Private colBotones As New List(Of String)
    Private byNumeroBoton As Byte = 0

    Public Sub AgregarBoton(ByVal stTexto As String)
        colBotones.Add(stTexto)
    End Sub

    ''' <summary>
    ''' The number of the button pressed in the last Mostrar.
    ''' </summary>
    Public ReadOnly Property NumeroBoton() As Byte
        Get
            Return byNumeroBoton
        End Get
    End Property

    Public Function Mostrar() As String
        ' The fallback accept list is a new local list, so colBotones stays empty and a later
        ' AgregarBoton still starts numbering at 1.
        Dim stBotones As List(Of String) = colBotones
        If stBotones.Count = 0 Then stBotones = New List(Of String)(New String() {"&Aceptar"})
        ' Clamping keeps the index used at the Return in range. For example, BotonCancel 0 gives
        ' Max(1, 0) = 1, and BotonCancel 5 with 3 buttons gives Min(5, 3) = 3.
        Dim byCancelar As Byte = CByte(Math.Max(1, Math.Min(BotonCancel, stBotones.Count)))
        Dim byDefault As Byte = CByte(Math.Max(1, Math.Min(BotonDefault, stBotones.Count)))
        ' Starts as the cancel number, so a close that no handler records, such as Alt+F4, answers
        ' the cancel button.
        byNumeroBoton = byCancelar

        Dim frmCaja As New Form
        Dim tmrCierre As New Timer
        Try
            Dim clTitulo As Color = ColorTranslator.FromWin32(ColorTitulo)
            Dim clLetrasTitulo As Color = ColorTranslator.FromWin32(ColorLetrasTitulo)
            If ColorTitulo = ColorLetrasTitulo Then clTitulo = Color.SteelBlue : clLetrasTitulo = Color.White
            Dim clInicial As Color = If(FondoDegradadoInicial.A = 0, Color.LightSteelBlue, FondoDegradadoInicial)
            Dim clFinal As Color = If(FondoDegradadoFinal.A = 0, Color.White, FondoDegradadoFinal)

            With frmCaja
                .FormBorderStyle = FormBorderStyle.None
                .StartPosition = FormStartPosition.CenterScreen
                .ShowInTaskbar = False
                .TopMost = True
                ' KeyPreview lets the form's KeyDown handler see Esc even while a button has the
                ' focus.
                .KeyPreview = True
                .Text = Titulo
                .Font = New Font("Microsoft Sans Serif", 10)
                .BackColor = clFinal
            End With

            Dim pnTitulo As New Panel With {.Dock = DockStyle.Top, .Height = 30, .BackColor = clTitulo}
            Dim lblTitulo As New Label With {.Text = Titulo, .ForeColor = clLetrasTitulo, .BackColor = Color.Transparent,
                                             .AutoSize = False, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft,
                                             .Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)}
            pnTitulo.Controls.Add(lblTitulo)

            Dim inIzquierda As Integer = 15
            If Icono <> MessageBoxIcon.None Then
                Dim picIcono As New PictureBox With {.Image = IconoDelSistema(Icono).ToBitmap, .SizeMode = PictureBoxSizeMode.AutoSize,
                                                     .Location = New Point(15, 45), .BackColor = Color.Transparent}
                frmCaja.Controls.Add(picIcono)
                inIzquierda = 60
            End If
            Dim lblMensaje As New Label With {.Text = Mensaje, .AutoSize = True, .MaximumSize = New Size(460, 0),
                                              .Location = New Point(inIzquierda, 45), .BackColor = Color.Transparent,
                                              .ForeColor = ColorTranslator.FromWin32(ColorMensaje)}
            frmCaja.Controls.Add(lblMensaje)
            frmCaja.Controls.Add(pnTitulo)

            ' Each button is 100 wide plus a 10 gap, 110 per button, and the row is right-aligned.
            ' With 3 buttons and width 360, the row is 330 wide and the buttons start at x 30, 140
            ' and 250, the last ending at 350.
            Dim inAnchoBotones As Integer = stBotones.Count * 110
            Dim inAncho As Integer = Math.Max(Math.Max(360, inAnchoBotones + 20), inIzquierda + lblMensaje.PreferredSize.Width + 20)
            Dim inAltoMensaje As Integer = Math.Max(lblMensaje.PreferredSize.Height, If(Icono <> MessageBoxIcon.None, 40, 0))
            ' The height is 45 above the message (30 for the title bar plus a 15 gap), the message
            ' or icon height, a 20 gap, 35 for the buttons and a 15 bottom margin. This is why the
            ' buttons sit at Height - 50.
            frmCaja.ClientSize = New Size(inAncho, 45 + inAltoMensaje + 20 + 35 + 15)

            For inI As Integer = 0 To stBotones.Count - 1
                ' Copied inside the loop so each Click lambda captures its own number rather than
                ' the final one.
                Dim byBoton As Byte = CByte(inI + 1)
                Dim btnBoton As New Button With {.Text = stBotones(inI), .Size = New Size(100, 35), .UseVisualStyleBackColor = True,
                                                 .Location = New Point(inAncho - inAnchoBotones + inI * 110, frmCaja.ClientSize.Height - 50)}
                AddHandler btnBoton.Click, Sub()
                                               byNumeroBoton = byBoton
                                               frmCaja.Close()
                                           End Sub
                frmCaja.Controls.Add(btnBoton)
                ' As AcceptButton, the default button is pressed by Enter; it is also given the
                ' initial focus.
                If byBoton = byDefault Then
                    frmCaja.AcceptButton = btnBoton
                    frmCaja.ActiveControl = btnBoton
                End If
            Next

            ' The gradient fills the whole client area. The labels and icon have transparent
            ' backgrounds so it shows through them.
            AddHandler frmCaja.Paint, Sub(sender As Object, e As PaintEventArgs)
                                          Using brFondo As New LinearGradientBrush(frmCaja.ClientRectangle, clInicial, clFinal, LinearGradientMode.Vertical)
                                              e.Graphics.FillRectangle(brFondo, frmCaja.ClientRectangle)
                                          End Using
                                      End Sub
            AddHandler frmCaja.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                            If e.KeyCode = Keys.Escape Then
                                                byNumeroBoton = byCancelar
                                                frmCaja.Close()
                                            End If
                                        End Sub
            Dim yFormulario As New yFormularios
            ' The label fills the title panel, so it needs the same call as the panel to cover the
            ' whole bar.
            yFormulario.PermitirArrastre(frmCaja, pnTitulo)
            yFormulario.PermitirArrastre(frmCaja, lblTitulo)

            If Segundos > 0 Then
                ' Example: Segundos 5 gives 5000 ms. The Tick handler stops the timer first, so it
                ' fires only once.
                tmrCierre.Interval = Segundos * 1000
                AddHandler tmrCierre.Tick, Sub()
                                               tmrCierre.Stop()
                                               byNumeroBoton = byCancelar
                                               frmCaja.Close()
                                           End Sub
                tmrCierre.Start()
            End If
            ' Blocks until a button, Esc, the timer or a window close ends the dialog.
            frmCaja.ShowDialog()
        Finally
            ' Runs even if building the window throws, so the timer and form are always disposed.
            tmrCierre.Dispose()
            frmCaja.Dispose()
        End Try
        ' Button numbers start at 1, so pressing the second button returns stBotones(1).
        Return stBotones(byNumeroBoton - 1)
    End Function

    ''' <summary>
    ''' Only Error, Question and Warning have their own icons; every other value, such as
    ''' Information, shows the information icon.
    ''' </summary>
    Private Function IconoDelSistema(ByVal Icono As MessageBoxIcon) As Icon
        Select Case Icono
            Case MessageBoxIcon.Error
                Return SystemIcons.Error
            Case MessageBoxIcon.Question
                Return SystemIcons.Question
            Case MessageBoxIcon.Warning
                Return SystemIcons.Warning
            Case Else
                Return SystemIcons.Information
        End Select
    End Function
End Class
