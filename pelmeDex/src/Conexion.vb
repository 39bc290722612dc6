Imports System.Data.Odbc
Imports Microsoft.Win32

''' <summary>
''' Connecting to the server, asking for the user, recording who is connected, and the ODBC data
''' sources that the reports use. Conectar shows a splash window whose label (EtiquetaSplash)
''' reports progress until PedirUsuario closes it.
''' </summary>
Public Class Conexion
    Public NombrePrograma As String = Space(0)
    ''' <summary>
    ''' An image file shown in the splash and login windows when it exists.
    ''' </summary>
    Public Logotipo As String = Space(0)

    Private Const SeccionIni As String = "Conexión"
    Private frmSplash As Form
    Private lblSplash As Label

    Public ReadOnly Property EtiquetaSplash() As Label
        Get
            Return lblSplash
        End Get
    End Property

#Region "Conexión"
    ''' <summary>
    ''' Reads the server, port, user and password from the ini ([Conexión] Servidor, Puerto,
    ''' Usuario, Contraseña) into objBdD, shows the splash and creates objBdD.cMiBase when it is
    ''' missing. False, with the reason shown, when the server does not answer.
    ''' </summary>
    Public Function Conectar(ByVal objBdD As BasesDD, ByVal stArchivoINI As String) As Boolean
        Dim deIni As New DeINIs
        Dim cnn As OdbcConnection = Nothing
        objBdD.cRuta = deIni.LeerInicialesDelIni(SeccionIni, "Servidor", "localhost", stArchivoINI)
        objBdD.cPuerto = CInt(Val(deIni.LeerInicialesDelIni(SeccionIni, "Puerto", "0", stArchivoINI)))
        objBdD.cUsuario = deIni.LeeIni(SeccionIni, "Usuario", stArchivoINI)
        objBdD.cPassword = deIni.LeeIni(SeccionIni, "Contraseña", stArchivoINI)

        MostrarSplash()
        lblSplash.Text = "Conectando con el servidor " & objBdD.cRuta & "..."
        Application.DoEvents()
        Try
            cnn = New OdbcConnection(objBdD.CadenaConexion(objBdD, Space(0)))
            cnn.Open()
            Dim cmd As New OdbcCommand("CREATE DATABASE IF NOT EXISTS `" & Replace(objBdD.cMiBase, "`", "``") & "` DEFAULT CHARACTER SET utf8mb4", cnn)
            cmd.ExecuteNonQuery()
            Conectar = True
        Catch ex As Exception
            Conectar = False
            Avisar("No fue posible conectar con el servidor «" & objBdD.cRuta & "», ni crear la base de datos «" & objBdD.cMiBase & "»:" & vbNewLine & ex.Message)
        End Try
        objBdD.CerrarBdD(cnn)
        If Not Conectar Then CerrarSplash()
    End Function

    Private Sub Avisar(ByVal stMensaje As String)
        Dim deMsg As New MsgBoxJL
        deMsg.Titulo = NombrePrograma
        deMsg.Mensaje = stMensaje
        deMsg.Icono = MessageBoxIcon.Error
        deMsg.Mostrar()
    End Sub

    Private Sub PonerLogotipo(ByVal frmVentana As Form, ByVal rcLugar As Rectangle)
        If Logotipo = Space(0) OrElse Not IO.File.Exists(Logotipo) Then Exit Sub
        Try
            Dim picLogo As New PictureBox With {.Bounds = rcLugar, .SizeMode = PictureBoxSizeMode.Zoom, .BackColor = Color.Transparent}
            Using imgArchivo As Image = Image.FromFile(Logotipo)
                picLogo.Image = New Bitmap(imgArchivo)
            End Using
            frmVentana.Controls.Add(picLogo)
        Catch ex As Exception
            Debug.WriteLine(Logotipo & ": " & ex.Message)
        End Try
    End Sub

    Private Sub MostrarSplash()
        frmSplash = New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.CenterScreen,
                                   .Size = New Size(480, 220), .BackColor = Color.SteelBlue, .ShowInTaskbar = True, .Text = NombrePrograma}
        Dim lblNombre As New Label With {.Text = NombrePrograma, .ForeColor = Color.White, .AutoSize = False, .Bounds = New Rectangle(20, 20, 440, 50),
                                         .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold)}
        lblSplash = New Label With {.Text = Space(0), .ForeColor = Color.White, .AutoSize = False, .Bounds = New Rectangle(20, 170, 440, 30),
                                    .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font("Microsoft Sans Serif", 10)}
        frmSplash.Controls.Add(lblNombre)
        frmSplash.Controls.Add(lblSplash)
        PonerLogotipo(frmSplash, New Rectangle(190, 80, 100, 80))
        frmSplash.Show()
        frmSplash.Refresh()
    End Sub

    Private Sub CerrarSplash()
        If frmSplash IsNot Nothing AndAlso Not frmSplash.IsDisposed Then frmSplash.Close()
        frmSplash = Nothing
    End Sub
#End Region

#Region "Usuario"
    ''' <summary>
    ''' Checks the name and password against the users table and fills the caller's user structure
    ''' (late bound: Usuario, Nombre, Password, Modulos, IdUsuario, ColorFondo, FondoControles,
    ''' FormatoNormal, MasDatos). A name and password given (from the access file) are tried first
    ''' without asking; otherwise, or when they fail, the login window asks until a user gets in
    ''' (True) or Cancel is pressed (False).
    ''' </summary>
    Public Function PedirUsuario(ByVal objBdD As BasesDD, ByVal deAuxiliar As AuxiliarUsuarios, ByRef Usuario As Object, ByVal stNombre As String, ByVal stPassword As String) As Boolean
        CerrarSplash()
        If stNombre IsNot Nothing AndAlso stNombre <> Space(0) Then
            If ValidarUsuario(objBdD, deAuxiliar, Usuario, stNombre, stPassword) = Space(0) Then Return True
        End If
        Dim frmIngreso As New frmIngreso
        frmIngreso.lblPrograma.Text = NombrePrograma
        frmIngreso.Text = NombrePrograma
        PonerLogotipo(frmIngreso, New Rectangle(20, 45, 90, 70))
        Try
            Do
                frmIngreso.txtPassword.Clear()
                If frmIngreso.ShowDialog() <> DialogResult.OK Then Return False
                Dim stError As String = ValidarUsuario(objBdD, deAuxiliar, Usuario, frmIngreso.txtUsuario.Text, frmIngreso.txtPassword.Text)
                If stError = Space(0) Then Return True
                Dim deMsg As New MsgBoxJL
                deMsg.Titulo = "Acceso denegado"
                deMsg.Mensaje = stError
                deMsg.Icono = MessageBoxIcon.Warning
                deMsg.Mostrar()
            Loop
        Finally
            frmIngreso.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Empty when the user got in (and Usuario is filled), otherwise the reason.
    ''' </summary>
    Private Function ValidarUsuario(ByVal objBdD As BasesDD, ByVal deAuxiliar As AuxiliarUsuarios, ByRef Usuario As Object, ByVal stNombre As String, ByVal stPassword As String) As String
        Dim cnn As OdbcConnection = Nothing
        Dim dtRow As DataRow = Nothing
        If Not objBdD.AbrirBdD(cnn, objBdD) Then Return "No fue posible conectar con la base de datos"
        Dim blHay As Boolean = objBdD.AbrirDataRow(cnn, dtRow, "usuarios WHERE " & deAuxiliar.BusquedaUsuario(stNombre),
                                                   deAuxiliar.LeeUsuario & "," & deAuxiliar.LeeNombre & "," & deAuxiliar.LeePassword & "," &
                                                   deAuxiliar.LeeModulos & "," & deAuxiliar.LeeMasDatos & ",Id,ColorFondo,ColorFondoControles,FormatoNormal")
        objBdD.CerrarBdD(cnn)
        If Not blHay Then Return "El usuario «" & stNombre & "» no está registrado"
        If Texto(dtRow!Codigo).ToUpper <> Trim(If(stPassword, Space(0))).ToUpper Then Return "La contraseña es incorrecta"
        Usuario.Usuario = Texto(dtRow!Usuario)
        Usuario.Nombre = Texto(dtRow!Nombre)
        Usuario.Password = Texto(dtRow!Codigo)
        Usuario.Modulos = Texto(dtRow!Modulos)
        Usuario.MasDatos = Texto(dtRow!MasDatos)
        Usuario.IdUsuario = CInt(dtRow!Id)
        Usuario.ColorFondo = CInt(dtRow!ColorFondo)
        Usuario.FondoControles = CInt(dtRow!ColorFondoControles)
        Usuario.FormatoNormal = (CInt(dtRow!FormatoNormal) = 1)
        Return Space(0)
    End Function

    Private Function Texto(ByVal Valor As Object) As String
        Return If(IsDBNull(Valor), Space(0), CStr(Valor))
    End Function

    ''' <summary>
    ''' Records the user as connected (usuariosconectados) and answers the row's Id for
    ''' RegistraSalida.
    ''' </summary>
    Public Function RegistraIngreso(ByVal objBdD As BasesDD, ByVal cnn As OdbcConnection, ByVal stUsuario As String, ByVal stPlantillaFecha As String) As Integer
        Dim blAbri As Boolean = AbrirSiCerrada(objBdD, cnn)
        Dim cmd As New OdbcCommand("INSERT INTO usuariosconectados (Usuario, Conectado, FechaIngreso, HoraIngreso, Equipo, IP) VALUES (?, 1, ?, ?, ?, ?)", cnn)
        cmd.Parameters.AddWithValue("@Usuario", Left(If(stUsuario, Space(0)), 20))
        cmd.Parameters.AddWithValue("@Fecha", Format(Now, stPlantillaFecha))
        cmd.Parameters.AddWithValue("@Hora", Format(Now, "HH:mm"))
        cmd.Parameters.AddWithValue("@Equipo", Left(Environment.MachineName, 50))
        cmd.Parameters.AddWithValue("@IP", DireccionIP())
        cmd.ExecuteNonQuery()
        RegistraIngreso = objBdD.LastId(cnn, "usuariosconectados", "Id")
        If blAbri Then objBdD.CerrarBdD(cnn)
    End Function

    Public Sub RegistraSalida(ByVal objBdD As BasesDD, ByVal cnn As OdbcConnection, ByVal inId As Integer, ByVal stPlantillaFecha As String)
        Dim blAbri As Boolean = AbrirSiCerrada(objBdD, cnn)
        Dim cmd As New OdbcCommand("UPDATE usuariosconectados SET Conectado = 0, FechaSalida = ?, HoraSalida = ? WHERE Id = ?", cnn)
        cmd.Parameters.AddWithValue("@Fecha", Format(Now, stPlantillaFecha))
        cmd.Parameters.AddWithValue("@Hora", Format(Now, "HH:mm"))
        cmd.Parameters.AddWithValue("@Id", inId)
        cmd.ExecuteNonQuery()
        If blAbri Then objBdD.CerrarBdD(cnn)
    End Sub

    ''' <summary>
    ''' Opens a closed connection on objBdD's database; True when it had to be opened.
    ''' </summary>
    Private Function AbrirSiCerrada(ByVal objBdD As BasesDD, ByRef cnn As OdbcConnection) As Boolean
        If cnn IsNot Nothing AndAlso cnn.State = ConnectionState.Open Then Return False
        Return objBdD.AbrirBdD(cnn, objBdD)
    End Function

    Private Function DireccionIP() As String
        Try
            For Each ipDireccion As Net.IPAddress In Net.Dns.GetHostAddresses(Net.Dns.GetHostName())
                If ipDireccion.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then Return ipDireccion.ToString
            Next
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try
        Return Space(0)
    End Function
#End Region

#Region "Orígenes de datos ODBC"
    ''' <summary>
    ''' Writes the data source of objBdD (driver, server, port, database, user, password) under
    ''' the registry key stRuta of the current user.
    ''' </summary>
    Public Sub GuardaEnODBCs(ByVal objBdD As BasesDD, ByVal stRuta As String)
        Using rkOrigen As RegistryKey = Registry.CurrentUser.CreateSubKey(stRuta)
            rkOrigen.SetValue("Driver", BasesDD.DriverODBC)
            rkOrigen.SetValue("Server", objBdD.Servidor)
            rkOrigen.SetValue("Port", objBdD.cPuerto.ToString)
            rkOrigen.SetValue("Database", objBdD.cMiBase)
            rkOrigen.SetValue("User", objBdD.cUsuario)
            rkOrigen.SetValue("Password", objBdD.cPassword)
        End Using
    End Sub

    ''' <summary>
    ''' The data source stNombre, listed among the user's ODBC data sources.
    ''' </summary>
    Public Sub CrearODBCparaPZ(ByVal stNombre As String, ByVal objBdD As BasesDD)
        GuardaEnODBCs(objBdD, "Software\ODBC\ODBC.INI\" & stNombre)
        Using rkOrigenes As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\ODBC\ODBC.INI\ODBC Data Sources")
            rkOrigenes.SetValue(stNombre, BasesDD.DriverODBC)
        End Using
    End Sub
#End Region
End Class
