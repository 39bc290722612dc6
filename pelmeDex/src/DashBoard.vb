''' <summary>
''' The side menu of a dashboard window. Set the properties (the panels by the names of controls
''' inside FormularioDB), then CrearBoton for each entry in order: flat buttons stacked in
''' PanelMenu below PanelLogo. A button with a procedure calls that method of
''' ObjetoDeProcedimientos with the button's name; a main button without one shows and hides the
''' sub-buttons (principal False) that follow it.
''' </summary>
Public Class DashBoard
    Public AltoBoton As Integer = 40
    Public MouseOverBackColor As Color = Color.SteelBlue
    Public ColorFondo As Color = Color.Transparent
    Public ColorLetras As Color = Color.Black
    Public EspaciosAntesDelTexto As Integer = 0
    Public Font As Font
    Public FormularioDB As Form
    Public ListaDeImagenes As ImageList
    Public Margen As Integer = 0
    Public ObjetoDeProcedimientos As Object
    Public PanelLogo As String
    Public PanelMenu As String
    Public PanelPrincipal As String
    Public PaddingIzquierdo As Integer = 0
    Public SeparacionBotones As Integer = 0

    Private Class Entrada
        Public Boton As Button
        Public Texto As String
        Public Principal As Boolean
        Public Visible As Boolean
        Public Procedimiento As String
        Public Abierto As Boolean
    End Class

    Private colEntradas As New List(Of Entrada)
    Private blAngosto As Boolean = False
    Private inAnchoNormal As Integer

    Private Function Buscar(ByVal stNombre As String) As Control
        If FormularioDB Is Nothing OrElse stNombre Is Nothing Then Return Nothing
        Dim ctlEncontrados() As Control = FormularioDB.Controls.Find(stNombre, True)
        Return If(ctlEncontrados.Length > 0, ctlEncontrados(0), Nothing)
    End Function

    Public Sub CrearBoton(ByVal blVisible As Boolean, ByVal stTexto As String, ByVal stNombre As String, ByVal blPrincipal As Boolean, ByVal inImagen As Integer, ByVal stProcedimiento As String)
        Dim ctlMenu As Control = Buscar(PanelMenu)
        Dim deEntrada As New Entrada With {.Texto = stTexto, .Principal = blPrincipal, .Visible = blVisible, .Procedimiento = stProcedimiento}
        Dim btnBoton As New Button
        With btnBoton
            .Name = stNombre
            .FlatStyle = FlatStyle.Flat
            .FlatAppearance.BorderSize = 0
            .FlatAppearance.MouseOverBackColor = MouseOverBackColor
            .BackColor = ColorFondo
            .ForeColor = ColorLetras
            If Font IsNot Nothing Then .Font = Font
            .Height = AltoBoton
            .TextAlign = ContentAlignment.MiddleLeft
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
            .Padding = New Padding(Margen + If(blPrincipal, 0, PaddingIzquierdo), 0, 0, 0)
            If ListaDeImagenes IsNot Nothing AndAlso inImagen >= 0 AndAlso inImagen < ListaDeImagenes.Images.Count Then
                .ImageList = ListaDeImagenes
                .ImageIndex = inImagen
            End If
            .Text = Space(EspaciosAntesDelTexto) & stTexto
            .Visible = False
        End With
        deEntrada.Boton = btnBoton
        AddHandler btnBoton.Click, Sub() BotonClick(deEntrada)
        colEntradas.Add(deEntrada)
        If ctlMenu IsNot Nothing Then ctlMenu.Controls.Add(btnBoton)
        Acomodar()
    End Sub

    Private Sub BotonClick(ByVal deEntrada As Entrada)
        If deEntrada.Procedimiento IsNot Nothing AndAlso deEntrada.Procedimiento <> Space(0) Then
            CallByName(ObjetoDeProcedimientos, deEntrada.Procedimiento, CallType.Method, deEntrada.Boton.Name)
        ElseIf deEntrada.Principal Then
            deEntrada.Abierto = Not deEntrada.Abierto
            Acomodar()
        End If
    End Sub

    ''' <summary>
    ''' Stacks the buttons that show: every visible main button, and the sub-buttons of an open one.
    ''' </summary>
    Private Sub Acomodar()
        Dim ctlMenu As Control = Buscar(PanelMenu)
        Dim ctlLogo As Control = Buscar(PanelLogo)
        If ctlMenu Is Nothing Then Exit Sub
        Dim inArriba As Integer = If(ctlLogo Is Nothing, 0, ctlLogo.Bottom) + SeparacionBotones
        Dim blAbierto As Boolean = False
        For Each deEntrada As Entrada In colEntradas
            If deEntrada.Principal Then blAbierto = deEntrada.Abierto
            Dim blMostrar As Boolean = deEntrada.Visible AndAlso (deEntrada.Principal OrElse blAbierto)
            With deEntrada.Boton
                .Visible = blMostrar
                If blMostrar Then
                    .SetBounds(0, inArriba, ctlMenu.ClientSize.Width, AltoBoton)
                    inArriba += AltoBoton + SeparacionBotones
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Removes every button made, as before building the menu of another user.
    ''' </summary>
    Public Sub BorrarBotones()
        For Each deEntrada As Entrada In colEntradas
            If deEntrada.Boton.Parent IsNot Nothing Then deEntrada.Boton.Parent.Controls.Remove(deEntrada.Boton)
            deEntrada.Boton.Dispose()
        Next
        colEntradas.Clear()
    End Sub

    ''' <summary>
    ''' Narrows the menu to its images, or widens it back with the texts.
    ''' </summary>
    Public Sub MenuClick()
        Dim ctlMenu As Control = Buscar(PanelMenu)
        If ctlMenu Is Nothing Then Exit Sub
        blAngosto = Not blAngosto
        If blAngosto Then
            inAnchoNormal = ctlMenu.Width
            ctlMenu.Width = AltoBoton + Margen + 10
        Else
            ctlMenu.Width = inAnchoNormal
        End If
        For Each deEntrada As Entrada In colEntradas
            deEntrada.Boton.Text = If(blAngosto, Space(0), Space(EspaciosAntesDelTexto) & deEntrada.Texto)
        Next
        Acomodar()
        Dim ctlPrincipal As Control = Buscar(PanelPrincipal)
        If ctlPrincipal IsNot Nothing Then ctlPrincipal.PerformLayout()
    End Sub
End Class
