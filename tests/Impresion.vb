Imports System.IO
Imports OrdenesPdeBolsos

''' <summary>
''' Printing through the stand-in of the Crystal Reports control, and the template timer.
''' </summary>
Public Class Impresion
    ''' <summary>
    ''' The template has two DataFile lines, only the first starting with "datos", plus one plain
    ''' line. The expected DataFiles below rewrite only the first to datos01.
    ''' </summary>
    Private Const Plantilla As String = "DataFile=datos.pedidos" & vbLf & "DataFile=otros.clientes" & vbLf & "Etiqueta de prueba" & vbLf

    Private Function Contenido(ByVal stNombre As String) As String
        ' Returns Nothing when no row has that name; otherwise it returns the stored bytes decoded
        ' as UTF-8.
        Dim Archivo As Object = Valor("SELECT Archivo FROM bddtraspasos.archivosvarios WHERE NombreArchivo = ?", stNombre)
        Return If(Archivo Is Nothing, Nothing, Text.Encoding.UTF8.GetString(CType(Archivo, Byte())))
    End Function

    ''' <summary>
    ''' The templates reach the table at the next start, from SubirArchivos.
    ''' </summary>
    Private Sub SubirPlantillas(ByVal ParamArray stNombres() As String)
        ' Sesion and then Cerrar leave the program closed, so that Arrancar below is a new start
        ' that uploads the files written here.
        Programa.Sesion()
        Programa.Cerrar()
        ' Removes every stored .rpt, so only the names given to this call exist in the table.
        Ejecutar("DELETE FROM bddtraspasos.archivosvarios WHERE NombreArchivo LIKE '%.rpt'")
        For Each stNombre As String In stNombres
            File.WriteAllText(Path.Combine(RutaPrograma, "SubirArchivos", stNombre), Plantilla)
        Next
        ' AvisosVistos becomes the failure message if the start does not succeed.
        Assert.True(Arrancar(), AvisosVistos())
        OlvidarRespuestas()
        EnUI(Sub() cApp.cBaseDDPZ = "datos01")
    End Sub

    <Fact>
    Public Sub LasEtiquetasSeImprimenConSuPlantilla()
        ' etincorrecto.rpt is never uploaded, so its print raises the "Alerta" message that is
        ' answered and checked below.
        SubirPlantillas("etcorrecto.rpt", "etempaque.rpt")
        Assert.Equal(Plantilla, Contenido("etcorrecto.rpt"))
        Dim stEjecuciones As String = Nothing
        ResponderMensaje("Alerta")
        EnUI(Sub()
                 Dim deImpresiones As New clsImpresiones
                 deImpresiones.ImprimirEtiqCorrecta()
                 deImpresiones.ImprimirEtiqIncorrecta()
                 deImpresiones.ImprimirEtiquetaEmpaque()
                 ' Each run's record is joined with a "--" line between them.
                 stEjecuciones = String.Join(vbLf & "--" & vbLf, Formas.MenuDashBoard.AxCrRp.Ejecuciones.ToArray)
             End Sub)
        Dim stCarpeta As String = Path.Combine(RutaPrograma, "DeCrystalReports")
        ' The expected path drops the trailing "/" of RutaPrograma and then adds
        ' backslash-separated parts.
        Assert.Contains("Reporte=" & RutaPrograma.TrimEnd("/"c) & "\DeCrystalReports\etcorrecto.rpt", stEjecuciones)
        Assert.Contains("Reporte=" & RutaPrograma.TrimEnd("/"c) & "\DeCrystalReports\etempaque.rpt", stEjecuciones)
        Assert.Contains("Contenido=" & Plantilla, stEjecuciones)
        ' Only the data files of the point of sale ("datos…") are pointed at its database.
        Assert.Contains("DataFiles=datos01.pedidos,otros.clientes", stEjecuciones)
        Assert.Contains("Destino=1" & vbLf & "Conexion=DSN=myodbc3-test;SERVER=localhost;DB=bddtraspasos;UID=bolsos;PWD=bolsos;", stEjecuciones)
        Assert.Contains("No se localizó el archivo «etincorrecto.rpt» en la tabla de reportes", AvisosVistos())
        ' No template copy may be left in DeCrystalReports after printing.
        Assert.Empty(Directory.GetFiles(stCarpeta, "*.rpt"))
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub

    <Fact>
    Public Sub EnEdicionLaPlantillaEditadaVuelveALaTabla()
        SubirPlantillas("etcorrecto.rpt")
        Dim stPlantilla As String = Path.Combine(RutaPrograma, "ParaCrystalReports", "etcorrecto.rpt")
        ' The report designer stand-in: a process by the designer's name.
        Dim stDiseñador As String = Path.Combine(Path.GetTempPath(), "crw32")
        File.Copy("/bin/sleep", stDiseñador, True)
        ' The process runs for 60 seconds unless it is killed in Finally.
        Dim prDiseñador As Process = Process.Start(New ProcessStartInfo(stDiseñador, "60") With {.UseShellExecute = False})
        Try
            EnUI(Sub()
                     cApp.EditarFormato = True
                     Dim deImpresiones As New clsImpresiones
                     deImpresiones.ImprimirEtiqCorrecta()
                     Assert.True(Formas.MenuDashBoard.tmrCrysRep.Enabled)
                 End Sub)
            Assert.True(File.Exists(stPlantilla))
            ' CStr of an unset Tag gives "", so the wait keeps polling without throwing until the
            ' Tag holds a tab.
            Assert.True(EsperarQue(Function() CStr(Formas.MenuDashBoard.tmrCrysRep.Tag).Contains(vbTab)))
            File.WriteAllText(stPlantilla, Plantilla & "Editada" & vbLf)
            ' A write time a minute ahead makes the file read as newer than any time noted before,
            ' even with coarse file timestamps.
            File.SetLastWriteTime(stPlantilla, Now.AddMinutes(1))
            ' Each poll runs on the UI thread through EnUI, and the failure message shows what the
            ' table holds at that moment.
            Assert.True(EsperarQue(Function() Contenido("etcorrecto.rpt").EndsWith("Editada" & vbLf)), Contenido("etcorrecto.rpt"))
        Finally
            ' The process is killed in Finally so it never outlives a failing test, and its end is
            ' what the last wait depends on.
            prDiseñador.Kill()
        End Try
        ' Once the designer is gone, the template is cleaned up and the timer stops.
        Assert.True(EsperarQue(Function() Not File.Exists(stPlantilla) AndAlso Not Formas.MenuDashBoard.tmrCrysRep.Enabled))
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub
End Class
