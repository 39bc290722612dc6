''' <summary>
''' Creates the application's MySQL-style tables and seeds their starting rows, reporting each step
''' on a splash label. CreaTablas is the entry point and drives everything else. It opens the
''' database, builds the configuracion table if it is missing, then defines the other tables one
''' after another through a single AuxiliarTablas helper. It then seeds configuration values, the
''' module list and the default user. The stored table version is read into byVersion during
''' CreaTablas, and ActualizaTablas runs last to compare it with the application's version.
''' </summary>
Public Class clsTablas
    ''' <summary>
    ''' Starts at zero and holds the VersionTablas value read from configuracion. CreaTablas must
    ''' fill it before ActualizaTablas compares it.
    ''' </summary>
    Private byVersion As Byte

    ''' <summary>
    ''' Records the application's table version in configuracion when the stored version is older.
    ''' For example, a stored 0 against an application version of 3 writes 3, while a stored 3
    ''' against 3 writes nothing.
    ''' </summary>
    Private Sub ActualizaTablas(ByVal lblSplash As System.Windows.Forms.Label)
        'Actualiza la versión de las tablas cuando cambia.
        If AbrirBdD(True, False) Then
            ' byVersion comes from the read in CreaTablas; if ActualizaTablas ran before that
            ' read, the comparison would use the initial zero.
            If byVersion < Modulo.cApp.VersionTablas Then
                'Actualiza la versión de las tablas
                If AbrirBdD(True, False) Then
                    RefrescaAviso(lblSplash, "Actualizando versión de base de datos")
                    ' Recording the new version is the only step taken here, so a later run with
                    ' the same application version skips this block.
                    deBdD.GrabaDato("VersionTablas", Modulo.cApp.VersionTablas, Modulo.cApp.cnnBdD, "configuracion")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each configuration value goes to the configuracion table over the shared connection in
    ''' cApp.cnnBdD, so every call site needs only name, value, type code and comment.
    ''' </summary>
    Private Sub IniciaEldato(ByVal Dato As String, ByVal Valor As Object, ByVal Tipo As String, ByVal Comentario As String)
        'Inicia el dato para la configuración general.
        deBdD.IniciaDato(Dato, Valor, Tipo, Comentario, Modulo.cApp.cnnBdD, "configuracion")
    End Sub

    ''' <summary>
    ''' Opens a new table definition on the shared helper and then updates the splash text. Each
    ''' call must be followed by the DefinirCampo calls and a FinalizarTabla for the same table,
    ''' before the next table starts.
    ''' </summary>
    Private Sub IniciaLaTabla(ByVal lblSplash As System.Windows.Forms.Label, ByVal stTabla As String, ByVal deAT As pelmeDex.AuxiliarTablas)
        'Inicia creación de la tabla
        deAT.IniciarTabla(stTabla, deBdD)
        RefrescaAviso(lblSplash, Modulo.CambXXX("Creando tabla «XXX»", stTabla))
    End Sub

    ''' <summary>
    ''' Sets the message and calls Modulo.DoEvents so the label can repaint while the long,
    ''' synchronous table work keeps running on the same thread.
    ''' </summary>
    Private Sub RefrescaAviso(ByVal lblSplash As System.Windows.Forms.Label, ByVal stAviso As String)
        lblSplash.Text = stAviso
        Modulo.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds and seeds the whole schema in a fixed order: configuracion first, because the version
    ''' value and every IniciaEldato call write into it.
    ''' </summary>
    Public Function CreaTablas(ByVal lblSplash As System.Windows.Forms.Label) As Boolean
        ' The result is set to True before any work, and no later line in this method reassigns
        ' it.
        CreaTablas = True
        If AbrirBdD(True, False) Then
            Dim deAT As New pelmeDex.AuxiliarTablas

            With deAT
                ' Only configuracion is guarded by a HayTabla check; every other table below goes
                ' through IniciaLaTabla without one.
                If Not deBdD.HayTabla(cApp.cnnBdD, "configuracion") Then
                    IniciaLaTabla(lblSplash, "configuracion", deAT)
                    'Genera toda la estructura para configuración
                    .DefinirCampo("Dato", "VARCHAR(20) NOT NULL", Nothing)
                    .DefinirCampo("Contenido", "VARCHAR(100)", Nothing)
                    .DefinirCampo("Tipo", "CHAR(1)", "'C'")
                    .DefinirCampo("Comentario", "VARCHAR(70)", Nothing)

                    ' Key clauses go through DefinirCampo as the name with Nothing for type and
                    ' default, in the same list as the columns.
                    .DefinirCampo("PRIMARY KEY ( Dato )", Nothing, Nothing)

                    .FinalizarTabla(deBdD)
                End If
                RefrescaAviso(lblSplash, "Inicializa versión de bases de datos")
                ' Seeds VersionTablas with 0 and type "N" so that the LeeDato call that follows
                ' has a row to read.
                deBdD.IniciaDato("VersionTablas", 0, "N", "Versión de las bases de datos", cApp.cnnBdD, "configuracion")

                ' CByte throws an OverflowException for a stored value above 255 or below 0, and
                ' it fails on text that is not numeric.
                byVersion = CByte(deBdD.LeeDato("VersionTablas", cApp.cnnBdD, "configuracion", False))

                ' The helper keeps its state across tables inside the With block, so the order
                ' IniciaLaTabla, DefinirCampo, FinalizarTabla must hold for each table.
                IniciaLaTabla(lblSplash, "archivosvarios", deAT)
                .DefinirCampo("NombreArchivo", "VARCHAR(50)", Nothing)
                ' Defaults are passed as SQL literals, quotes included, so text defaults carry
                ' single quotes while numeric ones such as "0" do not.
                .DefinirCampo("Actualizado", "VARCHAR(19)", "'0000-00-00 00:00:00'")
                .DefinirCampo("Archivo", "MEDIUMBLOB", Nothing)

                ' The UNIQUE KEY on NombreArchivo stops two rows from holding the same file name.
                .DefinirCampo("UNIQUE KEY (NombreArchivo)", Nothing, Nothing)

                .FinalizarTabla(deBdD)
                '*******************************************************************

                IniciaLaTabla(lblSplash, "encargados", deAT)
                ' Id is AUTO_INCREMENT and becomes the PRIMARY KEY below; Vendedor gets its own
                ' UNIQUE KEY.
                .DefinirCampo("Id", "INTEGER UNSIGNED NOT NULL AUTO_INCREMENT", Nothing)
                .DefinirCampo("Vendedor", "VARCHAR(10)", "''")
                .DefinirCampo("PuntoDeVenta", "VARCHAR(10)", "''")
                .DefinirCampo("NombreComercial", "VARCHAR(70)", "''")

                .DefinirCampo("PRIMARY KEY (Id)", Nothing, Nothing)
                .DefinirCampo("UNIQUE KEY ( Vendedor )", Nothing, Nothing)

                .FinalizarTabla(deBdD)
                '*******************************************************************

                IniciaLaTabla(lblSplash, "modulos", deAT)
                .DefinirCampo("Modulo", "SMALLINT UNSIGNED NOT NULL", "0")
                .DefinirCampo("Nivel", "TINYINT UNSIGNED", "0")
                .DefinirCampo("Nombre", "VARCHAR(50)", "''")
                .DefinirCampo("Acceso", "CHAR(3)", "''")
                .DefinirCampo("DatoConfig", "VARCHAR(20)", "''")

                ' Modulo is the primary key, so each module number can appear only once in this
                ' table.
                .DefinirCampo("PRIMARY KEY (`Modulo`)", Nothing, Nothing)

                .FinalizarTabla(deBdD)

                IniciaLaTabla(lblSplash, "traspasar", deAT)
                .DefinirCampo("IdUsuario", "INTEGER UNSIGNED", "0")
                .DefinirCampo("Bodega", "VARCHAR(10)", "''")
                .DefinirCampo("NombreComercial", "VARCHAR(70)", "''")

                ' A plain KEY, not UNIQUE, so several rows may share one IdUsuario.
                .DefinirCampo("KEY ( IdUsuario )", Nothing, Nothing)

                .FinalizarTabla(deBdD)
                '*******************************************************************

                IniciaLaTabla(lblSplash, "usuarios", deAT)
                .DefinirCampo("Id", "INTEGER UNSIGNED NOT NULL AUTO_INCREMENT", Nothing)
                .DefinirCampo("Usuario", "TINYBLOB", Nothing)
                .DefinirCampo("Nombre", "TINYBLOB", Nothing)
                .DefinirCampo("Codigo", "TINYBLOB", Nothing)
                .DefinirCampo("Modulos", "BLOB", Nothing)
                ' The two color columns take the same numeric default, written as a literal
                ' without quotes.
                .DefinirCampo("ColorFondo", "INTEGER UNSIGNED", "14599344")
                .DefinirCampo("ColorFondoControles", "INTEGER UNSIGNED", "14599344")
                .DefinirCampo("FormatoNormal", "TINYINT UNSIGNED", "1")
                .DefinirCampo("MasDatos", "TINYBLOB", Nothing)

                .DefinirCampo("PRIMARY KEY (Id)", Nothing, Nothing)
                ' MySQL needs a prefix length to index a BLOB column, so only the first 20 bytes
                ' of Usuario are indexed.
                .DefinirCampo("KEY ( Usuario(20) )", Nothing, Nothing)

                .FinalizarTabla(deBdD)
                '*******************************************************************

                IniciaLaTabla(lblSplash, "usuariosconectados", deAT)
                .DefinirCampo("Id", "SMALLINT UNSIGNED NOT NULL AUTO_INCREMENT", Nothing)
                .DefinirCampo("Usuario", "VARCHAR(20)", "''")
                .DefinirCampo("Conectado", "TINYINT UNSIGNED", "0")
                ' Dates default to the zero date and times to '00:00' in CHAR(5) text rather than
                ' a TIME column.
                .DefinirCampo("FechaIngreso", "DATE", "'0000-00-00'")
                .DefinirCampo("HoraIngreso", "CHAR(5)", "'00:00'")
                .DefinirCampo("FechaSalida", "DATE", "'0000-00-00'")
                .DefinirCampo("HoraSalida", "CHAR(5)", "'00:00'")
                .DefinirCampo("Equipo", "VARCHAR(50)", Nothing)
                .DefinirCampo("IP", "VARCHAR(20)", Nothing)

                .DefinirCampo("PRIMARY KEY (Id)", Nothing, Nothing)
                ' Here Usuario is VARCHAR(20), so the 20-character prefix covers the whole column.
                .DefinirCampo("KEY ( Usuario(20) )", Nothing, Nothing)

                .FinalizarTabla(deBdD)
                '*******************************************************************
                If AbrirBdD(True, False) Then
                    RefrescaAviso(lblSplash, "Inicializando datos...")

                    '#### Este es todo el tema de los datos del MsgBox
                    IniciaEldato("ColorPrincipal", "Silver", "R", "Color fuerte")
                    IniciaEldato("ColorSecundario", "Gainsboro", "R", "Color suave")
                    IniciaEldato("ColorRaya", "Gray", "R", "Color suave")
                    IniciaEldato("GrosorRaya", "1", "N", "Grosor del subrayado de los Texboxes")
                    IniciaEldato("FondoNormal", "Gainsboro", "R", "Color del fondo para Texboxes")
                    IniciaEldato("EnGotFocus", "Azure", "R", "Color al obtener el foco los Texboxes")

                    IniciaEldato("MsgBColorMensaje", "Black", "R", "Color del texto del MsgBox")
                    IniciaEldato("MsgBDegradadoInicial", "Gray", "R", "Degradado inicial para el fondo")
                    IniciaEldato("MsgBDegradadoFinal", "Gainsboro", "R", "Degradado final para el fondo")
                    IniciaEldato("MsgBColorTitulo", "Gray", "R", "Color fondo de la barra de título")
                    IniciaEldato("MsgBLetrasTitulo", "White", "R", "Color texto de la barra de título")

                    ' Each button kind gets three entries (Normal, Down, Over), all following the
                    ' same naming pattern.
                    IniciaEldato("BtAcepNormal", "192, 255, 192", "R", "Color fondo ACEPTAR")
                    IniciaEldato("BtAcepDown", "Lime", "R", "Color oprimido ACEPTAR")
                    IniciaEldato("BtAcepOver", "LightGreen", "R", "Color mouseover ACEPTAR")
                    IniciaEldato("BtBorrNormal", "255, 192, 192", "R", "Color fondo BORRAR")
                    IniciaEldato("BtBorrDown", "Red", "R", "Color oprimido BORRAR")
                    IniciaEldato("BtBorrOver", "255, 128, 128", "R", "Color mouseover BORRAR")
                    IniciaEldato("BtAccNormal", "224, 224, 224", "R", "Color fondo ACCIÓN")
                    IniciaEldato("BtAccDown", "Gray", "R", "Color oprimido ACCIÓN")
                    IniciaEldato("BtAccOver", "Silver", "R", "Color mouseover ACCIÓN")
                    IniciaEldato("BtContNormal", "255, 255, 192", "R", "Color fondo CONTINUAR")
                    IniciaEldato("BtContDown", "Yellow", "R", "Color oprimido CONTINUAR")
                    IniciaEldato("BtContOver", "255, 255, 128", "R", "Color mouseover CONTINUAR")
                    IniciaEldato("BtGrabNormal", "192, 255, 255", "R", "Color fondo GRABAR")
                    IniciaEldato("BtGrabDown", "Cyan", "R", "Color oprimido GRABAR")
                    IniciaEldato("BtGrabOver", "128, 255, 255", "R", "Color mouseover GRABAR")
                    IniciaEldato("ClrSiNormal", "192, 255, 192", "R", "Color fondo SÍ")
                    IniciaEldato("ClrSiDown", "Lime", "R", "Color oprimido SÍ")
                    IniciaEldato("ClrSiOver", "LightGreen", "R", "Color mouseover SÍ")
                    IniciaEldato("ClrNoNormal", "255, 192, 192", "R", "Color fondo NO")
                    IniciaEldato("ClrNoDown", "Red", "R", "Color oprimido NO")
                    IniciaEldato("ClrNoOver", "255, 128, 128", "R", "Color mouseover NO")
                    '#### Este es todo el tema de los datos del MsgBox

                    RefrescaAviso(lblSplash, "Comprobando módulos...")
                    ' The list is built in memory first and handed over in one call to
                    ' SiCreaModulos.
                    Dim Modulos As New Microsoft.VisualBasic.Collection
                    Dim deMOD As New pelmeDex.AuxiliarModulos
                    ' Entries are added in display order, not in order of the last argument: 2
                    ' comes before 1, and 14 and 15 sit after 9.
                    deMOD.AgregaAcoleccion(Modulos, 1, "Usuario INACTIVO", 2)
                    deMOD.AgregaAcoleccion(Modulos, 1, "Catálogos", 1)
                    deMOD.AgregaAcoleccion(Modulos, 2, "     Usuarios", 3)
                    deMOD.AgregaAcoleccion(Modulos, 3, "          Registrar usuario", 4)
                    deMOD.AgregaAcoleccion(Modulos, 3, "          Modificar usuario", 5)
                    deMOD.AgregaAcoleccion(Modulos, 3, "          Eliminar usuario", 6)
                    deMOD.AgregaAcoleccion(Modulos, 3, "          Definir accesos", 7)
                    deMOD.AgregaAcoleccion(Modulos, 3, "          Listar usuarios", 8)
                    deMOD.AgregaAcoleccion(Modulos, 3, "          Ver contraseñas", 9)
                    deMOD.AgregaAcoleccion(Modulos, 2, "Encargados", 14)
                    deMOD.AgregaAcoleccion(Modulos, 2, "Traspasos", 15)
                    deMOD.AgregaAcoleccion(Modulos, 1, "Respaldos y restauración", 10)
                    deMOD.AgregaAcoleccion(Modulos, 2, "     Respaldo de informacion", 11)
                    deMOD.AgregaAcoleccion(Modulos, 2, "     Restauración de bases de datos", 12)
                    deMOD.AgregaAcoleccion(Modulos, 1, "Configuración", 13)
                    ' Receives the whole collection together with deBdD once it is fully built.
                    deMOD.SiCreaModulos(Modulos, deBdD)

                    RefrescaAviso(lblSplash, "Verificando usuario inicial")
                    Dim deAU As New pelmeDex.AuxiliarUsuarios
                    ' AsignaCodecs is given deAU before its default-user check runs.
                    AsignaCodecs(deAU)
                    ' Checks for and creates the default user through deBdD, passing the value
                    ' 500.
                    deAU.SiCreaUsuarioDefault(deBdD, 500)
                    deMOD = Nothing
                    deAU = Nothing
                End If
                ' The version comparison runs last, after all tables and seed data exist, so it
                ' reads the byVersion set earlier in this method.
                RefrescaAviso(lblSplash, "Verificando si actualiza tablas...")
                'Actualiza la versión de las tablas.
                ActualizaTablas(lblSplash)
            End With
            ' Releases the table helper once every table definition has been finalized.
            deAT = Nothing
        End If
    End Function
End Class
