Imports System.Data.Odbc

''' <summary>
''' The program's modules, kept in the table "modulos": Modulo is the module's number (its place
''' in the users' access string), Nivel its depth in the access tree and Acceso its place in the
''' listing, "001" onwards, which the tree follows.
''' </summary>
Public Class AuxiliarModulos
    Private Class Modulo
        Public Nivel As Byte
        Public Nombre As String
        Public Numero As Integer
    End Class

    Public Sub AgregaAcoleccion(ByVal colModulos As Collection, ByVal byNivel As Byte, ByVal stNombre As String, ByVal inModulo As Integer)
        Dim deModulo As New Modulo
        deModulo.Nivel = byNivel
        deModulo.Nombre = stNombre
        deModulo.Numero = inModulo
        colModulos.Add(deModulo)
    End Sub

    ''' <summary>
    ''' Adds the modules that are missing and brings the others' level, name and place up to date.
    ''' </summary>
    Public Function SiCreaModulos(ByVal colModulos As Collection, ByVal objBdD As BasesDD) As Boolean
        Dim cnn As OdbcConnection = Nothing
        If Not objBdD.AbrirBdD(cnn, objBdD) Then Return False
        Dim inLugar As Integer = 0
        For Each deModulo As Modulo In colModulos
            inLugar += 1
            Dim cmd As New OdbcCommand("INSERT INTO modulos (Modulo, Nivel, Nombre, Acceso) VALUES (?, ?, ?, ?) " &
                                       "ON DUPLICATE KEY UPDATE Nivel = VALUES(Nivel), Nombre = VALUES(Nombre), Acceso = VALUES(Acceso)", cnn)
            cmd.Parameters.AddWithValue("@Modulo", deModulo.Numero)
            cmd.Parameters.AddWithValue("@Nivel", CInt(deModulo.Nivel))
            cmd.Parameters.AddWithValue("@Nombre", deModulo.Nombre)
            cmd.Parameters.AddWithValue("@Acceso", Format(inLugar, "000"))
            cmd.ExecuteNonQuery()
        Next
        objBdD.CerrarBdD(cnn)
        Return True
    End Function
End Class
