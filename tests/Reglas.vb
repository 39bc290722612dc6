Imports System.Data.Odbc
Imports System.IO
Imports OrdenesPdeBolsos

''' <summary>
''' The rules beneath the program's screens: the data layer, the ini, the message boxes, the keys of the fields,
''' the windows' places, and the login with its access file.
''' </summary>
Public Class Reglas
    ''' <summary>
    ''' The access file sits at the root. Tests pass its bare name with "/" as folder and delete it
    ''' in Finally.
    ''' </summary>
    Private Const ArchivoAcceso As String = "/AccesoTraspasosBraleFen.ing"

    <Fact>
    Public Sub LaCapaDeDatosDejaElPrimerRenglonYGuardaLosValoresComoSon()
        ' The database is dropped and created again, so every run starts with no tables.
        Ejecutar("DROP DATABASE IF EXISTS pruebasreglas")
        Ejecutar("CREATE DATABASE pruebasreglas")
        Dim deBdD As New pelmeDex.BasesDD With {.cUsuario = "bolsos", .cPassword = "bolsos", .cMiBase = "pruebasreglas"}
        Dim cnn As OdbcConnection = Nothing
        ' AbrirBdD fills the connection passed by reference, and the calls below use it.
        Assert.True(deBdD.AbrirBdD(cnn))
        Dim deTablas As New pelmeDex.AuxiliarTablas
        deTablas.IniciarTabla("notas", deBdD)
        deTablas.DefinirCampo("Id", "INTEGER NOT NULL AUTO_INCREMENT", Nothing)
        deTablas.DefinirCampo("Texto", "VARCHAR(40)", "''")
        ' A field given without a type adds a table clause, here the primary key.
        deTablas.DefinirCampo("PRIMARY KEY (Id)", Nothing, Nothing)
        Assert.True(deTablas.FinalizarTabla(deBdD))
        ' The first text holds a quote, a backslash and non-ASCII marks, which must come back
        ' unchanged.
        For Each stTexto As String In New String() {"O'Brien \ «uno»", "dos"}
            deBdD.AgregaCampo("Texto", stTexto, "'")
            Assert.True(deBdD.AgregarRegistro(cnn, "notas"))
        Next
        Assert.Equal(2, deBdD.LastId(cnn, "notas", "Id"))
        ' The field list starts afresh: an expression, then an update of the first row.
        deBdD.AgregaCampo("Texto", "CONCAT('tres', '!')", Nothing)
        deBdD.ActualizarRegistro(cnn, "notas", "Id = 2")

        Dim dr As OdbcDataReader = Nothing
        ' AbrirConsulta leaves the reader on the first row already, so dr(0) works before any
        ' Read, and Read moves to the second row.
        Assert.True(deBdD.AbrirConsulta(dr, cnn, "notas ORDER BY Id", "Texto"))
        Assert.Equal("O'Brien \ «uno»", dr(0))
        Assert.True(dr.Read())
        Assert.Equal("tres!", dr(0))
        ' A query with no rows and one on a missing table both return False instead of throwing.
        Assert.False(deBdD.AbrirConsulta(dr, cnn, "notas WHERE Id = 9"))
        Assert.False(deBdD.AbrirConsulta(dr, cnn, "tabla_que_no_existe"))

        ' Settings: added once, typed by Tipo, Nothing when missing.
        deTablas.IniciarTabla("configuracion", deBdD)
        deTablas.DefinirCampo("Dato", "VARCHAR(20) NOT NULL PRIMARY KEY", Nothing)
        deTablas.DefinirCampo("Contenido", "VARCHAR(100)", Nothing)
        deTablas.DefinirCampo("Tipo", "CHAR(1)", "'C'")
        deTablas.DefinirCampo("Comentario", "VARCHAR(70)", Nothing)
        deTablas.FinalizarTabla(deBdD)
        deBdD.IniciaDato("Fondo", "Silver", "R", "", cnn, "configuracion")
        ' A second IniciaDato for the same Dato doesn't overwrite it, so Fondo stays Silver.
        deBdD.IniciaDato("Fondo", "Red", "R", "", cnn, "configuracion")
        deBdD.IniciaDato("Boton", "192, 255, 192", "R", "", cnn, "configuracion")
        deBdD.IniciaDato("Grosor", "1.5", "N", "", cnn, "configuracion")
        deBdD.IniciaDato("Serie", "A", "C", "", cnn, "configuracion")
        ' Tipo R is read as a Color, from a name or from "r, g, b". Tipo N is read as a Single and
        ' Tipo C as text.
        Assert.Equal(Color.Silver, CType(deBdD.LeeDato("Fondo", cnn, "configuracion"), Color))
        Assert.Equal(Color.FromArgb(192, 255, 192), CType(deBdD.LeeDato("Boton", cnn, "configuracion"), Color))
        Assert.Equal(1.5!, CType(deBdD.LeeDato("Grosor", cnn, "configuracion"), Single))
        Assert.Equal("A", deBdD.LeeDato("Serie", cnn, "configuracion"))
        ' With the last argument False, a missing Dato gives Nothing.
        Assert.Null(deBdD.LeeDato("NoEsta", cnn, "configuracion", False))
        deBdD.CerrarBdD(cnn)
        Ejecutar("DROP DATABASE pruebasreglas")
    End Sub

    <Fact>
    Public Sub ElIniDaElValorPorDefectoYGuardaLoDemas()
        Dim stIni As String = Path.Combine(Path.GetTempPath(), "reglas.ini")
        ' The file is written again on each run, so values written by an earlier run don't carry
        ' over.
        File.WriteAllText(stIni, "[Conexión]" & vbLf & "Servidor=localhost" & vbLf & vbLf & "[Otra]" & vbLf & "Clave=1" & vbLf)
        Dim deIni As New pelmeDex.DeINIs
        ' The key is missing, so the default "N" comes back.
        Assert.Equal("N", deIni.LeerInicialesDelIni("Conexión", "ODBC «PZP - Otros»", "N", stIni))
        deIni.EscribeIni("Conexión", "ODBC «PZP - Otros»", "S", stIni)
        deIni.EscribeIni("Nueva sección", "Columna 2", "120", stIni)
        ' The section and key are written in lower case here, yet the value is found, so the
        ' lookup ignores case.
        Assert.Equal("S", deIni.LeerInicialesDelIni("conexión", "odbc «pzp - otros»", "N", stIni))
        Assert.Equal("localhost", deIni.LeeIni("Conexión", "Servidor", stIni))
        Assert.Equal("1", deIni.LeeIni("Otra", "Clave", stIni))
        Assert.Equal("120", deIni.LeeIni("Nueva sección", "Columna 2", stIni))
        ' A key that exists only in another section reads as an empty string.
        Assert.Equal("", deIni.LeeIni("Otra", "Servidor", stIni))
    End Sub

    <Fact>
    Public Sub LasPreguntasResponden()
        Programa.Sesion()
        ' Answers left over from earlier tests are dropped, so the three queued next are used in
        ' order.
        OlvidarRespuestas()
        Dim blRespuestas As New List(Of Boolean)
        ResponderMensaje("Pregunta", "&Sí")
        ResponderMensaje("Pregunta", "&No")
        ' The three answers meet the three questions in turn: Sí gives True, No gives False and
        ' Escape gives False.
        Responder(Function(f) f.Text = "Pregunta", Sub(f) Invocar(f, "OnKeyDown", New KeyEventArgs(Keys.Escape)))
        EnUI(Sub()
                 For inI As Integer = 1 To 3
                     blRespuestas.Add(Modulo.SiOno("¿Seguimos?", "Pregunta"))
                 Next
             End Sub)
        Assert.Equal(New Boolean() {True, False, False}, blRespuestas.ToArray)
        ' A timed notice closes itself, nobody answering it.
        Dim dtInicio As Date = Now
        ' The last argument is the number of seconds before the notice closes, and 0.9 to 3.5
        ' seconds are allowed.
        EnUI(Sub() Modulo.jlMsgBox("Aviso con tiempo", "Aviso", Nothing, MessageBoxIcon.Information, 1))
        Assert.InRange((Now - dtInicio).TotalSeconds, 0.9, 3.5)
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub

    <Fact>
    Public Sub LosCamposAvanzanConEnterYLasFlechasYLaPlantillaDaMayusculas()
        Programa.Sesion()
        OlvidarRespuestas()
        Dim stTecleado As String = Nothing, stFocos As New List(Of String)
        Responder(Function(f) f.Name = "frmAutoriz",
                  Sub(f)
                      Dim frmAut As frmAutoriz = CType(f, frmAutoriz)
                      ' Returns KeyChar after the handler ran, so any change the handler makes
                      ' shows: "p", "é", "7" give "PÉ7".
                      Dim Tecla As Func(Of Char, Char) = Function(chTecla)
                                                             Dim e As New KeyPressEventArgs(chTecla)
                                                             Invocar(frmAut, "txtUsuario_KeyPress", frmAut.txtUsuario, e)
                                                             Return e.KeyChar
                                                         End Function
                      frmAut.ActiveControl = frmAut.txtUsuario
                      stTecleado = Tecla("p"c) & Tecla("é"c) & Tecla("7"c)
                      ' Enter moves focus to txtPassword, Up moves it back and Down moves it
                      ' forward again.
                      Tecla(ChrW(13))
                      stFocos.Add(frmAut.ActiveControl.Name)
                      Invocar(frmAut, "txtPassword_KeyDown", frmAut.txtPassword, New KeyEventArgs(Keys.Up))
                      stFocos.Add(frmAut.ActiveControl.Name)
                      Invocar(frmAut, "txtUsuario_KeyDown", frmAut.txtUsuario, New KeyEventArgs(Keys.Down))
                      stFocos.Add(frmAut.ActiveControl.Name)
                      Pulsar(frmAut.btnCancelar)
                  End Sub)
        EnUI(Sub()
                 ' Position 15 of Modulos is set to "N" for this call, so that the authorisation
                 ' window opens. Finally restores "S" and enables the dashboard whatever the call
                 ' left.
                 pbUsers.Modulos = pbUsers.Modulos.Remove(15, 1).Insert(15, "N")
                 Try
                     Modulo.AutorizacionVenta(Formas.MenuDashBoard)
                 Finally
                     pbUsers.Modulos = pbUsers.Modulos.Remove(15, 1).Insert(15, "S")
                     Formas.MenuDashBoard.Enabled = True
                 End Try
             End Sub)
        Assert.Equal("PÉ7", stTecleado)
        Assert.Equal(New String() {"txtPassword", "txtUsuario", "txtPassword"}, stFocos.ToArray)
    End Sub

    <Fact>
    Public Sub UnDialogoAbreDondeSeCerro()
        Programa.Sesion()
        OlvidarRespuestas()
        Dim ptLugar As Point
        ' The first opening moves the dialog to (123, 77) and closes it. The second records where
        ' it opened.
        Responder(Function(f) f.Name = "frmRespaldo", Sub(f)
                                                          f.Location = New Point(123, 77)
                                                          f.Close()
                                                      End Sub)
        Responder(Function(f) f.Name = "frmRespaldo", Sub(f)
                                                          ptLugar = f.Location
                                                          f.Close()
                                                      End Sub)
        ' If the Respaldo button doesn't become visible within 1 second, RespaldoRestauracion is
        ' pressed to show it.
        If Not EsperarQue(Function() Buscar(Formas.MenuDashBoard, Function(c) c.Name = "Respaldo").Visible, 1) Then PulsarMenu("RespaldoRestauracion")
        PulsarMenu("Respaldo")
        PulsarMenu("Respaldo")
        Assert.Equal(New Point(123, 77), ptLugar)
    End Sub

    <Fact>
    Public Sub ElIngresoAvisaLaContraseñaMalYElArchivoDeAccesoVencido()
        Programa.Sesion()
        ' Sesion and then Cerrar make sure the files are prepared and no Main is running, whatever
        ' the earlier tests left.
        Programa.Cerrar()
        OlvidarRespuestas()
        Dim deAU As New pelmeDex.AuxiliarUsuarios
        Modulo.AsignaCodecs(deAU)
        Try
            ' A wrong password is told and asked again.
            Ingresar("ADMIN", "OTRA")
            ResponderMensaje("Acceso denegado")
            Assert.True(Arrancar(), AvisosVistos())
            Assert.Contains("La contraseña es incorrecta", AvisosVistos())
            Programa.Cerrar()

            ' An access file about to expire logs in and warns; an expired one is not used.
            OlvidarRespuestas()
            ' The file expires in two days. Arrancar(Nothing) queues no login, so only the file
            ' can log in.
            deAU.CrearAccesoElectronico(Path.GetFileName(ArchivoAcceso), "/", "ADMIN", "ADMIN", Today.AddDays(2))
            ResponderMensaje("Atención")
            Assert.True(Arrancar(Nothing), AvisosVistos())
            ' Whole days from now: 1 or 2, by the hour.
            Assert.Matches("Su archivo de acceso electrónico vence en [12] día\(s\)", AvisosVistos())
            Programa.Cerrar()
            deAU.CrearAccesoElectronico(Path.GetFileName(ArchivoAcceso), "/", "ADMIN", "ADMIN", Today.AddDays(-1))
            Dim stUsuario As String = Nothing, stPassword As String = Nothing, stVence As String = Nothing, stMarca As String = Nothing
            ' An expired file gives 2 here.
            Assert.Equal(2, CInt(deAU.AccesoElectronico(Path.GetFileName(ArchivoAcceso), stUsuario, stPassword, stVence, stMarca)))
            OlvidarRespuestas()
            ' The expired file is not used, so the default login through the window is needed to
            ' reach the dashboard.
            Assert.True(Arrancar(), AvisosVistos())
            Assert.Contains("Contraseña:", AvisosVistos())
        Finally
            File.Delete(ArchivoAcceso)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the program as its own process, logged in by an access file; True when it ended by
    ''' itself within the time given.
    ''' </summary>
    Private Function ArrancarAparte(ByVal inSegundos As Integer) As Boolean
        ' Runs under mono from the program folder, so the process reads the same ini. If it is
        ' still running after the time given, it is killed.
        Dim prPrograma As Process = Process.Start(New ProcessStartInfo("mono", "OrdenesPdeBolsos.exe") With {.UseShellExecute = False, .WorkingDirectory = RutaPrograma})
        If prPrograma.WaitForExit(inSegundos * 1000) Then Return True
        prPrograma.Kill()
        Return False
    End Function

    <Fact>
    Public Sub UnInactivoOUnArchivoDeOtraGeneracionNoEntran()
        Programa.Sesion()
        Dim deAU As New pelmeDex.AuxiliarUsuarios
        Modulo.AsignaCodecs(deAU)
        Try
            ' Inactive: the program says so for a few seconds and ends.
            Dim inInactivo As Integer = CrearUsuario("INACTIVO", "I1", "NS")
            Dim stMarca As String = deAU.CrearAccesoElectronico(Path.GetFileName(ArchivoAcceso), "/", "INACTIVO", "I1", Today.AddMonths(1))
            ' MasDatos gets the mark returned for this file, so file and user agree and only the
            ' inactive state stops the login. The program must end by itself within 40 seconds
            ' without registering a connection.
            Ejecutar("UPDATE bddtraspasos.usuarios SET MasDatos = " & deAU.EscribeMasDatos(stMarca) & " WHERE Id = ?", inInactivo)
            Assert.True(ArrancarAparte(40))
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM bddtraspasos.usuariosconectados WHERE Usuario = 'INACTIVO'")))

            ' Active, but the access file is of an earlier generation: it waits on its message.
            Dim inActivo As Integer = CrearUsuario("ACTIVO", "A1", "NN")
            deAU.CrearAccesoElectronico(Path.GetFileName(ArchivoAcceso), "/", "ACTIVO", "A1", Today.AddMonths(1))
            ' A different mark in MasDatos makes the file a mismatch. The program is still running
            ' after 15 seconds, so it is killed, and no connection is left.
            Ejecutar("UPDATE bddtraspasos.usuarios SET MasDatos = " & deAU.EscribeMasDatos("OTRAMARC") & " WHERE Id = ?", inActivo)
            Assert.False(ArrancarAparte(15))
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM bddtraspasos.usuariosconectados WHERE Usuario = 'ACTIVO'")))
        Finally
            File.Delete(ArchivoAcceso)
        End Try
    End Sub
End Class
