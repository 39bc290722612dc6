''' <summary>
''' Hands the user routines the keys that encode the users table and the access file.
''' </summary>
Public Class Criptografia
    Public Sub AsignarCodecs(ByVal deAuxiliar As AuxiliarUsuarios, ByVal stCodec1 As String, ByVal stCodec2 As String, ByVal stCodec3 As String, ByVal stCodec4 As String)
        deAuxiliar.Codecs = New String() {stCodec1, stCodec2, stCodec3, stCodec4}
    End Sub
End Class
