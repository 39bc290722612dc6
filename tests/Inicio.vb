Imports System.IO
Imports OrdenesPdeBolsos

''' <summary>
''' Checks a first start on an empty server: once the database is dropped, Arrancar must reach the
''' dashboard after creating the program's folders, seven tables, fifteen modules and a connected
''' ADMIN session.
''' </summary>
Public Class Inicio
    <Fact>
    Public Sub ArrancaCreaLaBaseYEntraAlTablero()
        ' Cerrar comes first so that the Main checked here starts against the dropped database,
        ' not one left running by another test.
        Programa.Cerrar()
        OlvidarRespuestas()
        Ejecutar("DROP DATABASE IF EXISTS bddtraspasos")
        Preparar()
        ' The notices seen so far are the failure message, so a start that never shows the
        ' dashboard reports why.
        Assert.True(Arrancar(), AvisosVistos())

        For Each stCarpeta As String In New String() {"SubirArchivos", "DeCrystalReports", "ParaCrystalReports", "Respaldos"}
            Assert.True(Directory.Exists(Path.Combine(RutaPrograma, stCarpeta)), RutaPrograma & stCarpeta)
        Next
        Assert.Equal(7L, CLng(Valor("SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_SCHEMA = 'bddtraspasos'")))
        Assert.Equal("1", Valor("SELECT Contenido FROM bddtraspasos.configuracion WHERE Dato = 'VersionTablas'"))
        Assert.Equal(15L, CLng(Valor("SELECT COUNT(*) FROM bddtraspasos.modulos")))
        Assert.Equal("ADMIN", pbUsers.Usuario)
        Assert.Equal(1, pbUsers.IdUsuario)
        Assert.Equal(1L, CLng(Valor("SELECT COUNT(*) FROM bddtraspasos.usuariosconectados WHERE Usuario = 'ADMIN' AND Conectado = 1")))
        EnUI(Sub()
                 Assert.Equal("Órdenes de bolsos", Formas.MenuDashBoard.lblTitulo.Text)
                 Assert.Equal(Color.Silver, cApp.Efec.ColorFuerte)
             End Sub)
        Assert.DoesNotContain("INESPERADO", AvisosVistos())
    End Sub
End Class
