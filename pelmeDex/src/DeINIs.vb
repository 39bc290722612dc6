Imports System.IO
Imports System.Text

''' <summary>
''' A plain INI file: "[Sección]" lines, then "Clave=Valor" lines, read and written as UTF-8.
''' Sections and keys are matched ignoring case.
''' </summary>
Public Class DeINIs
    ''' <summary>
    ''' The value under seccion and clave, or stDefecto when the file, section or key is missing.
    ''' </summary>
    Public Function LeerInicialesDelIni(ByVal stSeccion As String, ByVal stClave As String, ByVal stDefecto As String, ByVal stArchivo As String) As String
        Dim stLineas As List(Of String) = Lineas(stArchivo)
        Dim inLinea As Integer = BuscarClave(stLineas, stSeccion, stClave)
        If inLinea < 0 Then Return stDefecto
        Return Mid(stLineas(inLinea), InStr(stLineas(inLinea), "=") + 1).Trim
    End Function

    Public Function LeeIni(ByVal stSeccion As String, ByVal stClave As String, ByVal stArchivo As String) As String
        Return LeerInicialesDelIni(stSeccion, stClave, Space(0), stArchivo)
    End Function

    ''' <summary>
    ''' Writes the key, adding the section or the file when missing; the other lines stay.
    ''' </summary>
    Public Sub EscribeIni(ByVal stSeccion As String, ByVal stClave As String, ByVal stValor As String, ByVal stArchivo As String)
        Dim stLineas As List(Of String) = Lineas(stArchivo)
        Dim stNueva As String = stClave & "=" & stValor
        Dim inLinea As Integer = BuscarClave(stLineas, stSeccion, stClave)
        If inLinea >= 0 Then
            stLineas(inLinea) = stNueva
        Else
            Dim inSeccion As Integer = BuscarSeccion(stLineas, stSeccion)
            If inSeccion < 0 Then
                stLineas.Add("[" & stSeccion & "]")
                stLineas.Add(stNueva)
            Else
                ' After the section's last key, so blank lines between sections stay below it.
                Dim inFin As Integer = inSeccion + 1
                Do While inFin < stLineas.Count AndAlso Not EsSeccion(stLineas(inFin))
                    inFin += 1
                Loop
                Do While inFin > inSeccion + 1 AndAlso stLineas(inFin - 1).Trim = Space(0)
                    inFin -= 1
                Loop
                stLineas.Insert(inFin, stNueva)
            End If
        End If
        File.WriteAllLines(stArchivo, stLineas.ToArray, New UTF8Encoding(False))
    End Sub

    Private Function Lineas(ByVal stArchivo As String) As List(Of String)
        If Not File.Exists(stArchivo) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(stArchivo, Encoding.UTF8))
    End Function

    Private Function EsSeccion(ByVal stLinea As String) As Boolean
        Return stLinea.Trim.StartsWith("[")
    End Function

    Private Function BuscarSeccion(ByVal stLineas As List(Of String), ByVal stSeccion As String) As Integer
        For inI As Integer = 0 To stLineas.Count - 1
            If String.Equals(stLineas(inI).Trim, "[" & stSeccion & "]", StringComparison.OrdinalIgnoreCase) Then Return inI
        Next
        Return -1
    End Function

    Private Function BuscarClave(ByVal stLineas As List(Of String), ByVal stSeccion As String, ByVal stClave As String) As Integer
        Dim inI As Integer = BuscarSeccion(stLineas, stSeccion)
        If inI < 0 Then Return -1
        For inI = inI + 1 To stLineas.Count - 1
            If EsSeccion(stLineas(inI)) Then Exit For
            Dim inIgual As Integer = InStr(stLineas(inI), "=")
            If inIgual > 0 AndAlso String.Equals(Left(stLineas(inI), inIgual - 1).Trim, stClave, StringComparison.OrdinalIgnoreCase) Then Return inI
        Next
        Return -1
    End Function
End Class
