''' <summary>
''' Keeps a window's place, and its size, in the program's ini under the form's name.
''' </summary>
Public Class deFormularios
    Public Sub GrabarCoordenadas(ByVal frmFormulario As Form, ByVal stArchivoINI As String, Optional ByVal stSeccion As String = Nothing)
        If frmFormulario.WindowState <> FormWindowState.Normal Then Exit Sub
        If stSeccion Is Nothing Then stSeccion = frmFormulario.Name
        Dim deIni As New DeINIs
        deIni.EscribeIni(stSeccion, "Izquierda", frmFormulario.Left.ToString, stArchivoINI)
        deIni.EscribeIni(stSeccion, "Arriba", frmFormulario.Top.ToString, stArchivoINI)
        deIni.EscribeIni(stSeccion, "Ancho", frmFormulario.Width.ToString, stArchivoINI)
        deIni.EscribeIni(stSeccion, "Alto", frmFormulario.Height.ToString, stArchivoINI)
    End Sub

    ''' <summary>
    ''' Puts the window where it was last closed, and gives it its size when blLeerTamaños; a
    ''' window never saved keeps its own place.
    ''' </summary>
    Public Sub LeerCoordenadas(ByVal frmFormulario As Form, ByVal stArchivoINI As String, Optional ByVal stSeccion As String = Nothing, Optional ByVal blLeerTamaños As Boolean = True)
        If stSeccion Is Nothing Then stSeccion = frmFormulario.Name
        Dim deIni As New DeINIs
        Dim stIzquierda As String = deIni.LeeIni(stSeccion, "Izquierda", stArchivoINI)
        Dim stArriba As String = deIni.LeeIni(stSeccion, "Arriba", stArchivoINI)
        If IsNumeric(stIzquierda) AndAlso IsNumeric(stArriba) Then
            frmFormulario.StartPosition = FormStartPosition.Manual
            frmFormulario.Location = New Point(CInt(stIzquierda), CInt(stArriba))
        End If
        If blLeerTamaños Then
            Dim stAncho As String = deIni.LeeIni(stSeccion, "Ancho", stArchivoINI)
            Dim stAlto As String = deIni.LeeIni(stSeccion, "Alto", stArchivoINI)
            If IsNumeric(stAncho) AndAlso IsNumeric(stAlto) Then frmFormulario.Size = New Size(CInt(stAncho), CInt(stAlto))
        End If
    End Sub
End Class
