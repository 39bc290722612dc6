Imports System.Data.Odbc
Imports System.IO

''' <summary>
''' Backs up a database with the dump tool Ejecutable into RutaRespaldo, and restores one through
''' frmRestauracion. Both tools run through cmd.exe, as commands written to its input.
''' </summary>
Public Class RespaldoRestauracion
    Public Ejecutable As String = Space(0)
    Public objBdD As BasesDD
    Public RutaRespaldo As String = Space(0)
    Public TipoDeArchivo As String = Space(0)
    Public ArchivoRespaldo As String = Space(0)
    Public BaseDeDatos As String = Space(0)
    Public HoraInicial As String = Space(0)
    Public HoraFinal As String = Space(0)
    Public TextoError As String = Space(0)

    Private Function Hora() As String
        Return Format(Now, "HH:mm:ss")
    End Function

    ''' <summary>
    ''' Dumps BaseDeDatos with objBdD's server and credentials into RutaRespaldo\ArchivoRespaldo
    ''' plus TipoDeArchivo. False, with TextoError, when the backup was not written.
    ''' </summary>
    Public Function Respaldar() As Boolean
        Dim stArchivo As String = RutaRespaldo & If(Right(RutaRespaldo, 1) = "\", "", "\") & ArchivoRespaldo & TipoDeArchivo
        Dim stComando As String = """" & Ejecutable & """ --host=" & objBdD.Servidor
        If objBdD.cPuerto > 0 Then stComando &= " --port=" & objBdD.cPuerto.ToString
        stComando &= " --user=" & objBdD.cUsuario
        If objBdD.cPassword <> Space(0) Then stComando &= " --password=" & objBdD.cPassword
        stComando &= " " & BaseDeDatos & " >""" & stArchivo & """"
        HoraInicial = Hora()
        TextoError = Space(0)
        Try
            Dim prCmd As New Process
            With prCmd.StartInfo
                .FileName = "cmd.exe"
                .WorkingDirectory = RutaRespaldo
                .UseShellExecute = False
                .CreateNoWindow = True
                .RedirectStandardInput = True
                .RedirectStandardOutput = True
            End With
            prCmd.Start()
            prCmd.StandardInput.WriteLine(stComando)
            prCmd.StandardInput.Close()
            prCmd.StandardOutput.ReadToEnd()
            prCmd.WaitForExit()
            If Not File.Exists(stArchivo) OrElse New FileInfo(stArchivo).Length = 0 Then TextoError = "No se generó el respaldo de «" & BaseDeDatos & "»"
        Catch ex As Exception
            TextoError = ex.Message
        End Try
        HoraFinal = Hora()
        Return TextoError = Space(0)
    End Function

    ''' <summary>
    ''' Restores ArchivoRespaldo into BaseDeDatos (dropped and created again) with the restore tool
    ''' Ejecutable, run from RutaRespaldo. Answers frmRestauracion's byRetorno: 0 done.
    ''' </summary>
    Public Function Restaurar() As Byte
        Dim frmRestaurar As New frmRestauracion
        With frmRestaurar
            .mvBdD = objBdD
            .mvNombreArch = ArchivoRespaldo
            .mvExeDump = Ejecutable
            .mvBdDaRestaurar = BaseDeDatos
            ' The folder without its final "\", which Mono's processes cannot start in.
            .mvRutaApp = If(RutaRespaldo.EndsWith("\") AndAlso Not RutaRespaldo.EndsWith(":\"), RutaRespaldo.Substring(0, RutaRespaldo.Length - 1), RutaRespaldo)
            HoraInicial = Hora()
            .ShowDialog()
            HoraFinal = Hora()
            TextoError = If(.mvError, Space(0))
            Restaurar = .byRetorno
            .Dispose()
        End With
    End Function

    ''' <summary>
    ''' Brings the tables of the restored copy stOrigen into stDestino, each replacing the one of
    ''' the same name, then drops the copy. A copy without tables changes nothing.
    ''' </summary>
    Public Function ActualizaRestauradas(ByVal stDestino As String, ByVal stOrigen As String, Optional ByVal blAvisar As Boolean = True) As Boolean
        Dim cnn As OdbcConnection = Nothing
        Dim colTablas As New List(Of String)
        If Not objBdD.AbrirConexion(cnn, objBdD, blAvisar) Then Return False
        Try
            Dim cmd As New OdbcCommand("SELECT TABLE_NAME FROM information_schema.TABLES WHERE TABLE_SCHEMA = ? AND TABLE_TYPE = 'BASE TABLE'", cnn)
            cmd.Parameters.AddWithValue("@Base", stOrigen)
            Using dr As OdbcDataReader = cmd.ExecuteReader()
                Do While dr.Read()
                    colTablas.Add(CStr(dr(0)))
                Loop
            End Using
            Ejecuta("CREATE DATABASE IF NOT EXISTS " & Nombre(stDestino), cnn)
            For Each stTabla As String In colTablas
                Ejecuta("DROP TABLE IF EXISTS " & Nombre(stDestino) & "." & Nombre(stTabla), cnn)
                Ejecuta("RENAME TABLE " & Nombre(stOrigen) & "." & Nombre(stTabla) & " TO " & Nombre(stDestino) & "." & Nombre(stTabla), cnn)
            Next
            Ejecuta("DROP DATABASE IF EXISTS " & Nombre(stOrigen), cnn)
            ActualizaRestauradas = True
        Catch ex As Exception
            TextoError = ex.Message
            If blAvisar Then
                Dim deMsg As New MsgBoxJL
                deMsg.Titulo = "Restauración"
                deMsg.Mensaje = ex.Message
                deMsg.Icono = MessageBoxIcon.Error
                deMsg.Mostrar()
            End If
            ActualizaRestauradas = False
        End Try
        objBdD.CerrarBdD(cnn)
    End Function

    Private Sub Ejecuta(ByVal stSQL As String, ByVal cnn As OdbcConnection)
        Dim cmd As New OdbcCommand(stSQL, cnn)
        cmd.ExecuteNonQuery()
    End Sub

    Private Function Nombre(ByVal stIdentificador As String) As String
        Return "`" & Replace(stIdentificador, "`", "``") & "`"
    End Function
End Class
