Imports System.IO
Imports OrdenesPdeBolsos

''' <summary>
''' Backup and restore, with the stored tools run through the cmd.exe stand-in.
''' </summary>
Public Class Respaldos
    ''' <summary>
    ''' Backups land in this folder, under Salida; Respaldar empties it first, so the file checks
    ''' below only ever see what the latest backup wrote.
    ''' </summary>
    Private ReadOnly stCarpeta As String = Path.Combine(Salida, "Respaldos")

    ''' <summary>
    ''' Backs up through the Respaldo button with every box ticked; answers the form's identification.
    ''' </summary>
    Private Function Respaldar() As String
        Programa.Sesion()
        OlvidarRespuestas()
        ' Old backups and the previously stored dump tool are deleted before the backup runs, so
        ' the later File.Exists and ReadAllText checks can only pass on files written by this run.
        For Each stArchivo As String In Directory.GetFiles(stCarpeta)
            File.Delete(stArchivo)
        Next
        File.Delete(Path.Combine(Salida, "Respaldante.aec"))
        ' Filled only inside the form handler, after the backup has run; it stays Nothing if
        ' frmRespaldo never comes up.
        Dim stIdent As String = Nothing
        ' The answer is registered before any menu click, because the click at the end is what
        ' opens frmRespaldo.
        Responder(Function(f) f.Name = "frmRespaldo",
                  Sub(f)
                      Dim frmResp As frmRespaldo = CType(f, frmRespaldo)
                      frmResp.chkPrincipal.Checked = True
                      frmResp.chkDePZ.Checked = True
                      frmResp.chkGeneral.Checked = True
                      Pulsar(frmResp.btnProceder)
                      ' Both times must be in HH:mm:ss form and are read only after Proceder has
                      ' been pressed.
                      Assert.Matches("^Hora de inicio: \d\d:\d\d:\d\d, hora de fin del respaldo: \d\d:\d\d:\d\d$", frmResp.lblTiempo.Text)
                      ' The identification label is the file-name prefix of every backup, shaped
                      ' like yyyyMMdd_HHmm_, as RespaldaLasBasesMarcadas checks.
                      stIdent = frmResp.lblIdent.Text
                      frmResp.Close()
                  End Sub)
        ' The Respaldo button sits inside a group; the group is clicked only when the button is
        ' still hidden after the wait, since clicking an open group hides its buttons again, as
        ' Tablero shows for Catalogos.
        If Not EsperarQue(Function() Buscar(Formas.MenuDashBoard, Function(c) c.Name = "Respaldo").Visible, 1) Then PulsarMenu("RespaldoRestauracion")
        PulsarMenu("Respaldo")
        Return stIdent
    End Function

    <Fact>
    Public Sub RespaldaLasBasesMarcadas()
        Dim stIdent As String = Respaldar()
        ' The prefix is 8 digits, an underscore, 4 digits and a trailing underscore, so names come
        ' out as that prefix followed directly by the base, as in the next lines.
        Assert.Matches("^\d{8}_\d{4}_$", stIdent)
        For Each stBase As String In New String() {"bddtraspasos", "generalseldazo"}
            Dim stRespaldo As String = Path.Combine(stCarpeta, stIdent & stBase & ".RSP")
            Assert.True(File.Exists(stRespaldo), stRespaldo)
            ' Each checked base's dump must hold the archivosvarios table definition.
            Assert.Contains("CREATE TABLE `archivosvarios`", File.ReadAllText(stRespaldo))
        Next
        ' The dump tool is the stored script, its chunks joined in order.
        Dim stHerramienta As String = File.ReadAllText(Path.Combine(Salida, "Respaldante.aec"))
        ' Only the first and last lines are checked, and both with bare LF endings, so CRLF line
        ' endings in the stored tool would fail both asserts.
        Assert.StartsWith("#!/bin/sh" & vbLf, stHerramienta)
        Assert.EndsWith("exec mysqldump ""$@""" & vbLf, stHerramienta)
        ' No notice seen during the test may contain INESPERADO.
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub

    ''' <summary>
    ''' Answers the backup file search by typing the path into the editable DropDown combo, which
    ''' skips any fixed-list combo, then pressing Open.
    ''' </summary>
    Private Sub Elegir(ByVal stRespaldo As String)
        Responder(Function(f) f.Text = "Búsqueda de archivos de respaldo",
                  Sub(f)
                      Buscar(f, Function(c) TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown).Text = stRespaldo
                      Boton(f, "Open").PerformClick()
                  End Sub)
    End Sub

    <Fact>
    Public Sub RestauraUnRespaldoSobreSuBase()
        Programa.Sesion()
        ' The table is emptied before the backup, so the backup holds zero rows; the row inserted
        ' afterwards must be gone once the restore succeeds.
        Ejecutar("DELETE FROM bddtraspasos.encargados")
        Dim stIdent As String = Respaldar()
        Ejecutar("INSERT INTO bddtraspasos.encargados (Vendedor, PuntoDeVenta, NombreComercial) VALUES ('V02', 'datos01', 'TIENDA CENTRO')")
        Dim stRespaldo As String = Path.Combine(stCarpeta, stIdent & "bddtraspasos.RSP")
        ' Same format as the identification, trailing underscore included; the seconds are not in
        ' it, so the expected description is built to the minute only.
        Dim dtRespaldo As Date = Date.ParseExact(stIdent, "yyyyMMdd_HHmm_", Nothing)
        ' A folder with an "ñ" gets the form's warning that the file may not be read.
        Dim stConEñe As String = Path.Combine(stCarpeta, "año", stIdent & "bddtraspasos.RSP")
        Directory.CreateDirectory(Path.GetDirectoryName(stConEñe))
        File.Copy(stRespaldo, stConEñe, True)
        ' The two searches at btnBuscar are answered in order: first the path with ñ plus its
        ' alert, then the plain path.
        Elegir(stConEñe)
        ResponderMensaje("Alerta")
        Elegir(stRespaldo)
        ' The restore runner works, and closes itself, once activated; twice, as the first
        ' restore fails.
        For inVez As Integer = 1 To 2
            ' Each restore attempt is confirmed with Sí and then brings up a
            ' pelmeDex.frmRestauracion window, which is activated.
            ResponderMensaje("Restaurar información", "&Sí")
            Responder(Function(f) TypeOf f Is pelmeDex.frmRestauracion, AddressOf Activar)
        Next
        ' This alert answers the failure of the first restore, whose text is checked after the
        ' menu click.
        ResponderMensaje("Alerta")
        Dim stDescripcion As String = Nothing
        ' The TypeOf test keeps this handler to the project's own frmRestauracion, not the
        ' pelmeDex one answered above.
        Responder(Function(f) f.Name = "frmRestauracion" AndAlso TypeOf f Is frmRestauracion,
                  Sub(f)
                      Dim frmRest As frmRestauracion = CType(f, frmRestauracion)
                      Pulsar(frmRest.btnBuscar)
                      ' The first search keeps the ñ path in the label even though the alert was
                      ' shown.
                      Assert.Equal(stConEñe, frmRest.lblArchivo.Text)
                      Pulsar(frmRest.btnBuscar)
                      Assert.Equal("Base de datos a restaurar: bddtraspasos" & vbCrLf & "Respaldo efectuado el " &
                                   Format(dtRespaldo, "dd/MMM/yyyy") & " a las " & Format(dtRespaldo, "HH:mm") & " hrs.", frmRest.lblDescripcion.Text)
                      ' A backup gone by then makes the restore tool fail, which is told.
                      File.Move(stRespaldo, stRespaldo & ".aparte")
                      Pulsar(frmRest.btnProceder)
                      ' The file is put back before the second Proceder, so only the first attempt
                      ' fails.
                      File.Move(stRespaldo & ".aparte", stRespaldo)
                      Pulsar(frmRest.btnProceder)
                      stDescripcion = frmRest.lblDescripcion.Text
                      frmRest.Close()
                  End Sub)
        PulsarMenu("Restauracion")
        Assert.Contains("caracteres especiales ( ñ )", AvisosVistos())
        Assert.Contains("La restauración terminó con el código 1", AvisosVistos())
        Assert.Contains("Base de datos actualizada.", stDescripcion)
        ' The restored base has the empty table of the backup, so the row inserted after it is
        ' gone.
        Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM bddtraspasos.encargados")))
        ' No schema named aabddtraspasos may be left after the two attempts.
        Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = 'aabddtraspasos'")))
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub
End Class
