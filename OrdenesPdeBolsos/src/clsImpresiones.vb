Imports pelmeDex

''' <summary>
''' Prints Crystal Reports label files: each public method sets the .rpt file name on the shared
''' clsImpresion object and then calls Imprimir, which fills in the database, report control, timer
''' and report folder before printing.
''' </summary>
Public Class clsImpresiones

    Private prRuta = My.Application.Info.DirectoryPath
    Private deImpre As New clsImpresion

    Sub New()
        If vbRight(prRuta, 1) <> "\" Then prRuta = prRuta + "\"c
    End Sub

    Private Sub Imprimir()

        With deImpre
            '-- Propiedades
            .BaseDeDatosPZ = cApp.cBaseDDPZ
            .ObjetoBdD = deBdD
            .ObjetoCrystalReports = MenuDashBoard.AxCrRp
            .ObjetoTimer = MenuDashBoard.tmrCrysRep
            .RutaArchivosRPT = prRuta + "DeCrystalReports"
            .VistaPrevia = False

            If .Imprimir = False Then
                jlMsgBox("Error al imprimir:" & vbNewLine & .MotivoError, "Alerta", Nothing, Windows.Forms.MessageBoxIcon.Error, 0, 1, 2, True)
            End If
        End With

        ' A new clsImpresion replaces the used one, so the next print sets its file name on a
        ' fresh object.
        deImpre = New clsImpresion

    End Sub

    Public Sub ImprimirEtiqCorrecta()

        deImpre.ArchivoRPT = "etcorrecto.rpt"
        Imprimir()

    End Sub

    Public Sub ImprimirEtiqIncorrecta()

        deImpre.ArchivoRPT = "etincorrecto.rpt"
        Imprimir()

    End Sub

    Public Sub ImprimirEtiquetaEmpaque()

        deImpre.ArchivoRPT = "etempaque.rpt"
        Imprimir()

    End Sub

End Class
