Imports System.Data.Odbc
Imports System.IO
Imports System.Text

''' <summary>
''' The users table keeps Usuario, Nombre, Codigo (the password), Modulos and MasDatos encoded
''' with MariaDB's ENCODE, one codec per column (given by Criptografia.AsignarCodecs). The Escribe
''' functions give the SQL expression that stores a text, the Lee functions the select-list
''' expression that reads it back under the column's name. Texts travel as hexadecimal literals,
''' so no quote inside them can break the statement.
''' </summary>
Public Class AuxiliarUsuarios
    Friend Codecs() As String = New String() {Space(0), Space(0), Space(0), Space(0)}

    Private Function Hexadecimal(ByVal stTexto As String) As String
        If stTexto Is Nothing Then stTexto = Space(0)
        Return "X'" & BitConverter.ToString(Encoding.UTF8.GetBytes(stTexto)).Replace("-", "") & "'"
    End Function

    Private Function Escribe(ByVal stTexto As String, ByVal byCodec As Byte) As String
        Return "ENCODE(" & Hexadecimal(stTexto) & ", " & Hexadecimal(Codecs(byCodec)) & ")"
    End Function

    Private Function Lee(ByVal stCampo As String, ByVal byCodec As Byte) As String
        Return "CAST(DECODE(" & stCampo & ", " & Hexadecimal(Codecs(byCodec)) & ") AS CHAR)"
    End Function

#Region "Expresiones para la tabla de usuarios"
    Public Function EscribeUsuario(ByVal stTexto As String) As String
        Return Escribe(stTexto, 0)
    End Function

    Public Function EscribeNombre(ByVal stTexto As String) As String
        Return Escribe(stTexto, 1)
    End Function

    Public Function EscribePassword(ByVal stTexto As String) As String
        Return Escribe(stTexto, 2)
    End Function

    Public Function EscribeModulos(ByVal stTexto As String) As String
        Return Escribe(stTexto, 3)
    End Function

    Public Function EscribeMasDatos(ByVal stTexto As String) As String
        Return Escribe(stTexto, 3)
    End Function

    Public Function LeeUsuario() As String
        Return Lee("Usuario", 0) & " AS Usuario"
    End Function

    Public Function LeeNombre() As String
        Return Lee("Nombre", 1) & " AS Nombre"
    End Function

    Public Function LeePassword() As String
        Return Lee("Codigo", 2) & " AS Codigo"
    End Function

    Public Function LeeModulos() As String
        Return Lee("Modulos", 3) & " AS Modulos"
    End Function

    Public Function LeeMasDatos() As String
        Return Lee("MasDatos", 3) & " AS MasDatos"
    End Function

    ''' <summary>
    ''' The WHERE condition that finds a user by name (ignoring case and outer spaces).
    ''' </summary>
    Public Function BusquedaUsuario(ByVal stUsuario As String) As String
        Return Lee("Usuario", 0) & " = CONVERT(" & Hexadecimal(Trim(stUsuario)) & " USING utf8mb4)"
    End Function

    ''' <summary>
    ''' The expression to sort users by name.
    ''' </summary>
    Public Function CampoNombre() As String
        Return Lee("Nombre", 1)
    End Function
#End Region

    ''' <summary>
    ''' When the users table is empty, adds the first user (Id 1, "ADMIN" with password "ADMIN")
    ''' with access to the first inModulos modules.
    ''' </summary>
    Public Sub SiCreaUsuarioDefault(ByVal objBdD As BasesDD, ByVal inModulos As Integer)
        Dim cnn As OdbcConnection = Nothing
        If Not objBdD.AbrirBdD(cnn, objBdD) Then Exit Sub
        If CInt(New OdbcCommand("SELECT COUNT(*) FROM usuarios", cnn).ExecuteScalar()) = 0 Then
            Dim cmd As New OdbcCommand("INSERT INTO usuarios (Id, Usuario, Nombre, Codigo, Modulos, MasDatos) VALUES (1, " &
                                       EscribeUsuario("ADMIN") & ", " & EscribeNombre("ADMINISTRADOR") & ", " &
                                       EscribePassword("ADMIN") & ", " & EscribeModulos(New String("S"c, inModulos)) & ", " &
                                       EscribeMasDatos(Space(0)) & ")", cnn)
            cmd.ExecuteNonQuery()
        End If
        objBdD.CerrarBdD(cnn)
    End Sub

#Region "Archivo de acceso electrónico"
    ''' <summary>
    ''' The access file holds the user, the password, the expiry (yyyy-MM-dd) and the mark of its
    ''' generation, one per line, the bytes mixed with the codecs and written in Base64.
    ''' </summary>
    Private Function Mezcla(ByVal byDatos() As Byte) As Byte()
        Dim byClave() As Byte = Encoding.UTF8.GetBytes(String.Join(Space(0), Codecs) & "*")
        Dim byResultado(byDatos.Length - 1) As Byte
        For inI As Integer = 0 To byDatos.Length - 1
            byResultado(inI) = byDatos(inI) Xor byClave(inI Mod byClave.Length)
        Next
        Return byResultado
    End Function

    ''' <summary>
    ''' Writes the access file on stUnidad and answers the new 8-character mark it carries.
    ''' </summary>
    Public Function CrearAccesoElectronico(ByVal stArchivo As String, ByVal stUnidad As String, ByVal stUsuario As String, ByVal stPassword As String, ByVal dtVencimiento As Date) As String
        Dim stMarca As String = Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        Dim stDatos As String = String.Join(vbLf, New String() {stUsuario, stPassword, Format(dtVencimiento, "yyyy-MM-dd"), stMarca})
        File.WriteAllText(Path.Combine(stUnidad, stArchivo), Convert.ToBase64String(Mezcla(Encoding.UTF8.GetBytes(stDatos))))
        Return stMarca
    End Function

    ''' <summary>
    ''' Looks for the access file at the root of every ready drive. 0 when found and in force, with
    ''' its user, password, expiry and mark; 1 when there is none, 2 when it has expired, 3 when it
    ''' cannot be read. Only 0 fills the ByRef arguments.
    ''' </summary>
    Public Function AccesoElectronico(ByVal stArchivo As String, ByRef stUsuario As String, ByRef stPassword As String, ByRef stVencimiento As String, ByRef stCarpeta As String) As Byte
        For Each diUnidad As DriveInfo In DriveInfo.GetDrives()
            Dim stRuta As String
            Try
                If Not diUnidad.IsReady Then Continue For
                stRuta = Path.Combine(diUnidad.RootDirectory.FullName, stArchivo)
                If Not File.Exists(stRuta) Then Continue For
            Catch ex As Exception
                Continue For
            End Try
            Dim stDatos() As String
            Try
                stDatos = Split(Encoding.UTF8.GetString(Mezcla(Convert.FromBase64String(File.ReadAllText(stRuta).Trim))), vbLf)
            Catch ex As Exception
                Return 3
            End Try
            If stDatos.Length <> 4 OrElse Not IsDate(stDatos(2)) Then Return 3
            If DateValue(stDatos(2)) < Today Then Return 2
            stUsuario = stDatos(0)
            stPassword = stDatos(1)
            stVencimiento = stDatos(2)
            stCarpeta = stDatos(3)
            Return 0
        Next
        Return 1
    End Function
#End Region
End Class
