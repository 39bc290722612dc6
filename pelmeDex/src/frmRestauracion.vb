Imports System.IO

Public Class frmRestauracion
    'Actualizada 12/enero/2006
    'Proceso independiente para restaurar información de los respaldos efectuados
    'Estructura del comando no planeado ver 0.1
    'pelmeDex.exe /r:RutaCompletaAlRespaldo
    Private blEntrando As Boolean
    Private blInterrumpido As Boolean
    Private cnnBdD As Odbc.OdbcConnection 'Que es la conexión odbc
    Private inRegActG As Integer
    Private inRegsTot As Integer
    Private shHandMain As Short
    Private shTablas As Short
    Private shArchivos As Short
    Private shHandResp As Short
    Private shTablaActual As Short
    Private stSello As String
    Private stArchivoResp As String
    Private Const CONSTRREFRESHREGS As Short = 1000
    ''' <summary>
    ''' Restaurar returns this value. It is 0 when the restore is done, 2 when the connection could
    ''' not be opened and 3 when the tool failed or threw. It keeps 1 if the window closes before
    ''' Activated runs.
    ''' </summary>
    Public byRetorno As Byte = 1
    Public mvBdD As New BasesDD
    Public mvNombreArch As String
    Public mvExeDump As String
    Public mvBdDaRestaurar As String
    ''' <summary>
    ''' It stays Nothing unless something fails. Restaurar turns Nothing into Space(0).
    ''' </summary>
    Public mvError As String
    Public mvRutaApp As String
    ''' <summary>
    ''' The command goes to cmd.exe as a single input line, and cmd's redirection feeds the backup
    ''' file to the tool's input. For example, tool.exe with "--force --database=d" and file r.sql
    ''' gives tool.exe --force --database=d&lt;"r.sql". A relative file name is taken from
    ''' mvRutaApp.
    ''' </summary>
    Private Sub Ejecutar(ByVal comando As String, ByVal argumento As String)
        'Comando que lanza ejecución
        Me.Cursor = Cursors.WaitCursor
        lblMonitor.Text = "Efectuando restauración... " & vbNewLine
        ' The label is repainted before the thread blocks on the child process.
        Me.Refresh()
        Dim objProcess As New System.Diagnostics.Process()
        objProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        objProcess.StartInfo.CreateNoWindow = True
        objProcess.StartInfo.RedirectStandardOutput = True
        objProcess.StartInfo.RedirectStandardInput = True
        objProcess.StartInfo.UseShellExecute = False
        objProcess.StartInfo.WorkingDirectory = mvRutaApp
        objProcess.StartInfo.FileName = "cmd.exe"
        Try
            lblMonitor.Text &= "Restaurando " & mvBdDaRestaurar & vbNewLine
            lblMonitor.Text &= "Archivo de respaldo " & mvNombreArch & vbNewLine
            lblMonitor.Text &= "Iniciado a las " & Format(Now, "long time") & vbNewLine
            Application.DoEvents()
            objProcess.Start()
            Dim objStreamWriter As StreamWriter = objProcess.StandardInput
            objStreamWriter.WriteLine(comando & Space(1) & argumento & "<""" & mvNombreArch & """")
            ' Closing the input lets cmd end after its single line. Without this, cmd waits for
            ' more input and ReadToEnd never returns.
            objStreamWriter.Close()
            Dim objStreamReader As StreamReader = objProcess.StandardOutput
            ' The output is read to the end before WaitForExit, so a full output pipe cannot hold
            ' the child process up.
            Dim elDump As String = objStreamReader.ReadToEnd()
            objProcess.WaitForExit()
            'elDump debe ser la salida del proceso
            lblMonitor.Text &= elDump & vbNewLine
            lblMonitor.Text &= "Id del proceso " & objProcess.Id.ToString & vbNewLine
            lblMonitor.Text &= "Finalizado a las " & objProcess.ExitTime.ToLongTimeString
            ' byRetorno was 0 before the call, so a zero exit code leaves it at 0.
            If objProcess.ExitCode <> 0 Then
                mvError = "Error:" & vbNewLine & "La restauración terminó con el código" & Str(objProcess.ExitCode)
                byRetorno = 3
            End If
            objProcess.Close()
        Catch ex As Exception
            lblMonitor.Text = "Error:" & vbNewLine & ex.Message
            mvError = lblMonitor.Text
            byRetorno = 3
        End Try
        Application.DoEvents()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'Se dispara al cargar
        If blEntrando = True Then
            blEntrando = False
            If mvBdD.AbrirConexion(cnnBdD, mvBdD, True) Then
                ' Backticks are doubled so that any name is quoted as one identifier. The database
                ' is dropped and created again, so no table absent from the backup survives the
                ' restore.
                mvBdD.EjecutarSQL(mvBdD, "DROP DATABASE IF EXISTS `" & Replace(mvBdDaRestaurar, "`", "``") & "`", False)
                mvBdD.EjecutarSQL(mvBdD, "CREATE DATABASE IF NOT EXISTS `" & Replace(mvBdDaRestaurar, "`", "``") & "`", False)
                Dim lsArgum As String = "--force"
                lsArgum &= " --host=" & mvBdD.cRuta
                lsArgum &= " --user=" & mvBdD.cUsuario
                If mvBdD.cPassword <> Nothing Then lsArgum &= " --password=" & mvBdD.cPassword
                lsArgum &= " --database=" & mvBdDaRestaurar
                ' byRetorno is set to 0 before the tool runs, and Ejecutar lowers it to 3 on
                ' failure.
                byRetorno = 0
                PonerAviso("Restaurando " & mvBdDaRestaurar)
                Ejecutar(mvExeDump, lsArgum)
            Else
                byRetorno = 2
            End If
            mvBdD.CerrarBdD(cnnBdD)
            PonerAviso("Resultado" & Str(byRetorno))
            Dim deUtilerias As New Utilerias
            ' Utilerias.Sleep keeps the window repainting for 2.1 seconds, so the result can be
            ' read before the window closes.
            deUtilerias.Sleep(2100)
            deUtilerias = Nothing
            ' Closing the window ends ShowDialog in Restaurar, which then reads byRetorno and
            ' mvError.
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub elForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Dispara la ventana
        blEntrando = True
        blInterrumpido = False
        lblBaseDD.Text = mvBdDaRestaurar
        lblRuta.Text = mvNombreArch
        lblRuta.Focus()
        PonerAviso("Preparando entorno para restauración...")
    End Sub
    Private Sub PonerAviso(ByVal elAviso As String)
        lblAviso.Text = elAviso
        ' DoEvents repaints the label at once, because the UI thread stays busy until the restore
        ' ends.
        Application.DoEvents()
    End Sub

    Private Sub btnMinimizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinimizar.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

End Class
