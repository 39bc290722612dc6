''' <summary>
''' Builds a CREATE TABLE one field at a time: IniciarTabla, DefinirCampo for each field or key
''' clause, then FinalizarTabla creates the table when it is missing.
''' </summary>
Public Class AuxiliarTablas
    Private stTabla As String
    Private colDefiniciones As New List(Of String)

    Public Sub IniciarTabla(ByVal stNombreTabla As String, ByVal objBdD As BasesDD)
        stTabla = stNombreTabla
        colDefiniciones.Clear()
    End Sub

    ''' <summary>
    ''' A field with its type and default; with no type, stNombre is a clause written as it is,
    ''' such as "PRIMARY KEY (Id)".
    ''' </summary>
    Public Sub DefinirCampo(ByVal stNombre As String, ByVal stTipo As String, ByVal stDefault As String)
        If stTipo Is Nothing Then
            colDefiniciones.Add(stNombre)
        Else
            colDefiniciones.Add("`" & stNombre & "` " & stTipo & If(stDefault Is Nothing, "", " DEFAULT " & stDefault))
        End If
    End Sub

    Public Function FinalizarTabla(ByVal objBdD As BasesDD) As Boolean
        Dim stSQL As String = "CREATE TABLE IF NOT EXISTS `" & stTabla & "` (" & String.Join(", ", colDefiniciones.ToArray) & ") DEFAULT CHARSET=utf8mb4"
        colDefiniciones.Clear()
        Return objBdD.EjecutarSQL(objBdD, stSQL)
    End Function
End Class
