' Runs the application's main dashboard window. On load it records the user's session entry, reads
' colours from the database, uploads pending files, applies the theme, builds the menu buttons and
' checks the plugin licence. The application ends at once if that licence check fails. On first
' activation it checks the report engine runtime files and reinstalls them from a database table
' when needed. On close it records the session exit with the id kept from load, while the
' remaining handlers toggle a window list, open the on-screen keyboard and paint gradients.
#Region "Option y imports"
Option Explicit On
Option Infer Off

#End Region

Public Class MenuDashBoard

#Region "Declaraciones"

    ''' <summary>
    ''' ANSI declaration: the API writes the Windows directory into the buffer and returns the
    ''' number of characters written, or zero on failure.
    ''' </summary>
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As  _
    Integer) As Integer


#End Region

    ''' <summary>
    ''' Starts True so that the first Activated event, and no later one, runs the report runtime
    ''' check.
    ''' </summary>
    Private blEntrando As Boolean = True
    ''' <summary>
    ''' Session id returned by RegistraIngreso at load and passed back to RegistraSalida when the
    ''' form closes, so the two records match.
    ''' </summary>
    Public prIdIngreso As Integer
    ''' <summary>
    ''' Shared instance: Load hands it to CrearBotones and btnMenu_Click calls MenuClick on the same
    ''' object.
    ''' </summary>
    Public prDashBoard As New pelmeDex.DashBoard

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnMinimizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub MenuDashBoard_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires on every focus return; clearing the flag first keeps the check to one
        ' run, after Load has finished and the form is visible.
        If blEntrando Then
            blEntrando = False
            CompruebaCrysRep()
        End If
    End Sub

    Private Sub DashBoard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the database first, then logs the exit against prIdIngreso from Load.
        CierraBdD()
        Dim Cnx As New pelmeDex.Conexion
        Cnx.RegistraSalida(deBdD, cApp.cnnBdD, prIdIngreso, cApp.cPlantillaFecha)
        Cnx = Nothing
    End Sub

    Private Sub DashBoard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Cnx As New pelmeDex.Conexion

        ' The returned id must be kept for FormClosing; it is the only link between entry and exit
        ' records.
        prIdIngreso = Cnx.RegistraIngreso(deBdD, cApp.cnnBdD, pbUsers.Usuario, cApp.cPlantillaFecha)
        Cnx = Nothing
        ' LeerConfig must come before the colour assignments below, because it fills cApp.Efec
        ' from the database.
        LeerConfig()
        VerQueSube()

        pnlPrincipal.BackColor = cApp.Efec.ColorFuerte
        pctLogo.BackColor = cApp.Efec.ColorFuerte
        BarraDeEstado.BackColor = cApp.Efec.ColorFuerte
        pnTitulo.BackColor = cApp.Efec.ColorFuerte
        pnlFormulario.BackColor = cApp.Efec.ColorSuave
        lblTitulo.Text = My.Application.Info.ProductName
        Dim Menu As New clsAuxiliarMenu
        Menu.CrearBotones(prDashBoard)

        ' Converts the panel colour to a Win32 integer colour value for pbUsers.
        pbUsers.ColorFondo = ColorTranslator.ToWin32(pnlFormulario.BackColor)
        Me.BackColor = cApp.Efec.ColorSuave

        ToolStripStatusLabel1.Text = pbUsers.Usuario
        ToolStripStatusLabel2.Text = pbUsers.Nombre
        ToolStripStatusLabel3.Text = "Vers. " & cApp.VersionPrograma
        ToolStripStatusLabel4.Text = deBdD.cRuta

        Dim Arch As New pelmeDex.Archivos
        ' The logo is optional; without Logo.jpg the picture box keeps only its background colour.
        If Arch.HayArchivo("Logo.jpg") Then
            pctLogo.Image = Image.FromFile("Logo.jpg")
        End If

        Dim DeIni As New pelmeDex.DeINIs
        ' An INI flag ("N" by default) makes the ODBC setup run once; writing "S" afterwards skips
        ' it on later starts.
        If DeIni.LeerInicialesDelIni("Conexión", "ODBC «PZP - Otros»", "N", cApp.cElINI) <> "S" Then
            Menu.CrearODBC()
            DeIni.EscribeIni("Conexión", "ODBC «PZP - Otros»", "S", cApp.cElINI)
        End If

        ' If the plugin is not authorised, End stops the whole process immediately, after
        ' PluginAutorizado has shown its message.
        If PluginAutorizado(86) Then
            ToolStripStatusLabel5.Text = "Lic. " & cApp.LicenciaPZ.ToString
        Else
            End
        End If

        Menu = Nothing
        DeIni = Nothing
    End Sub

    Private Sub LeerConfig()
        ' Reads each setting only if the database opens; otherwise cApp.Efec keeps whatever values
        ' it already held.
        If AbrirBdD(True) Then
            ' Each setting is looked up by key in the "configuracion" table and cast to Color;
            ' GrosorRaya is the one value cast to Single.
            cApp.Efec.ColorFuerte = CType(deBdD.LeeDato("ColorPrincipal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.ColorSuave = CType(deBdD.LeeDato("ColorSecundario", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.ColorRaya = CType(deBdD.LeeDato("ColorRaya", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.GrosorRaya = CType(deBdD.LeeDato("GrosorRaya", cApp.cnnBdD, "configuracion"), Single)
            '
            cApp.Efec.FondoNormal = CType(deBdD.LeeDato("FondoNormal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.EnGotFocus = CType(deBdD.LeeDato("EnGotFocus", cApp.cnnBdD, "configuracion"), Color)
            '
            cApp.Efec.MsgBxColorMensaje = CType(deBdD.LeeDato("MsgBColorMensaje", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.MsgBxDegradadoFinal = CType(deBdD.LeeDato("MsgBDegradadoFinal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.MsgBxDegradadoInicial = CType(deBdD.LeeDato("MsgBDegradadoInicial", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.MsgBxColorTitulo = CType(deBdD.LeeDato("MsgBColorTitulo", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.MsgBxLetrasTitulo = CType(deBdD.LeeDato("MsgBLetrasTitulo", cApp.cnnBdD, "configuracion"), Color)
            '
            ' Colores para los diferentes Botones
            '
            cApp.Efec.BtAcepNormal = CType(deBdD.LeeDato("BtAcepNormal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtAcepDown = CType(deBdD.LeeDato("BtAcepDown", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtAcepOver = CType(deBdD.LeeDato("BtAcepOver", cApp.cnnBdD, "configuracion"), Color)
            '
            cApp.Efec.BtBorrNormal = CType(deBdD.LeeDato("BtBorrNormal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtBorrDown = CType(deBdD.LeeDato("BtBorrDown", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtBorrOver = CType(deBdD.LeeDato("BtBorrOver", cApp.cnnBdD, "configuracion"), Color)
            '
            cApp.Efec.BtAccNormal = CType(deBdD.LeeDato("BtAccNormal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtAccDown = CType(deBdD.LeeDato("BtAccDown", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtAccOver = CType(deBdD.LeeDato("BtAccOver", cApp.cnnBdD, "configuracion"), Color)
            '
            ' Colores para salir, siguiente y cancelar
            '
            cApp.Efec.BtContNormal = CType(deBdD.LeeDato("BtContNormal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtContDown = CType(deBdD.LeeDato("BtContDown", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtContOver = CType(deBdD.LeeDato("BtContOver", cApp.cnnBdD, "configuracion"), Color)
            '
            cApp.Efec.BtGrabNormal = CType(deBdD.LeeDato("BtGrabNormal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtGrabDown = CType(deBdD.LeeDato("BtGrabDown", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.BtGrabOver = CType(deBdD.LeeDato("BtGrabOver", cApp.cnnBdD, "configuracion"), Color)
            '
            cApp.Efec.ClrSiDown = CType(deBdD.LeeDato("ClrSiDown", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.ClrSiNormal = CType(deBdD.LeeDato("ClrSiNormal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.ClrSiOver = CType(deBdD.LeeDato("ClrSiOver", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.ClrNoDown = CType(deBdD.LeeDato("ClrNoDown", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.ClrNoNormal = CType(deBdD.LeeDato("ClrNoNormal", cApp.cnnBdD, "configuracion"), Color)
            cApp.Efec.ClrNoOver = CType(deBdD.LeeDato("ClrNoOver", cApp.cnnBdD, "configuracion"), Color)
        End If
    End Sub

    Public Sub btnMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu.Click
        prDashBoard.MenuClick()
    End Sub

    Private Sub pnlPrincipal_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPrincipal.Paint
        ' Both panels share one gradient routine, so their shading stays consistent with the theme
        ' colours.
        DegradarObj(pnlPrincipal, e)
    End Sub

    Private Sub pnlLogo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLogo.Paint
        DegradarObj(pnlLogo, e)
    End Sub

    Private Sub DegradarObj(ByVal Objeto As Object, ByVal Evento As System.Windows.Forms.PaintEventArgs)
        Dim Efec As New pelmeDex.Efectos
        ' Horizontal gradient from the soft colour to the strong colour, drawn with the Graphics
        ' of the current paint event.
        Efec.Degradado(Objeto, Evento, cApp.Efec.ColorSuave, cApp.Efec.ColorFuerte, Drawing2D.LinearGradientMode.Horizontal)
    End Sub

    ''' <summary>
    ''' Uploads every file in the SubirArchivos folder under the program directory into the
    ''' archivosvarios table, then deletes it from disk.
    ''' </summary>
    Private Sub VerQueSube()
        Dim stRuta As String
        Dim Arch As String
        stRuta = My.Application.Info.DirectoryPath
        ' Ensures exactly one backslash before the folder name is appended.
        If vbRight(stRuta, 1) <> "\" Then
            stRuta = stRuta & "\"
        End If
        stRuta = stRuta & "SubirArchivos\"
        '
        If AbrirBdD(True) Then
            ' Dir with a pattern starts the listing; each later Dir() call returns the next name,
            ' and an empty result ends the loop.
            Arch = Dir(stRuta & "*.*", vbNormal)
            Do While Arch <> Space(0)
                Dim NuevoORepla As Boolean
                Dim vDR As Odbc.OdbcDataReader
                Dim sArch As String
                sArch = stRuta & Arch
                ' Doubles single quotes so a name such as O'Brien.txt stays inside the quoted
                ' literal of the WHERE clause.
                Dim ArchSQL As String = Replace(Arch, "'", "''")
                Dim tmFormat As String = cApp.cPlantillaFecha & " HH:mm:ss"
                ' The file's modification time is formatted with the application's date template
                ' plus time, matching how Actualizado is stored.
                Dim Fch As String = Format(FileDateTime(sArch), tmFormat)
                vDR = Nothing
                NuevoORepla = False
                ' When no row matches, a new row is inserted with the name and timestamp, and the
                ' content is stored below.
                If Not AbrirConsulta(vDR, "archivosvarios WHERE NombreArchivo = '" & ArchSQL & "' LIMIT 1") Then
                    NuevoORepla = True
                    deBdD.AddNewEdit()
                    deBdD.AgregaCampo("NombreArchivo", Arch, "'")
                    deBdD.AgregaCampo("Actualizado", Fch, "'")
                    deBdD.AgregarRegistro(cApp.cnnBdD, "archivosvarios")
                ElseIf vDR("Actualizado") < Fch Then
                    deBdD.AddNewEdit()
                    deBdD.AgregaCampo("Actualizado", Fch, "'")
                    deBdD.ActualizarRegistro(cApp.cnnBdD, "archivosvarios", "NombreArchivo = '" & ArchSQL & "'")
                    NuevoORepla = True
                End If
                If NuevoORepla Then
                    ' The file's bytes go into the Archivo column only for new or newer files, so
                    ' unchanged uploads cost no transfer.
                    deBdD.ActualizarDocumento(cApp.cnnBdD, "archivosvarios", "Archivo", "NombreArchivo = '" & ArchSQL & "'", sArch)
                End If
                ' The file is deleted whether or not it was stored, so the folder is emptied each
                ' run.
                Kill(stRuta & Arch)
                Arch = Dir()
            Loop
        End If
    End Sub


#Region "Crystal Reports"


    ''' <summary>
    ''' The handler bound to btnMinimizar.Click.
    ''' </summary>
    Private Sub btnMinimizar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinimizar.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub tmrCrysRep_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCrysRep.Tick
        ' A new helper is created on every tick, and the timer itself is passed so the helper can
        ' act on it.
        Dim Menu As New clsAuxiliarMenu
        Menu.TimerTick(Me.tmrCrysRep)
    End Sub

    Private Sub btnTeclado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTeclado.Click
        MostrarTeclado()
    End Sub


    Sub MostrarTeclado()
        Try
            ' Launches the Windows on-screen keyboard minimized with focus and does not wait for
            ' it to exit.
            Call Shell("osk", AppWinStyle.MinimizedFocus, False, -1)
        Catch ex As Exception
            ' A failed launch shows an alert instead of raising the exception to the caller.
            jlMsgBox("Error al llamar el teclado de Windows", "Alerta")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Toggles the window list: closes it if it is open, otherwise shows it.
    ''' </summary>
    Private Sub btnVentanas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVentanas.Click
        Dim frmVentana As System.Windows.Forms.Form
        Dim blEstaAbierto As Boolean = False
        For Each frmVentana In Application.OpenForms
            If frmVentana.Name = "frmListaVentanas" Then
                blEstaAbierto = True
                frmVentana.Close()
                ' Leaving the loop right after Close avoids continuing to enumerate OpenForms
                ' after the collection has changed.
                Exit For
            End If
        Next
        If Not blEstaAbierto Then
            With frmListaVentanas
                .StartPosition = FormStartPosition.Manual
                .FormBorderStyle = Windows.Forms.FormBorderStyle.None
                .BackColor = pnlPrincipal.BackColor
                ' Places the list just to the right of the main panel, with no border and the
                ' panel's colour, so it appears attached to the menu.
                .Left = pnlPrincipal.Width + 3
                .BringToFront()
                .Show()
            End With
        End If
    End Sub

    Private Sub pnlFormulario_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlFormulario.DoubleClick
    End Sub

    ''' <summary>
    ''' Returns the Windows directory with a trailing backslash, using a 200-character buffer.
    ''' </summary>
    Private Function DirectorioWindows_() As String

        Dim Retorno As Integer
        Dim Buffer As String
        ' Crear espacio para el buffer.
        Buffer = Space(200)
        ' Retornar el directorio de Windows en el Buffer.
        Retorno = GetWindowsDirectory(Buffer, Len(Buffer))
        ' Recortar el buffer al tamaño del directorio.
        If Retorno <> 0 Then
            ' Keeps only the characters the API reported; on a zero return the blank buffer trims
            ' away and only a backslash is returned.
            Buffer = vbLeft(Buffer, CShort(Retorno))
        End If

        Return Trim(Buffer) & "\"

    End Function

    ''' <summary>
    ''' Makes sure the report engine runtime files match the expected version; if not, it extracts
    ''' them from a database table, copies them into Windows folders and warns the user when any
    ''' step fails.
    ''' </summary>
    Private Sub CompruebaCrysRep()
        ' Compared with the installed control's FileVersion after its dots are removed; any
        ' difference triggers reinstallation.
        Const lcVer As String = "463714"
        ' With no crystl32.ocx in the system folder, or no version in it, the version is empty.
        Dim lcOcx As String = System.Environment.SystemDirectory & "\" & "crystl32.ocx"
        Dim lVersionCrys As String = Nothing
        If IO.File.Exists(lcOcx) Then lVersionCrys = FileVersionInfo.GetVersionInfo(lcOcx).FileVersion
        ' Sixteen files that must all exist in the crpzp table before anything is copied.
        Dim colArchivos As New Collection
        colArchivos.Add("crpe32.DLL")
        colArchivos.Add("CRXLAT32.DLL")
        colArchivos.Add("crystl32.ocx")
        colArchivos.Add("p2sodbc.DLL")
        colArchivos.Add("u2ddisk.DLL")
        colArchivos.Add("U2DMAPI.DLL")
        colArchivos.Add("U2FCR.DLL")
        colArchivos.Add("U2FDIF.DLL")
        colArchivos.Add("U2FHTML.DLL")
        colArchivos.Add("U2FREC.DLL")
        colArchivos.Add("U2FRTF.DLL")
        colArchivos.Add("U2FSEPV.DLL")
        colArchivos.Add("U2FTEXT.DLL")
        colArchivos.Add("U2FWKS.DLL")
        colArchivos.Add("U2FWORDW.DLL")
        colArchivos.Add("U2FXLS.DLL")
        lVersionCrys = Replace(lVersionCrys, ".", "")
        If lVersionCrys <> lcVer Then
            Dim lbHayArchivosIguales As Boolean = True
            Dim lbAjusta As Byte
            Dim DR As Odbc.OdbcDataReader = Nothing
            Dim rutDeArchivo As String
            Dim rutDeDestino As String
            Dim Arch As String
            rutDeArchivo = My.Application.Info.DirectoryPath
            If vbRight(rutDeArchivo, 1) <> "\" Then
                rutDeArchivo = rutDeArchivo & "\"
            End If
            rutDeArchivo = rutDeArchivo & "DeCrystalReports\"
            For lbAjusta = 1 To colArchivos.Count
                ' Every listed name must match a row; one missing file marks the set incomplete
                ' and nothing is extracted.
                If Not AbrirConsulta(DR, "generalseldazo.crpzp WHERE Archivo = '" + colArchivos.Item(lbAjusta) + "' LIMIT 1") Then
                    lbHayArchivosIguales = False
                End If
            Next
            If lbHayArchivosIguales Then
                If AbrirConsulta(DR, "generalseldazo.crpzp ORDER BY Archivo") Then
                    Dim Arch2 As New pelmeDex.Archivos
                    ' The loop reads the current row before calling Read, so it relies on
                    ' AbrirConsulta leaving the reader on the first row.
                    Do
                        Dim NomArch As String = CStr(DR.Item(0))
                        ' Rows whose name would resolve outside the staging folder are skipped;
                        ' Continue Do jumps to the Read condition, so the loop still advances.
                        If Not RutaDentroDe(rutDeArchivo, NomArch) Then Continue Do
                        Arch = rutDeArchivo & NomArch
                        ' Column 2 holds the file bytes, which are written into the staging folder
                        ' under the row's name.
                        deBdD.ExtraerArchivoBLOB(CType(DR.Item(2), Byte()), Arch)
                        ' An extraction that leaves no file on disk aborts the copy step and
                        ' triggers the warning below.
                        If Not Arch2.HayArchivo(Arch) Then
                            lbHayArchivosIguales = False
                            Exit Do
                        End If
                    Loop While DR.Read
                    If lbHayArchivosIguales Then
                        For lbAjusta = 1 To colArchivos.Count
                            Arch = colArchivos.Item(CInt(lbAjusta))
                            ' For example, u2ddisk.DLL (upper-cased to U2) and CRXLAT32.DLL go to
                            ' the Windows directory's Crystal subfolder, while crpe32.DLL and
                            ' crystl32.ocx go to the system directory.
                            If UCase(vbLeft(Arch, 2)) = "U2" Or UCase(vbLeft(Arch, 3)) = "CRX" Then
                                rutDeDestino = DirectorioWindows_() & "Crystal\"
                            Else
                                rutDeDestino = System.Environment.SystemDirectory & "\"
                            End If
                            FileCopy(rutDeArchivo & Arch, rutDeDestino & Arch)
                        Next
                    End If
                End If
            End If
            ' Empties the staging folder whatever the outcome; DoEvents keeps the window
            ' responsive while files are deleted.
            Arch = Dir(rutDeArchivo & "*.*", vbNormal)
            Do
                DoEvents()
                If Arch = Nothing Then Exit Do
                Kill(rutDeArchivo & Arch)
                Arch = Dir()
            Loop
            ' Tells the user how to switch the reporter option, because reports will not work
            ' without these files.
            If Not lbHayArchivosIguales Then
                Arch = "El programa necesita la versión 4.6 de Crystal Reports. Esto lo puede configurar en SeldaZo"
                Arch = Arch & ControlChars.CrLf & " en la opción «Redefinición del sistema - Configuración general», y activar "
                Arch = Arch & ControlChars.CrLf & "«Usar reporteador anterior (Crystal Rep. 4.6)»"
                Arch = Arch & ControlChars.CrLf & "Por favor cierre este programa, para configurar esa opción en SeldaZo, o los reportes no funcionarán."
                jlMsgBox(Arch, "Alerta", Nothing, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

#Region " Funciones "

    ''' <summary>
    ''' True only when Nombre, combined with Base and fully resolved, lies strictly inside Base. For
    ''' example, crpe32.DLL passes, while ..\x.dll resolves to the parent folder and fails, and a
    ''' rooted name fails because Combine returns it unchanged.
    ''' </summary>
    Private Function RutaDentroDe(ByVal Base As String, ByVal Nombre As String) As Boolean
        Try
            Dim lBase As String = System.IO.Path.GetFullPath(Base)
            If Not lBase.EndsWith("\") Then lBase = lBase & "\"
            Dim lRuta As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(Base, Nombre))
            ' The length test rejects a name that resolves to the base folder itself.
            Return lRuta.StartsWith(lBase, StringComparison.OrdinalIgnoreCase) AndAlso lRuta.Length > lBase.Length
        Catch ex As Exception
            ' Invalid path characters or other resolution errors count as outside.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the licence serial for the data path from the registry, stores it in cApp.LicenciaPZ
    ''' and asks Plugins whether that licence includes the given plugin. It returns False with a
    ''' message when the registry entry or the purchase is missing.
    ''' </summary>
    Private Function PluginAutorizado(ByVal shPlugin As Short) As Boolean
        Dim Plugin As New pelmeDex.Plugins
        Dim DelReg As New pelmeDex.DelRegistro
        Dim Encontro As Boolean = False
        '
        Dim RutDatos As String = cApp.cRutaPZ
        ' Drops one trailing backslash so the path matches the form used for the registry lookup.
        If vbRight(RutDatos, 1) = "\" Then
            RutDatos = vbLeft(RutDatos, CShort(Len(RutDatos) - 1))
        End If
        If DelReg.BuscarRegistroP0W(RutDatos) = Nothing Then
            jlMsgBox("No se encontró el registro de «SeldaZo» con la ruta" & ControlChars.CrLf & RutDatos, "Alerta", Nothing, MessageBoxIcon.Error)
        Else
            ' Val takes the leading number of the serial text; a non-numeric value gives licence
            ' zero.
            cApp.LicenciaPZ = CInt(Val(DelReg.DatosP0W("Serie")))
            If Plugin.PluginComprado(CInt(shPlugin), cApp.LicenciaPZ, deBdD, False) Then
                Encontro = True
            Else
                jlMsgBox("Este plugin no fue adquirido para la licencia " & cApp.LicenciaPZ.ToString, "Acceso no permitido", Nothing, MessageBoxIcon.Warning)
            End If
        End If
        DelReg = Nothing
        Plugin = Nothing
        Return Encontro
    End Function

#End Region

End Class
