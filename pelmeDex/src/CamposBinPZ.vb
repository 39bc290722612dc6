Imports System.Data.Odbc
Imports System.IO

''' <summary>
''' Files that the point-of-sale system stores in a table in chunks, one row per chunk.
''' </summary>
Public Class CamposBinPZ
    ''' <summary>
    ''' Joins the chunks of the rows named stArchivo, in stCampoRenglon order, into the file
    ''' stRuta &amp; stNombre. False when the table holds no such rows.
    ''' </summary>
    Public Function ExtraeRPT(ByVal objBdD As BasesDD, ByVal stArchivo As String, ByVal cnn As OdbcConnection, ByVal stTabla As String, ByVal stCampoArchivo As String, ByVal stCampoRenglon As String, ByVal stCampoContenido As String, ByVal stRuta As String, ByVal stNombre As String) As Boolean
        Dim cmd As New OdbcCommand("SELECT `" & stCampoContenido & "` FROM " & stTabla & " WHERE `" & stCampoArchivo & "` = ? ORDER BY `" & stCampoRenglon & "`", cnn)
        cmd.Parameters.AddWithValue("@Archivo", stArchivo)
        Dim msContenido As New MemoryStream
        Dim blHayRenglones As Boolean = False
        Using dr As OdbcDataReader = cmd.ExecuteReader()
            Do While dr.Read()
                blHayRenglones = True
                If Not IsDBNull(dr(0)) Then
                    Dim byTrozo() As Byte = CType(dr(0), Byte())
                    msContenido.Write(byTrozo, 0, byTrozo.Length)
                End If
            Loop
        End Using
        If blHayRenglones Then File.WriteAllBytes(stRuta & stNombre, msContenido.ToArray)
        Return blHayRenglones
    End Function
End Class
