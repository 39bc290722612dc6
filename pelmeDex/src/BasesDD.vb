Imports System.Data.Odbc
Imports System.Globalization
Imports System.IO

''' <summary>
''' Access to the MariaDB server through ODBC. One instance holds the server settings and the
''' database; AddNewEdit and AgregaCampo gather the fields of the next INSERT or UPDATE.
''' </summary>
Public Class BasesDD
    Friend Const DriverODBC As String = "MariaDB Unicode"

    Public cRuta As String = Space(0) 'Servidor; vacío es el equipo local
    Public cPuerto As Integer = 0 'Cero es el puerto por defecto
    Public cUsuario As String = Space(0)
    Public cPassword As String = Space(0)
    Public cMiBase As String = Space(0)

    Private Class Campo
        Public Nombre As String
        Public Valor As Object
        Public EsExpresion As Boolean
    End Class

    Private colCampos As New List(Of Campo)

#Region "Conexión"
    ''' <summary>
    ''' The connection string for the server of objBdD (or this one) and the database stBase; an
    ''' empty base connects to the server alone.
    ''' </summary>
    Friend Function CadenaConexion(ByVal objBdD As BasesDD, ByVal stBase As String) As String
        If objBdD Is Nothing Then objBdD = Me
        Dim stCadena As String = "DRIVER={" & DriverODBC & "};SERVER=" & objBdD.Servidor & ";"
        If objBdD.cPuerto > 0 Then stCadena &= "PORT=" & objBdD.cPuerto.ToString & ";"
        If Trim(stBase) <> Space(0) Then stCadena &= "DATABASE=" & Trim(stBase) & ";"
        stCadena &= "UID=" & objBdD.cUsuario & ";PWD={" & Replace(objBdD.cPassword, "}", "}}") & "};CHARSET=utf8mb4;OPTION=3;"
        Return stCadena
    End Function

    ''' <summary>
    ''' The server, or this machine when cRuta is empty.
    ''' </summary>
    Friend ReadOnly Property Servidor() As String
        Get
            Return If(Trim(cRuta) = Space(0), "localhost", Trim(cRuta))
        End Get
    End Property

    ''' <summary>
    ''' Opens cnn on the server of objBdD (or this one) and the database stBase (cMiBase when none
    ''' is given). A connection already open is opened again with these settings.
    ''' </summary>
    Public Function AbrirBdD(ByRef cnn As OdbcConnection, Optional ByVal objBdD As BasesDD = Nothing, Optional ByVal stBase As String = Nothing, Optional ByVal blAvisar As Boolean = True) As Boolean
        If stBase Is Nothing Then stBase = If(objBdD Is Nothing, cMiBase, objBdD.cMiBase)
        Return Abrir(cnn, CadenaConexion(objBdD, stBase), blAvisar)
    End Function

    ''' <summary>
    ''' Like AbrirBdD, but on the server alone, without a database.
    ''' </summary>
    Public Function AbrirConexion(ByRef cnn As OdbcConnection, Optional ByVal objBdD As BasesDD = Nothing, Optional ByVal blAvisar As Boolean = True) As Boolean
        Return Abrir(cnn, CadenaConexion(objBdD, Space(0)), blAvisar)
    End Function

    Private Function Abrir(ByRef cnn As OdbcConnection, ByVal stCadena As String, ByVal blAvisar As Boolean) As Boolean
        Try
            If cnn Is Nothing Then cnn = New OdbcConnection
            If cnn.State <> ConnectionState.Closed Then cnn.Close()
            cnn.ConnectionString = stCadena
            cnn.Open()
            Return True
        Catch ex As Exception
            If blAvisar Then Avisar("No fue posible conectar con la base de datos:" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    Public Sub CerrarBdD(ByVal cnn As OdbcConnection)
        If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then cnn.Close()
    End Sub

    Private Sub Avisar(ByVal stMensaje As String)
        Dim deMsg As New MsgBoxJL
        deMsg.Titulo = "Base de datos"
        deMsg.Mensaje = stMensaje
        deMsg.Icono = MessageBoxIcon.Error
        deMsg.Mostrar()
    End Sub
#End Region

#Region "Consultas"
    ''' <summary>
    ''' Runs "SELECT stCampos FROM stConsulta" and leaves dr on the first row. True when there is
    ''' one; a query that fails also gives False. A reader left open in dr is closed first.
    ''' </summary>
    Public Function AbrirConsulta(ByRef dr As OdbcDataReader, ByVal cnn As OdbcConnection, ByVal stConsulta As String, Optional ByVal stCampos As String = "*") As Boolean
        If Trim(stCampos) = Space(0) Then stCampos = "*"
        If Not EjecutarConsulta(dr, cnn, "SELECT " & stCampos & " FROM " & stConsulta) Then Return False
        If dr.Read() Then Return True
        dr.Close()
        Return False
    End Function

    ''' <summary>
    ''' Runs stSQL as given and leaves dr before its first row.
    ''' </summary>
    Public Function EjecutarConsulta(ByRef dr As OdbcDataReader, ByVal cnn As OdbcConnection, ByVal stSQL As String) As Boolean
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        Try
            dr = New OdbcCommand(stSQL, cnn).ExecuteReader()
            Return True
        Catch ex As Exception
            Debug.WriteLine(stSQL & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The first row of "SELECT stCampos FROM stBusqueda"; False when there is none.
    ''' </summary>
    Public Function AbrirDataRow(ByVal cnn As OdbcConnection, ByRef dtRow As DataRow, ByVal stBusqueda As String, Optional ByVal stCampos As String = "*") As Boolean
        Dim dtSet As New DataSet
        If AbrirTabla(New OdbcDataAdapter, dtSet, cnn, stBusqueda, stCampos) AndAlso dtSet.Tables(0).Rows.Count > 0 Then
            dtRow = dtSet.Tables(0).Rows(0)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Fills dtSet with "SELECT stCampos FROM stBusqueda" as a table named by the first word of
    ''' stBusqueda (or stNombreTabla). A query starting with "select" runs as given.
    ''' </summary>
    Public Function AbrirTabla(ByVal dtAdapter As OdbcDataAdapter, ByRef dtSet As DataSet, ByVal cnn As OdbcConnection, ByVal stBusqueda As String, Optional ByVal stCampos As String = "*", Optional ByVal stNombreTabla As String = Nothing) As Boolean
        Dim stSQL As String = stBusqueda
        If stNombreTabla Is Nothing Then stNombreTabla = Split(Trim(stBusqueda), Space(1))(0)
        If stNombreTabla.ToLower <> "select" Then
            If Trim(stCampos) = Space(0) Then stCampos = "*"
            stSQL = "SELECT " & stCampos & " FROM " & stBusqueda
        End If
        If dtSet Is Nothing Then dtSet = New DataSet
        Try
            dtAdapter.SelectCommand = New OdbcCommand(stSQL, cnn)
            dtAdapter.Fill(dtSet, stNombreTabla)
            Return True
        Catch ex As Exception
            Debug.WriteLine(stSQL & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs a statement on a connection of its own, with the settings and database of objBdD.
    ''' </summary>
    Public Function EjecutarSQL(ByVal objBdD As BasesDD, ByVal stSQL As String, Optional ByVal blAvisar As Boolean = True) As Boolean
        Dim cnn As OdbcConnection = Nothing
        EjecutarSQL = False
        If AbrirBdD(cnn, objBdD, Nothing, blAvisar) Then
            Try
                Dim cmd As New OdbcCommand(stSQL, cnn)
                cmd.ExecuteNonQuery()
                EjecutarSQL = True
            Catch ex As Exception
                If blAvisar Then Avisar(ex.Message)
            End Try
            CerrarBdD(cnn)
        End If
    End Function

    Public Function HayTabla(ByVal cnn As OdbcConnection, ByVal stTabla As String) As Boolean
        Dim cmd As New OdbcCommand("SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = ?", cnn)
        cmd.Parameters.AddWithValue("@Tabla", stTabla)
        Return CInt(cmd.ExecuteScalar()) > 0
    End Function

    ''' <summary>
    ''' The id generated by the last insert on cnn.
    ''' </summary>
    Public Function LastId(ByVal cnn As OdbcConnection, ByVal stTabla As String, ByVal stCampo As String) As Integer
        Return CInt(New OdbcCommand("SELECT LAST_INSERT_ID()", cnn).ExecuteScalar())
    End Function
#End Region

#Region "Altas y cambios"
    Public Sub AddNewEdit()
        colCampos.Clear()
    End Sub

    ''' <summary>
    ''' With a delimiter the field takes Valor as a value (Nothing and DBNull as empty text); with
    ''' none, Valor is an SQL expression written as it is.
    ''' </summary>
    Public Sub AgregaCampo(ByVal stCampo As String, ByVal Valor As Object, Optional ByVal stDelimitador As String = "'")
        Dim deCampo As New Campo
        deCampo.Nombre = stCampo
        deCampo.EsExpresion = stDelimitador Is Nothing
        If deCampo.EsExpresion Then
            deCampo.Valor = CStr(Valor)
        ElseIf Valor Is Nothing OrElse IsDBNull(Valor) Then
            deCampo.Valor = Space(0)
        ElseIf TypeOf Valor Is String Then
            deCampo.Valor = Valor
        Else
            deCampo.Valor = Convert.ToString(Valor, CultureInfo.InvariantCulture)
        End If
        colCampos.Add(deCampo)
    End Sub

    Public Function AgregarRegistro(ByVal cnn As OdbcConnection, ByVal stTabla As String) As Boolean
        Dim cmd As New OdbcCommand
        Dim stNombres As String = Space(0), stValores As String = Space(0)
        For Each deCampo As Campo In colCampos
            stNombres &= If(stNombres = Space(0), "", ", ") & "`" & deCampo.Nombre & "`"
            stValores &= If(stValores = Space(0), "", ", ") & Marcador(deCampo, cmd)
        Next
        cmd.CommandText = "INSERT INTO " & stTabla & " (" & stNombres & ") VALUES (" & stValores & ")"
        Return Ejecutar(cmd, cnn)
    End Function

    Public Function ActualizarRegistro(ByVal cnn As OdbcConnection, ByVal stTabla As String, ByVal stWhere As String) As Boolean
        Dim cmd As New OdbcCommand
        Dim stCambios As String = Space(0)
        For Each deCampo As Campo In colCampos
            stCambios &= If(stCambios = Space(0), "", ", ") & "`" & deCampo.Nombre & "` = " & Marcador(deCampo, cmd)
        Next
        cmd.CommandText = "UPDATE " & stTabla & " SET " & stCambios & " WHERE " & stWhere
        Return Ejecutar(cmd, cnn)
    End Function

    Private Function Marcador(ByVal deCampo As Campo, ByVal cmd As OdbcCommand) As String
        If deCampo.EsExpresion Then Return CStr(deCampo.Valor)
        cmd.Parameters.AddWithValue("@" & deCampo.Nombre, deCampo.Valor)
        Return "?"
    End Function

    ''' <summary>
    ''' The field list starts afresh after every insert or update, whether it worked or not.
    ''' </summary>
    Private Function Ejecutar(ByVal cmd As OdbcCommand, ByVal cnn As OdbcConnection) As Boolean
        colCampos.Clear()
        Try
            cmd.Connection = cnn
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Avisar(ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region "Archivos en la base de datos"
    ''' <summary>
    ''' Stores the bytes of stArchivo in the blob stCampo of the rows that stWhere selects.
    ''' </summary>
    Public Function ActualizarDocumento(ByVal cnn As OdbcConnection, ByVal stTabla As String, ByVal stCampo As String, ByVal stWhere As String, ByVal stArchivo As String) As Boolean
        Dim cmd As New OdbcCommand("UPDATE " & stTabla & " SET `" & stCampo & "` = ? WHERE " & stWhere, cnn)
        cmd.Parameters.Add("@Contenido", OdbcType.Image).Value = File.ReadAllBytes(stArchivo)
        Return cmd.ExecuteNonQuery() > 0
    End Function

    ''' <summary>
    ''' Writes a blob into stArchivo; an empty one (DBNull) writes nothing.
    ''' </summary>
    Public Sub ExtraerArchivoBLOB(ByVal Contenido As Object, ByVal stArchivo As String)
        If TypeOf Contenido Is Byte() Then File.WriteAllBytes(stArchivo, CType(Contenido, Byte()))
    End Sub
#End Region

#Region "Datos de configuración"
    ''' <summary>
    ''' Adds the setting when it is missing; an existing one keeps its value.
    ''' </summary>
    Public Sub IniciaDato(ByVal stDato As String, ByVal Valor As Object, ByVal stTipo As String, ByVal stComentario As String, ByVal cnn As OdbcConnection, ByVal stTabla As String)
        Dim cmd As New OdbcCommand("INSERT IGNORE INTO " & stTabla & " (Dato, Contenido, Tipo, Comentario) VALUES (?, ?, ?, ?)", cnn)
        cmd.Parameters.AddWithValue("@Dato", stDato)
        cmd.Parameters.AddWithValue("@Contenido", Convert.ToString(Valor, CultureInfo.InvariantCulture))
        cmd.Parameters.AddWithValue("@Tipo", stTipo)
        cmd.Parameters.AddWithValue("@Comentario", stComentario)
        cmd.ExecuteNonQuery()
    End Sub

    Public Sub GrabaDato(ByVal stDato As String, ByVal Valor As Object, ByVal cnn As OdbcConnection, ByVal stTabla As String)
        Dim cmd As New OdbcCommand("UPDATE " & stTabla & " SET Contenido = ? WHERE Dato = ?", cnn)
        cmd.Parameters.AddWithValue("@Contenido", Convert.ToString(Valor, CultureInfo.InvariantCulture))
        cmd.Parameters.AddWithValue("@Dato", stDato)
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' The stored value typed by its Tipo: "R" a Color (a name such as "Silver", or "192, 255,
    ''' 192"), "N" a number, any other the text. A missing setting gives Nothing.
    ''' </summary>
    Public Function LeeDato(ByVal stDato As String, ByVal cnn As OdbcConnection, ByVal stTabla As String, Optional ByVal blAvisar As Boolean = True) As Object
        Dim cmd As New OdbcCommand("SELECT Contenido, Tipo FROM " & stTabla & " WHERE Dato = ?", cnn)
        cmd.Parameters.AddWithValue("@Dato", stDato)
        Using dr As OdbcDataReader = cmd.ExecuteReader()
            If Not dr.Read() Then
                If blAvisar Then Avisar("No existe el dato de configuración «" & stDato & "»")
                Return Nothing
            End If
            Dim stContenido As String = If(IsDBNull(dr(0)), Space(0), CStr(dr(0)))
            Select Case UCase(If(IsDBNull(dr(1)), Space(0), CStr(dr(1))))
                Case "R"
                    Dim stRGB() As String = Split(stContenido, ",")
                    If stRGB.Length = 3 Then
                        Return Color.FromArgb(CInt(Val(stRGB(0))), CInt(Val(stRGB(1))), CInt(Val(stRGB(2))))
                    End If
                    Return Color.FromName(Trim(stContenido))
                Case "N"
                    Return Val(stContenido)
                Case Else
                    Return stContenido
            End Select
        End Using
    End Function
#End Region

End Class
