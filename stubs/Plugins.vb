' STAND-IN for the point-of-sale maker's plugin purchase records, which cannot be had here.
' Every plugin answers "not bought". Only a test's own call (RegistrarCompra, reached through
' InternalsVisibleTo) records a purchase; no start, setting or date does.

''' <summary>
''' Plugin purchases by licence. Stand-in: nothing is bought unless a test records it.
''' </summary>
Public Class Plugins
    Private Shared colCompras As New List(Of String)

    Friend Shared Sub RegistrarCompra(ByVal inPlugin As Integer, ByVal inLicencia As Integer)
        colCompras.Add(inPlugin.ToString & "/" & inLicencia.ToString)
    End Sub

    Friend Shared Sub OlvidarCompras()
        colCompras.Clear()
    End Sub

    Public Function PluginComprado(ByVal inPlugin As Integer, ByVal inLicencia As Integer, ByVal objBdD As BasesDD, Optional ByVal blAvisar As Boolean = True) As Boolean
        PluginComprado = colCompras.Contains(inPlugin.ToString & "/" & inLicencia.ToString)
        If Not PluginComprado AndAlso blAvisar Then
            Dim deMsg As New MsgBoxJL
            deMsg.Titulo = "Plugins"
            deMsg.Mensaje = "El plugin " & inPlugin.ToString & " no fue adquirido para la licencia " & inLicencia.ToString
            deMsg.Icono = MessageBoxIcon.Warning
            deMsg.Mostrar()
        End If
    End Function
End Class
