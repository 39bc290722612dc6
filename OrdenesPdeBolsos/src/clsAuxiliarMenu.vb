Imports pelmeDex

Public Class clsAuxiliarMenu


    Private Sub AbreVentanaHija(ByVal frmVentana As System.Windows.Forms.Form)

        Try
            frmVentana.MdiParent = MenuDashBoard
            frmVentana.BringToFront()
            frmVentana.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub AbrirFormulario(ByVal Formulario As System.Windows.Forms.Form)

        If Formulario.Visible = False Then
            Formulario.TopLevel = False
            Formulario.Dock = DockStyle.Fill
            Formulario.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Formulario.BackColor = System.Drawing.ColorTranslator.FromWin32(pbUsers.ColorFondo)
            MenuDashBoard.pnlFormulario.Controls.Add(Formulario)
        End If

        Formulario.WindowState = FormWindowState.Normal
        Formulario.BringToFront()
        Formulario.Show()

    End Sub

    Public Sub CrearBotones(ByVal ElDashBoard As pelmeDex.DashBoard)

        '--Propiedades
        ElDashBoard.AltoBoton = 40
        ElDashBoard.MouseOverBackColor = MenuDashBoard.pctLogo.BackColor
        ElDashBoard.ColorFondo = Color.Transparent
        ElDashBoard.ColorLetras = Color.Black
        ElDashBoard.EspaciosAntesDelTexto = 10
        ElDashBoard.Font = New Font("Microsoft Sans Serif", 10)
        ElDashBoard.FormularioDB = MenuDashBoard
        ElDashBoard.ListaDeImagenes = MenuDashBoard.ImageList1
        ElDashBoard.Margen = 20
        ElDashBoard.ObjetoDeProcedimientos = Me
        ElDashBoard.PanelLogo = "pnlLogo"
        ElDashBoard.PanelMenu = "pnlPrincipal"
        ElDashBoard.PanelPrincipal = "panelCompleto"
        ElDashBoard.PaddingIzquierdo = 25
        ElDashBoard.SeparacionBotones = 5

        '-- Creando los botones
        ElDashBoard.CrearBoton(Accede(1, False), "Catálogos...", "Catalogos", True, 0, Nothing)

        ElDashBoard.CrearBoton(Accede(3, False), "Usuarios", "CatUsuarios", False, 1, "CatalogoUsuarios")

        ElDashBoard.CrearBoton(Accede(14, False), "Encargados", "Encargados", True, 13, "Encargados")
        ElDashBoard.CrearBoton(Accede(15, False), "Traspasos", "Traspasos", True, 10, "Traspasos")


        ElDashBoard.CrearBoton(Accede(10, False), "Respaldo/restauración", "RespaldoRestauracion", True, 5, Nothing)

        ElDashBoard.CrearBoton(Accede(11, False), "Respaldo", "Respaldo", False, 6, "Respaldo")
        ElDashBoard.CrearBoton(Accede(12, False), "Restauración", "Restauracion", False, 7, "Restauracion")

        ElDashBoard.CrearBoton(Accede(13, False), "Configuración", "Configuracion", True, 8, "Configuracion")

        ElDashBoard.CrearBoton(True, "Cambio de usuario", "CambioUsuario", True, 9, "CambioUsuario")

        ElDashBoard.CrearBoton(True, "Salir del programa", "Salida", True, 3, "Salir")

    End Sub

    Public Sub CrearODBC()
        '--Crear el nombre del file DSn
        Dim Conector As New Conexion

        Conector.CrearODBCparaPZ("PZP - Otros", deBdD)

        Conector = Nothing
    End Sub

    Public Sub CambioUsuario(ByVal NombreBoton As String)

        '--Para hacer cambio de usuario
        Dim blAcceso As Boolean
        Dim AuxUser As New AuxiliarUsuarios
        Dim DeConex As New Conexion
        Dim RutaActual As String = My.Application.Info.DirectoryPath
        Dim oldUser As SuModulo.Usuarios = pbUsers

        If Right(RutaActual, 1) <> "\" Then RutaActual = RutaActual & "\"

        AsignaCodecs(AuxUser)
        DeConex.NombrePrograma = My.Application.Info.ProductName
        DeConex.Logotipo = RutaActual & "Logo2.jpg"

        Do
            blAcceso = DeConex.PedirUsuario(deBdD, AuxUser, pbUsers, Nothing, Nothing)
            If blAcceso Then
                If pbUsers.IdUsuario > 1 And Accede(2, False) Then 'Que no esté autorizado
                    blAcceso = False
                    jlMsgBox("¡El usuario indicado está inactivo!" & _
                             vbNewLine & vbNewLine & _
                             "Lamentamos los inconvenientes", "Acceso denegado", Nothing, Windows.Forms.MessageBoxIcon.Error, 0, 1, 2, True)
                End If
            Else
                pbUsers = oldUser
                Exit Do
            End If

            If blAcceso Then
                With MenuDashBoard
                    .ToolStripStatusLabel1.Text = pbUsers.Usuario
                    .ToolStripStatusLabel2.Text = pbUsers.Nombre

                    .prDashBoard.BorrarBotones()
                    CrearBotones(MenuDashBoard.prDashBoard)

                    DeConex.RegistraSalida(deBdD, cApp.cnnBdD, MenuDashBoard.prIdIngreso, cApp.cPlantillaFecha)
                    MenuDashBoard.prIdIngreso = DeConex.RegistraIngreso(deBdD, cApp.cnnBdD, pbUsers.Usuario, cApp.cPlantillaFecha)
                End With

                ' Escapar del ciclo.
                Exit Do
            End If
        Loop

        AuxUser = Nothing
    End Sub

    Public Sub CatalogoUsuarios(ByVal NombreBoton As String)

        AbrirFormulario(abcUsuarios)

    End Sub

    Public Sub Configuracion(ByVal NombreBoton As String)

        AbrirFormulario(frmConfiguracion)

    End Sub

    Public Sub Encargados(ByVal NombreBoton As String)

        AbrirFormulario(frmEncargados)

    End Sub

    Public Sub Traspasos(ByVal NombreBoton As String)

        AbrirFormulario(frmTraspaso)

    End Sub

    Public Sub Respaldo(ByVal NombreBoton As String)

        frmRespaldo.ShowDialog(MenuDashBoard)

    End Sub

    Public Sub Restauracion(ByVal NombreBoton As String)

        frmRestauracion.ShowDialog(MenuDashBoard)

    End Sub

    Public Sub Salir(ByVal NombreBoton As String)

        End

    End Sub

    Public Sub TimerTick(ByRef tmrCrysRep As Timer)

        '-- Revisar el file de Auxiliar.mdb para ver si se cambió el registro de la última hora de actualización con la hora del archivo
        '-- También revisar si hay algún file de Auxiliar.mdb sin borrar

        Dim laPosicion As Integer, lasProcesas() As Process
        Dim elFile, QTimeStamp As String
        Dim DeArchivo As New Archivos
        Dim TimeStampFormat As String = "yyyyMMddHHmmss"

        tmrCrysRep.Enabled = False  '-- Desabilitar el tmrCrysRep

        ' -- Revisar si hay procesos del CrystalReports
        lasProcesas = Process.GetProcessesByName("crw32")

        If tmrCrysRep.Tag <> Space(0) Then
            ' -- Saber si hay algún dato para checar el Auxiliar.mdb, en este caso, el Tag del Timer
            Do
                ' -- Buscar el tabulador entre Nombre del Archivo y el Time stamp
                laPosicion = InStr(tmrCrysRep.Tag, vbTab)
                If laPosicion <> 0 Then Exit Do

                '-- Truco para que el Timestamp (hh:mm:ss:tt) sea el mismo que en el archivo generado
                tmrCrysRep.Tag = tmrCrysRep.Tag & vbTab & Format(FileDateTime(tmrCrysRep.Tag), TimeStampFormat)

            Loop

            elFile = vbLeft(tmrCrysRep.Tag, laPosicion - 1)
            QTimeStamp = Mid(tmrCrysRep.Tag, laPosicion + 1)

            If lasProcesas.Count > 0 Then
                ' -- Hay alguna Proceso del CrystalReports, revisar si la actualización de la Auxiliar.mdb ya se hizo

                If Format(FileDateTime(elFile), TimeStampFormat) <> QTimeStamp Then
                    ' -- El file de Auxiliar.mdb no se ha actualizado, actualizarlo
                    If AbrirBdD(True, False) Then
                        Dim tbArchivosVarios As Odbc.OdbcDataReader = Nothing
                        Dim nomArchivo As String = elFile
                        Dim tmFormat As String = cApp.cPlantillaFecha & " HH:mm:ss"
                        Dim Actualizado As String = Format(FileDateTime(elFile), tmFormat)

                        ' -- Tomando sólo el nombre del archivo ..\..\..\nombrearchivo.mdb
                        laPosicion = InStrRev(nomArchivo, "\")
                        If laPosicion > 0 Then nomArchivo = Mid(nomArchivo, laPosicion + 1)
                        nomArchivo = Replace(nomArchivo, "'", "''")

                        ' -- Primero, buscar el archivo de Auxiliar.mdb en la BdD
                        If AbrirConsulta(tbArchivosVarios, "archivosvarios WHERE NombreArchivo = '" & nomArchivo & "' LIMIT 1", "*", False) Then

                            ' -- Poner el registro a modificar
                            deBdD.AddNewEdit()

                            ' -- Actualizar la fecha de Actualización
                            deBdD.AgregaCampo("Actualizado", Actualizado, "'")
                            deBdD.ActualizarRegistro(cApp.cnnBdD, "archivosvarios", "NombreArchivo = '" & nomArchivo & "'")

                            ' -- Actualizar el contenido del archivo
                            deBdD.ActualizarDocumento(cApp.cnnBdD, "archivosvarios", "Archivo", "NombreArchivo = '" & nomArchivo & "'", elFile)

                            ' -- Actualizando el Tag del Timer, para retener el Timestamp
                            tmrCrysRep.Tag = elFile & vbTab & Format(FileDateTime(elFile), TimeStampFormat)
                        End If
                    End If

                End If

                ' -- Dejar el tmrCrysRep en estado Enable
                tmrCrysRep.Enabled = True

            Else
                ' -- Borrar el archivo generado por Crystal Reports
                DeArchivo.BorrarArchivo(elFile)

                ' -- Obtener el nombre del archivo auxiliar
                laPosicion = InStrRev(elFile, "\")

                If laPosicion > 0 Then
                    elFile = vbLeft(elFile, laPosicion) & "Auxiliar.mdb"
                    DeArchivo.BorrarArchivo(elFile)

                End If

                ' -- Finalmente, limpiar el Tag y dejar el tmrCyrRep desabilitado
                tmrCrysRep.Tag = Space(0)

            End If

        End If

    End Sub

End Class
