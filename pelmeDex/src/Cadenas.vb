''' <summary>
''' Small text helpers shared by the programs.
''' </summary>
Public Class Cadenas
    ''' <summary>
    ''' Puts stValor where "XXX" stands, e.g. ("Creando tabla «XXX»", "usuarios").
    ''' </summary>
    Public Function CambXXX(ByVal stMensaje As String, ByVal stValor As String) As String
        Return Replace(stMensaje, "XXX", stValor)
    End Function

    ''' <summary>
    ''' The number a text holds, ignoring thousands separators and a leading "$"; 0 for none.
    ''' </summary>
    Public Function jlVal(ByVal stCantidad As String) As Double
        If stCantidad Is Nothing Then Return 0
        Return Val(Replace(Replace(Trim(stCantidad), ",", ""), "$", ""))
    End Function

    ''' <summary>
    ''' Appends " WHERE condition" to an empty filter and " AND condition" to one that has it.
    ''' </summary>
    Public Sub SumaWhereAnd(ByRef Filtro As String, Optional ByVal stAconcatenar As String = "")
        If Trim(stAconcatenar) = Space(0) Then Exit Sub
        If Trim(Filtro) = Space(0) Then
            Filtro = " WHERE " & stAconcatenar
        Else
            Filtro &= " AND " & stAconcatenar
        End If
    End Sub
End Class
