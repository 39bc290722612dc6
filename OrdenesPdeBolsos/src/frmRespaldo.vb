''' <summary>
''' Backs up chosen databases by running a backup executable that sits beside the application; on
''' load, if that file is missing, it is extracted from the archivosvarios table of the
''' generalseldazo database. Three checkboxes carry the database names, and checking any of them
''' enables the proceed button. On click, each checked database is backed up in turn through one
''' shared RespaldoRestauracion object. The first start time and the last end time are collected in
''' HI and HF and then shown.
''' </summary>
Public Class frmRespaldo
    Const ExeRespaldador As String = "Respaldante.aec"

    Private stRuta As String = My.Application.Info.DirectoryPath
    Private HI As String 'Hora Inicial
    Private HF As String 'Hora Final
    Private Sub frmRespaldo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GrabaCoordenadas(Me)
    End Sub
    Private Sub frmRespaldo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CnnODBC As New Odbc.OdbcConnection
        ' DirectoryPath may lack a trailing backslash; adding one lets later concatenations such
        ' as stRuta & ExeRespaldador form valid paths.
        If vbRight(stRuta, 1) <> "\" Then
            stRuta = stRuta & "\"
        End If
        ' Extraction runs only when the file is absent, so later loads reuse the copy on disk.
        If Not IO.File.Exists(stRuta & ExeRespaldador) Then
            Dim deBin As New pelmeDex.CamposBinPZ
            If deBdD.AbrirBdD(CnnODBC, deBdD, "generalseldazo", True) Then
                deBin.ExtraeRPT(deBdD, "mysqldump.exe", CnnODBC, "archivosvarios", "Archivo", "Renglon", "Contenido", stRuta, ExeRespaldador)
            End If
            deBin = Nothing
            deBdD.CerrarBdD(CnnODBC)
        End If

        chkDePZ.Text = cApp.cBaseDDPZ
        chkPrincipal.Text = pblSuBaseDD

        lblRuta.Text = stRuta & "Respaldos"
        ' The prefix is fixed at load, so every backup from this form instance shares it, and each
        ' file name then adds the lowercased database name.
        lblIdent.Text = Format(Now(), "yyyyMMdd_HHmm_")
        BordearForm(Me, True, False, True, False)
    End Sub
    Private Sub chkPrincipal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrincipal.CheckedChanged
        VerificaCheks()
    End Sub

    Private Sub chkDePZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDePZ.CheckedChanged
        VerificaCheks()
    End Sub

    Private Sub chkGeneral_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGeneral.CheckedChanged
        VerificaCheks()
    End Sub
    Private Sub VerificaCheks()
        ' The button is enabled only while at least one box is checked.
        btnProceder.Enabled = chkPrincipal.Checked Or chkDePZ.Checked Or chkGeneral.Checked
    End Sub

    Private Sub RespaldaSegunCheck(ByVal elCheck As CheckBox, ByVal deRsp As pelmeDex.RespaldoRestauracion)
        With deRsp
            .ArchivoRespaldo = lblIdent.Text & LCase(elCheck.Text)
            .BaseDeDatos = LCase(elCheck.Text)
            .Respaldar()
            HF = .HoraFinal
            ' Only the first backup of a click sets HI, because btnProceder_Click clears it first;
            ' HF is overwritten each time, so it ends as the last backup's end.
            If HI = vbNullString Then
                HI = deRsp.HoraInicial
            End If
        End With
    End Sub
    Private Sub btnProceder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceder.Click
        Dim deRsp As New pelmeDex.RespaldoRestauracion
        With deRsp
            ' Clearing both keeps times from an earlier click out of this run's report.
            HI = Nothing 'Hora Inicial
            HF = HI 'Hora Final
            .Ejecutable = stRuta & ExeRespaldador
            .objBdD = deBdD
            .RutaRespaldo = lblRuta.Text
            .TipoDeArchivo = ".RSP"
            If chkPrincipal.Checked Then
                RespaldaSegunCheck(chkPrincipal, deRsp)
            End If
            If chkDePZ.Checked Then
                RespaldaSegunCheck(chkDePZ, deRsp)
            End If
            If chkGeneral.Checked Then
                RespaldaSegunCheck(chkGeneral, deRsp)
            End If
            lblTiempo.Text = "Hora de inicio: " & HI & ", hora de fin del respaldo: " & HF
            lblTiempo.Visible = True
        End With
    End Sub
End Class
