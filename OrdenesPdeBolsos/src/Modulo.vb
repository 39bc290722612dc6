' Starts the application and holds its shared state and helpers. Main prepares the working folders
' and the INI path, connects through the pelmeDex library, creates the tables, validates the user
' from an electronic access file and a login, then shows MenuDashBoard modally. A failed step ends
' the process. The cApp structure carries settings, the two ODBC connections and the colors that
' the helpers read, while pbUsers holds the logged-in user whose module string drives Acceso. The
' database helpers open the main or the PZ connection, chosen by blEnPZ, when it is not already
' open, and the grid helpers keep column widths in the same INI file.
Imports System.Data.Odbc
Imports pelmeDex
Module Modulo
    ''' <summary>
    ''' Shared library object that every database helper below delegates to; Main sets its
    ''' connection fields before Conectar runs.
    ''' </summary>
    Public deBdD As New pelmeDex.BasesDD 'La Base de Datos

    ''' <summary>
    ''' Color and line settings for the UI helpers: jlMsgBox reads the MsgBx* fields, AbrirDataGrid
    ''' and Alertar the strong/soft pair, and CrearComun the focus and normal backgrounds.
    ''' </summary>
    Friend Structure ParaEfectos
        Dim ColorRaya As Color
        Dim GrosorRaya As Single
        Dim ColorFuerte As Color
        Dim ColorSuave As Color
        Dim FondoNormal As Color
        Dim EnGotFocus As Color
        'Colores para MsgBox
        Dim MsgBxColorMensaje As Color
        Dim MsgBxDegradadoInicial As Color
        Dim MsgBxDegradadoFinal As Color
        Dim MsgBxColorTitulo As Color
        Dim MsgBxLetrasTitulo As Color
        'Colores para botones
        Dim BtAcepNormal As Color
        Dim BtAcepDown As Color
        Dim BtAcepOver As Color

        Dim BtBorrNormal As Color
        Dim BtBorrDown As Color
        Dim BtBorrOver As Color

        Dim BtAccNormal As Color
        Dim BtAccDown As Color
        Dim BtAccOver As Color

        Dim BtContNormal As Color
        Dim BtContDown As Color
        Dim BtContOver As Color

        Dim BtGrabNormal As Color
        Dim BtGrabDown As Color
        Dim BtGrabOver As Color

        Dim ClrSiNormal As Color
        Dim ClrSiDown As Color
        Dim ClrSiOver As Color

        Dim ClrNoNormal As Color
        Dim ClrNoDown As Color
        Dim ClrNoOver As Color
    End Structure

    ''' <summary>
    ''' Application-wide settings, held in the single cApp instance; cnnBdD serves the application
    ''' database and cnnPZ the second one, which the helpers select when blEnPZ is True.
    ''' </summary>
    Friend Structure Datos
        Dim cElINI As String
        Dim VersionPrograma As String

        Dim cnnBdD As OdbcConnection 'Conexión de la base de datos de la aplicación
        Dim cnnPZ As OdbcConnection 'Conexión a Base de Datos de Punto Zero
        Dim VersionTablas As Byte  'Version de las tablas

        Dim cFormatoFechaEd As String 'Formatio para editar fechas
        Dim cFormatoFechaLe As String 'Formatio para leer fechas
        Dim cPlantillaFecha As String 'Plantilla para aceptar fechas
        Dim cMascaraFecha As String 'Mascara para el control
        Dim cBaseDDPZ As String 'Base de Datos de Punto Zero
        Dim cRutaPZ As String 'Ruta a Punto Zero

        Dim Efec As ParaEfectos 'Efectos gráficos
        Dim EditarFormato As Boolean
        Dim VistaPreviaEF As Boolean
        Dim LicenciaPZ As Integer
    End Structure

    Public cApp As Datos
    Public pbUsers As SuModulo.Usuarios

    ''' <summary>
    ''' Creates the folder only when it is absent; RutaActual must already end with a backslash
    ''' because the two parts are joined directly.
    ''' </summary>
    Private Sub SiCreaSubdirectorio(ByVal deArch As Archivos, ByVal RutaActual As String, ByVal Subdirectorio As String)
        If Not deArch.HayCarpeta(RutaActual & Subdirectorio) Then
            MkDir(RutaActual & Subdirectorio)
        End If
    End Sub

    ''' <summary>
    ''' Returns the table-creation result so Main can stop when it fails; the label lets creation
    ''' report progress on the splash.
    ''' </summary>
    Private Function SiCreaTablas(ByVal lblSplash As Label) As Boolean
        Dim blRetorno As Boolean = True
        Dim oTablas As New clsTablas
        blRetorno = oTablas.CreaTablas(lblSplash)
        oTablas = Nothing
        Return blRetorno
    End Function

    Sub Main(ByVal cmdArgs() As String)
        Dim blActivado As Boolean 'True indica si se puede abrir el Menu
        Dim stRuta As String = My.Application.Info.DirectoryPath
        Dim deArch As New pelmeDex.Archivos
        ' Makes the executable's folder current; ChDrive is also needed for drive-letter paths,
        ' while UNC paths that start with a backslash skip it.
        ChDir(stRuta)
        If vbLeft(stRuta, 1) <> "\" Then ChDrive(stRuta)
        ' The trailing backslash lets the folder and file names below be concatenated directly.
        If vbRight(stRuta, 1) <> "\" Then stRuta = stRuta & "\"
        SiCreaSubdirectorio(deArch, stRuta, "SubirArchivos")
        SiCreaSubdirectorio(deArch, stRuta, "DeCrystalReports")
        SiCreaSubdirectorio(deArch, stRuta, "ParaCrystalReports")
        SiCreaSubdirectorio(deArch, stRuta, "Respaldos")
        ' A folder X\ and assembly A give X\A.ini, the file that the coordinate, column-width and
        ' configuration helpers read and write.
        cApp.cElINI = stRuta & My.Application.Info.AssemblyName & ".ini"

        'Esta es la version de la aplicación
        cApp.VersionPrograma = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision

        ' This sets cApp.VersionTablas, so it must run before SiCreaTablas.
        VersionDeLasTablas() 'Establece la versión de las tablas (GLOBAL) del módulo SuModulo.vb (Si se llega a actualizar la versión, entonces NO OLVIDE actualizarla en dicha rutina !!!

        cApp.EditarFormato = False 'Verdadero cuando se está ajustando el formato del control actual (para editar o normal)
        cApp.cFormatoFechaEd = "dd/MM/yy" 'Formatio para editar fechas
        cApp.cFormatoFechaLe = "dd/MMM/yyyy" 'Formatio para leer fechas
        cApp.cMascaraFecha = "00/00/0000" 'Mascara para el control
        cApp.cPlantillaFecha = "yyyy-MM-dd" 'Plantilla para aceptar fechas
        ' Connection fields are reset to empty values and the database name is set before Conectar
        ' runs.
        deBdD.cPuerto = 0
        deBdD.cPassword = Space(0)
        deBdD.cUsuario = Space(0)
        deBdD.cRuta = Space(0)
        deBdD.cMiBase = pblSuBaseDD
        Application.EnableVisualStyles()

        '«blActivado» es falso cuando el usuario ha sido dado de baja
        Dim deConexion As New Conexion
        deConexion.NombrePrograma = My.Application.Info.ProductName
        ' False here skips every later check and reaches End.
        blActivado = deConexion.Conectar(deBdD, cApp.cElINI)
        ' One message box object is reused for the later messages, with the title, text and
        ' seconds changed each time.
        Dim MsgBxInactivo As New pelmeDex.MsgBoxJL
        With MsgBxInactivo
            .Titulo = "Acceso denegado"
            .Mensaje = "¡El usuario indicado está inactivo!" & vbNewLine & vbNewLine & "Lamentamos los inconvenientes"
            .Icono = MessageBoxIcon.Error
            .Segundos = 6
            .ColorMensaje = ColorTranslator.ToWin32(Color.Black)
            .FondoDegradadoInicial = Color.SteelBlue
            .FondoDegradadoFinal = Color.LightBlue
            .ColorTitulo = ColorTranslator.ToWin32(Color.SteelBlue)
            .ColorLetrasTitulo = ColorTranslator.ToWin32(Color.LightBlue)
        End With

        Dim stUsuario, stPassword, stVencimiento, stCarpeta As String
        If blActivado Then 'Si el usuario ha sido autorizado a usar el programa
            Dim lblSplash As Label = deConexion.EtiquetaSplash
            blActivado = SiCreaTablas(lblSplash)
            If blActivado Then
                Dim deAuxUs As New AuxiliarUsuarios 'Variable para el acceso de Usuarios
                AsignaCodecs(deAuxUs)
                deConexion.Logotipo = stRuta & "Logo2.jpg"
                lblSplash.Text = "Listo para pedir datos del usuario..."
                DoEvents()
                ' A result of 0 means the access file supplied the user, password, expiry and
                ' folder, and these are passed to PedirUsuario; otherwise PedirUsuario is called
                ' without credentials.
                Dim blNoContinua As Byte = deAuxUs.AccesoElectronico("AccesoTraspasosBraleFen.ing", stUsuario, stPassword, stVencimiento, stCarpeta)
                If blNoContinua = 0 Then
                    blActivado = deConexion.PedirUsuario(deBdD, deAuxUs, pbUsers, stUsuario, stPassword)
                Else
                    blActivado = deConexion.PedirUsuario(deBdD, deAuxUs, pbUsers, Nothing, Nothing)
                End If
                deAuxUs = Nothing
            End If

            If blActivado Then
                ' For any user other than IdUsuario 1, an S at position 2 of the module string
                ' marks the account inactive and blocks entry.
                If pbUsers.IdUsuario > 1 And Accede(2) Then
                    blActivado = False
                    MsgBxInactivo.Mostrar()
                End If
                If blActivado Then
                    '«Contraseña.Sabe» contiene la carpeta del usuario en 
                    'MasDatos, pero ¿quizá pertenece a otro usuario?
                    If pbUsers.MasDatos <> Space(0) Then
                        ' The folder read from the access file must equal the first 8 characters
                        ' of the user's MasDatos; a mismatch blocks entry.
                        If stCarpeta <> vbLeft(pbUsers.MasDatos, 8) Then
                            blActivado = False
                            MsgBxInactivo.Segundos = 0
                            MsgBxInactivo.Mensaje = "El archivo de acceso electrónico no está almacenado en la unidad de disco definida por el usuario." & vbNewLine & vbNewLine & "Es posible que otro archivo haya sido generado, posteriormente"
                            MsgBxInactivo.Mostrar()
                        End If
                    End If
                End If
                If blActivado Then
                    If IsDate(stVencimiento) Then
                        ' Whole days from now to the expiry. An expiry 3 days ahead gives inDias 3
                        ' and the warning shows, while 5 or more days, or a past date, shows
                        ' nothing and entry continues.
                        Dim inDias As Int16 = DateDiff("d", Now, DateValue(stVencimiento))
                        If inDias >= 0 And inDias < 5 Then
                            MsgBxInactivo.Titulo = "Atención"
                            MsgBxInactivo.Segundos = 0
                            MsgBxInactivo.Mensaje = "Su archivo de acceso electrónico vence en " & inDias.ToString & " día(s)"
                            MsgBxInactivo.Mostrar()
                        End If
                    End If
                End If
            End If
        End If

        If blActivado Then
            'Aquí puedo indagar antes de que abra el menú (sí que hay necesidades)
            If EnlazadoAPZ() Then
                If AbrirBdD() Then
                    Dim deIni As New DeINIs
                    ' Reads RutaPZ from the Configuración section of the application INI, with a
                    ' default when it is absent; if the expected INI is missing from that folder,
                    ' the code only warns and the menu still opens.
                    cApp.cRutaPZ = deIni.LeerInicialesDelIni("Configuración", "RutaPZ", "c:\PuntoZeroEVO", cApp.cElINI)
                    If Right(cApp.cRutaPZ, 1) <> "\" Then cApp.cRutaPZ = cApp.cRutaPZ & "\"
                    If Not deArch.HayArchivo(cApp.cRutaPZ & "PuntoZero.ini") Then
                        MsgBxInactivo.Titulo = "Atención"
                        MsgBxInactivo.Segundos = 0
                        MsgBxInactivo.Mensaje = "El archivo «PuntoZero.ini» no se encuentra en la ruta" & vbNewLine & cApp.cRutaPZ
                        MsgBxInactivo.Mostrar()
                    End If
                    deIni = Nothing
                End If

            End If 'EnlazadosAPZ()
            ' The menu fills the working area and is shown modally, so Main continues past this
            ' line only after it closes.
            MenuDashBoard.Size = Screen.PrimaryScreen.WorkingArea.Size
            MenuDashBoard.StartPosition = FormStartPosition.CenterScreen
            MenuDashBoard.ShowDialog()
        Else
            ' When any check failed, the process ends here without opening the menu.
            deConexion = Nothing
            End
        End If
        deArch = Nothing
    End Sub

#Region "Base de Datos"
    ''' <summary>
    ''' Reading State inside Try means a connection that was never created is treated like a closed
    ''' one: InStatus stays 0, which is ConnectionState.Closed, so the library is asked to open it.
    ''' Any other state, such as Open, returns True without reopening.
    ''' </summary>
    Public Function AbrirBdD(Optional ByVal blAvisarSiError As Boolean = True, Optional ByVal blEnPZ As Boolean = False) As Boolean
        Dim InStatus As Integer = 0 'Valor inicial de la conexión
        Try
            If blEnPZ Then
                InStatus = cApp.cnnPZ.State
            Else
                InStatus = cApp.cnnBdD.State
            End If
        Catch ex As Exception
            'Seguramente no existe cnnBdD
        End Try
        If InStatus = ConnectionState.Closed Then
            If blEnPZ Then
                Return deBdD.AbrirBdD(cApp.cnnPZ, deBdD, cApp.cBaseDDPZ, blAvisarSiError)
            Else
                Return deBdD.AbrirBdD(cApp.cnnBdD, deBdD, deBdD.cMiBase, blAvisarSiError)
            End If
        Else
            AbrirBdD = True
        End If
    End Function

    ''' <summary>
    ''' Opens the selected connection if needed before delegating; when it cannot open, no reader is
    ''' produced and the result is False.
    ''' </summary>
    Public Function AbrirConsulta(ByRef drRegis As OdbcDataReader, ByVal stConsulta As String, Optional ByVal stCampos As String = "*", Optional ByVal blEnPZ As Boolean = False) As Boolean
        If AbrirBdD(True, blEnPZ) Then
            If blEnPZ Then
                Return deBdD.AbrirConsulta(drRegis, cApp.cnnPZ, stConsulta, stCampos)
            Else
                Return deBdD.AbrirConsulta(drRegis, cApp.cnnBdD, stConsulta, stCampos)
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns 0 when the library fills the row without errors and 1 otherwise; the connection is
    ''' opened first if needed.
    ''' </summary>
    Public Function AbrirDataRow(ByRef dtRow As DataRow, ByVal stBusqueda As String, Optional ByVal stCampos As String = "*", Optional ByVal blEnPZ As Boolean = False) As Byte
        Dim blSinErrores As Boolean
        AbrirDataRow = 2
        If AbrirBdD(True, blEnPZ) Then
            If blEnPZ Then
                blSinErrores = deBdD.AbrirDataRow(cApp.cnnPZ, dtRow, stBusqueda, stCampos)
            Else
                blSinErrores = deBdD.AbrirDataRow(cApp.cnnBdD, dtRow, stBusqueda, stCampos)
            End If
        End If
        If blSinErrores Then
            AbrirDataRow = 0
        Else
            AbrirDataRow = 1
        End If
    End Function

    ''' <summary>
    ''' Same 0/1 convention as AbrirDataRow, and AbrirDataGrid treats only 0 as success; each call
    ''' uses a new adapter.
    ''' </summary>
    Public Function AbrirDataSet(ByRef dtSet As DataSet, ByVal stBusqueda As String, Optional ByVal stListaCampos As String = "*", Optional ByVal blEnPZ As Boolean = False) As Byte
        Dim blSinErrores As Boolean
        AbrirDataSet = 2
        Dim dtAdapter As New OdbcDataAdapter
        If AbrirBdD(True, blEnPZ) Then
            If blEnPZ Then
                blSinErrores = deBdD.AbrirTabla(dtAdapter, dtSet, cApp.cnnPZ, stBusqueda, stListaCampos, Nothing)
            Else
                blSinErrores = deBdD.AbrirTabla(dtAdapter, dtSet, cApp.cnnBdD, stBusqueda, stListaCampos, Nothing)
            End If
        End If
        If blSinErrores Then
            AbrirDataSet = 0
        Else
            AbrirDataSet = 1
        End If
    End Function

    Public Sub AbrirDataCombo(ByVal ElComboBox As Windows.Forms.ComboBox, ByVal ConsultaSQL As String, ByVal CampoAmostrar As String, Optional ByVal blEnPZ As Boolean = False)
        Dim dtSet As New DataSet
        Dim inPos As Int16
        Dim stTabla As String = ConsultaSQL
        ' The table name is the query's first word, so "clientes where activo = 1" gives
        ' "clientes", and a query without spaces is used whole; the combo binds to the DataSet
        ' table with that name.
        inPos = InStr(ConsultaSQL, Space(1))
        If inPos > 0 Then
            stTabla = Trim(vbLeft(ConsultaSQL, inPos - 1))
        End If
        AbrirDataSet(dtSet, ConsultaSQL, CampoAmostrar, blEnPZ)
        ElComboBox.DataSource = dtSet.Tables(stTabla)
        ElComboBox.DisplayMember = CampoAmostrar
    End Sub

    Public Function AbrirDataGrid(ByVal ElDataGrid As Windows.Forms.DataGridView, ByVal ConsultaSQL As String, Optional ByVal stCampos As String = "", Optional ByVal NombreVentana As String = "", Optional ByVal blPautarRenglones As Boolean = True, Optional ByVal blEnPZ As Boolean = False, Optional ByVal AltoFilas As Byte = 50) As Boolean
        Dim dtSet As New DataSet
        Dim inPos As Int16
        AbrirDataGrid = False
        Dim stTabla As String = ConsultaSQL
        ' Same first-word rule as AbrirDataCombo; a full statement starting with SELECT yields
        ' "select", which selects the first-table binding below.
        inPos = InStr(ConsultaSQL, Space(1))
        If inPos > 0 Then
            stTabla = Trim(vbLeft(ConsultaSQL, inPos - 1))
        End If
        ' Old columns are removed before binding so that a previous query's columns do not remain
        ' when the grid is reused.
        ElDataGrid.Columns.Clear()
        If AbrirDataSet(dtSet, ConsultaSQL, stCampos, blEnPZ) = 0 Then
            AbrirDataGrid = True
            With ElDataGrid
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .BackgroundColor = cApp.Efec.ColorFuerte
                .RowTemplate.Height = AltoFilas
                ' A SELECT statement has no table name to bind by, so the grid uses the first
                ' table's view; otherwise it binds to the named table through DataMember.
                If stTabla.ToLower = "select" Then
                    .DataSource = dtSet.Tables(0).DefaultView
                Else
                    .DataSource = dtSet
                    .DataMember = stTabla
                End If
                .Font = New Font("Arial", 20)
                If blPautarRenglones Then
                    .RowsDefaultCellStyle.BackColor = cApp.Efec.ColorFuerte
                    .AlternatingRowsDefaultCellStyle.BackColor = cApp.Efec.ColorSuave
                End If
                ' Runs after binding so the columns exist when their saved widths are applied.
                LeerTamañosDGV(NombreVentana, ElDataGrid)
            End With
        End If
    End Function

#End Region

#Region "Sobre Accesos"
    Public Function Accede(ByVal inModulo As Int16, Optional ByVal blAvisarSiNoAccede As Boolean = False) As Boolean
        Dim blSiAccede As Boolean = Acceso(inModulo)
        ' Warns only when asked; callers receive the result either way.
        If blAvisarSiNoAccede And Not blSiAccede Then
            jlMsgBox("Sus atributos como usuario no le permiten entrar a este módulo, o realizar la acción requerida", "Alerta")
        End If
        Return blSiAccede
    End Function

    Public Function Acceso(ByVal inModulo As Int16, Optional ByVal Modulos As String = "") As Boolean
        If Modulos = Space(0) Then Modulos = pbUsers.Modulos
        ' Permissions are one character per module at the 1-based position inModulo. With Modulos
        ' "SNS", module 2 reads "N" and is denied, and a position past the end gives an empty
        ' string, also denied. An empty argument falls back to the logged-in user's string.
        Acceso = Mid(Modulos, inModulo, 1).ToUpper = "S"
    End Function

#End Region

#Region "Auxiliares"
    Public Sub Alertar(ByVal objAlerta As pelmeDex.Alertas, Optional ByVal Texto As String = "")
        With objAlerta
            ' Empty text hides the alert window instead of showing it.
            If Texto <> Space(0) Then
                .DegradadoInicial = cApp.Efec.ColorFuerte
                .DegradadoFinal = cApp.Efec.ColorSuave
                .MuestraWnd(Texto)
            Else
                .QuitaWnd()
                objAlerta = Nothing
            End If
        End With
    End Sub

    Public Sub AsignaCodecs(ByRef deAuxUs As pelmeDex.AuxiliarUsuarios)
        Dim deCryp As New pelmeDex.Criptografia
        deCryp.AsignarCodecs(deAuxUs, "963", "369", "693", "936")
        deCryp = Nothing
    End Sub

    Public Function AutorizacionVenta(ByVal frmFormulario As Form) As Boolean
        AutorizacionVenta = False
        ' The module 16 permission authorizes directly. Otherwise frmAutoriz asks, and its
        ' blAceptado flag is the answer; the form is then disposed and focus returns to the
        ' caller.
        If Accede(16) Then
            AutorizacionVenta = True
        Else
            'No es accepted sino Aceptado (en español), esta propiedad se refiere a si se ha pulsado o no el botón.
            frmAutoriz.ShowDialog()
            AutorizacionVenta = frmAutoriz.blAceptado
            frmAutoriz.Dispose()
            frmFormulario.Focus()
        End If
    End Function

    Public Sub BordearForm(ByVal Formulario As Form, Optional ByVal ConBotonCerrar As Boolean = True, Optional ByVal ConBotonMinimizar As Boolean = True, Optional ByVal LeerLasCoordenadas As Boolean = True, Optional ByVal LeerTamaños As Boolean = True)
        Dim deYFormularios As New pelmeDex.yFormularios
        ' The saved position is applied first, then the user's background, and the icon and title
        ' colors are copied from MenuDashBoard, so the menu form must be reachable when this runs.
        If LeerLasCoordenadas Then LeerCoordenadas(Formulario, LeerTamaños)
        Formulario.BackColor = ColorTranslator.FromWin32(pbUsers.ColorFondo)
        Formulario.Icon = MenuDashBoard.Icon
        With deYFormularios
            .TextoTitulo = MenuDashBoard.lblTitulo.ForeColor
            .FondoTitulo = MenuDashBoard.pnTitulo.BackColor
            .Formulario = Formulario
            .BordeFormulario(ConBotonCerrar, ConBotonMinimizar)
        End With
        DoEvents()
        deYFormularios = Nothing
    End Sub

    Public Function CambXXX(ByVal stMensaje As String, ByVal stValor As String) As String
        Dim deCads As New pelmeDex.Cadenas
        Return deCads.CambXXX(stMensaje, stValor)
    End Function

    Public Sub CierraBdD()
        Try
            deBdD.CerrarBdD(cApp.cnnBdD)
        Catch ex As Exception
            'No existe cnnBd
        End Try
    End Sub

    Public Sub CrearComun(ByVal ElTextBox As Control, Optional ByVal Plantilla As String = "", Optional ByVal PermitirVacio As Boolean = True, Optional ByVal Mascara As String = "", Optional ByVal lblRaya As Label = Nothing, Optional ByVal deEf As clsEfectos = Nothing)
        Dim deComun As New pelmeDex.ComunDeControles
        deComun.FondoGotFocus = cApp.Efec.EnGotFocus
        deComun.FondoNormal = cApp.Efec.FondoNormal
        deComun.TextBoxSinBorde = True
        deComun.Crear(ElTextBox, Plantilla, PermitirVacio, Mascara)
        ' Underlining happens only when both the label and the effects object are given.
        If Not IsNothing(lblRaya) And Not IsNothing(deEf) Then
            deEf.SubrayarControl(ElTextBox, lblRaya)
        End If
        deComun = Nothing
    End Sub

    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    Public Sub EditarINI()
        Dim deArch As New pelmeDex.Archivos
        deArch.AbreDocumento(cApp.cElINI, 0, 1)
        deArch = Nothing
    End Sub

    Public Sub GrabaCoordenadas(ByVal frm As Form)
        Dim deFormularios As New pelmeDex.deFormularios
        deFormularios.GrabarCoordenadas(frm, cApp.cElINI)
        deFormularios = Nothing
    End Sub

    Public Sub GrabaTamañoColumnaDGV(ByVal NombreVentana As String, ByVal objDGV As DataGridView, ByVal Columna As DataGridViewColumnEventArgs)
        Dim deDConfis As New pelmeDex.DeINIs
        ' Key layout mirrors LeerTamañosDGV: window "Ordenes" with grid "dgv1" and column 2 writes
        ' the key "Columna 2" in the section "Ordenes - dgv1".
        deDConfis.EscribeIni(NombreVentana & " - " & objDGV.Name, "Columna " & Columna.Column.Index.ToString, CStr(Columna.Column.Width), cApp.cElINI)
        deDConfis = Nothing
    End Sub

    Public Sub IniciarForm(ByRef Formulario As Form)
        Dim deXFormularios As New pelmeDex.xFormularios
        deXFormularios.TextoTitulo = MenuDashBoard.btnCerrar.ForeColor
        deXFormularios.FondoTitulo = MenuDashBoard.pnTitulo.BackColor
        ' The indexed property pairs the user's background color with the form to initialise.
        deXFormularios.Formulario(pbUsers.ColorFondo) = Formulario
        deXFormularios.IniciaFormulario()
    End Sub

    Public Sub jlEnter(ByVal e As System.Windows.Forms.KeyPressEventArgs, Optional ByVal stPlantilla As String = "")
        Dim deControles As New pelmeDex.Controles
        deControles.jlEnter(e, stPlantilla)
        deControles = Nothing
    End Sub

    Public Function jlMsgBox(ByVal stAviso As String, ByVal stTitulo As String, Optional ByVal Botones() As String = Nothing, Optional ByVal Icono As MessageBoxIcon = Nothing, Optional ByVal bySegundos As Byte = 0, Optional ByVal BotonDefault As Byte = 1, Optional ByVal BotonCancel As Byte = 2, Optional ByVal blRetNumBoton As Boolean = True) As String
        Dim deMsgBox As New pelmeDex.MsgBoxJL, stRetorno As String
        With deMsgBox
            .Titulo = stTitulo
            .Mensaje = stAviso
            ' A MessageBoxIcon of Nothing is None (0), so the icon is set only when a real one is
            ' given.
            If Icono <> Nothing Then
                .Icono = Icono
            End If
            .Segundos = bySegundos
            .BotonDefault = BotonDefault
            .BotonCancel = BotonCancel
            .ColorMensaje = ColorTranslator.ToWin32(cApp.Efec.MsgBxColorMensaje)
            .FondoDegradadoInicial = cApp.Efec.MsgBxDegradadoInicial
            .FondoDegradadoFinal = cApp.Efec.MsgBxDegradadoFinal
            .ColorTitulo = ColorTranslator.ToWin32(cApp.Efec.MsgBxColorTitulo)
            .ColorLetrasTitulo = ColorTranslator.ToWin32(cApp.Efec.MsgBxLetrasTitulo)
            Dim stBoton As String
            If Not Botones Is Nothing Then
                ' Buttons are added in array order, so their positions become the numbers returned
                ' when blRetNumBoton is True.
                For Each stBoton In Botones
                    .AgregarBoton(stBoton)
                Next
            End If
            stRetorno = .Mostrar
            ' Replaces the text that Mostrar returned with the number of the pressed button.
            If blRetNumBoton Then stRetorno = .NumeroBoton
        End With
        Return stRetorno
    End Function

    Public Function jlVal(ByVal stCantidad As String) As Double
        Dim deCadena As New pelmeDex.Cadenas
        Return deCadena.jlVal(stCantidad)
    End Function

    Public Sub LeerCoordenadas(ByVal frm As Form, Optional ByVal LeerTamaños As Boolean = True)
        Dim deFormularios As New pelmeDex.deFormularios
        deFormularios.LeerCoordenadas(frm, cApp.cElINI, Nothing, LeerTamaños)
        deFormularios = Nothing
        ' The background is set after the saved geometry has been read.
        frm.BackColor = ColorTranslator.FromWin32(pbUsers.ColorFondo)
    End Sub

    Public Sub LeerTamañosDGV(ByVal NombreVentana As String, ByVal objDGV As DataGridView)
        Dim deDConfis As New pelmeDex.DeINIs, i As Integer
        With objDGV
            For i = 0 To .Columns.Count - 1
                ' Each column's saved width is read with its current width as the default, so
                ' columns without a saved entry keep their size.
                .Columns(i).Width = deDConfis.LeerInicialesDelIni(NombreVentana & " - " & objDGV.Name, "Columna " & i, CStr(.Columns(i).Width), cApp.cElINI)
            Next
        End With
    End Sub

    Public Sub LimpiarControlActual()
    End Sub

    Public Sub QuitaEspaciosDobles(ByRef Cadena As String)
        Cadena = Trim(Cadena)
        ' Each pass halves every run of spaces, rounding up, so five passes reduce runs of up to
        ' 32 spaces to one; for example, 6 spaces become 3, then 2, then 1.
        For inI As Byte = 1 To 5
            Cadena = Replace(Cadena, Space(2), Space(1))
        Next
    End Sub

    Public Sub Sleep(ByVal Milisegundos As Int16)
        ' Int16 caps the pause at 32767 milliseconds.
        System.Threading.Thread.Sleep(Milisegundos)
    End Sub

    Public Function SiOno(ByVal stPregunta As String, ByVal stTitulo As String, Optional ByVal blNoDefault As Boolean = True) As Boolean
        Dim btBotones() As String = New String(1) {}
        btBotones(0) = "&Sí"
        btBotones(1) = "&No"
        ' jlMsgBox returns the pressed button number, so only the first button, Sí, gives True.
        SiOno = jlMsgBox(stPregunta, stTitulo, btBotones, MessageBoxIcon.Question) = 1
    End Function

    Public Sub SumaWhereAnd(ByRef Filtro As String, Optional ByVal stAconcatenar As String = "")
        Dim deCads As New pelmeDex.Cadenas
        deCads.SumaWhereAnd(Filtro, stAconcatenar)
        deCads = Nothing
    End Sub

    Public Sub Teclas(ByVal KeyCode As Integer)
        Dim deControles As New pelmeDex.Controles
        deControles.Teclas(KeyCode)
        deControles = Nothing
    End Sub

    Public Function vbLeft(ByVal stCadena As String, ByVal shCaracteres As Int16) As String
        vbLeft = Left(stCadena, shCaracteres)
    End Function

    Public Function vbRight(ByVal stCadena As String, ByVal shCaracteres As Int16) As String
        vbRight = Right(stCadena, shCaracteres)
    End Function

#End Region

End Module
