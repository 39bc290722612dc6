' Lets the user pick a .rsp backup file, shows the database name and time read from its file name,
' and after confirmation hands it to pelmeDex.RespaldoRestauracion to restore into a database
' named with an "aa" prefix. On load the form makes sure the file named by ExeRestaurador exists
' in the application folder, extracting it from a database table when missing, and that name and
' folder are passed to the restore object. btnBuscar_Click fills stBdD and lblArchivo, which
' btnProceder_Click then reads, so a file must be chosen first; the restore button stays disabled
' until then.
Imports System.Data.Odbc
Imports System.IO
Imports pelmeDex

Public Class frmRestauracion

    ''' <summary>
    ''' Application folder; Load appends a trailing backslash so file names can be concatenated to
    ''' it directly.
    ''' </summary>
    Private stRuta As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Database name parsed from the chosen backup file by btnBuscar_Click and read later by
    ''' btnProceder_Click.
    ''' </summary>
    Private stBdD As String
    Private Const ExeRestaurador As String = "Restaurador.aec"

    Private Sub frmRestauracion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' *************************************************************
        ' * Al cerrar este formulario grabo las coordenadas de origen *
        ' *************************************************************

        GrabaCoordenadas(Me)
    End Sub
    Private Sub frmRestauracion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CnnODBC As New OdbcConnection

        If vbRight(stRuta, 1) <> "\" Then
            stRuta = stRuta + "\"
        End If

        ' *****************************************
        ' * Extraer el ejecutable de restauración *
        ' *****************************************

        If Not File.Exists(stRuta + ExeRestaurador) Then
            Dim Binarios As New CamposBinPZ

            If deBdD.AbrirBdD(CnnODBC, deBdD, "generalseldazo", True) Then
                Binarios.ExtraeRPT(deBdD, "mysql.exe", CnnODBC, "archivosvarios", _
                        "Archivo", _
                        "Renglon", _
                        "Contenido", _
                        stRuta, ExeRestaurador)
            End If
            Binarios = Nothing

            ' Closing runs whether or not AbrirBdD succeeded.
            deBdD.CerrarBdD(CnnODBC)
        End If

        lblAviso.Text = "Al restaurar bases de datos la información que actualmente contienen " & _
                        "será reemplazada por la que se restaure. Por esta razón aconsejamos " & _
                        "que realice un respaldo antes de proceder a restaurar."
        ' Clearing the label fires lblArchivo_TextChanged, which disables btnProceder until a file
        ' is chosen.
        lblArchivo.Text = Nothing

        Call BordearForm(Me, True, False, True, False)
    End Sub
    Private Sub lblArchivo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblArchivo.TextChanged
        ' In VB an empty string equals Nothing, so an empty path from a cancelled dialog also
        ' disables the button.
        btnProceder.Enabled = (lblArchivo.Text <> Nothing)
    End Sub
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Dim stArchivo, stFecha As String
        Dim shPosicionIni, shPosicionFin As Short

        lblDescripcion.Text = Nothing
        lblArchivo.Text = Nothing

        With ofdDialogo
            .CheckFileExists = True
            .CheckPathExists = True
            .FileName = Nothing
            .Filter = "Archivos de respaldo (*.RSP)|*.rsp"
            .RestoreDirectory = True
            .InitialDirectory = My.Application.Info.DirectoryPath + "\" + "Respaldos"
            .Title = "Búsqueda de archivos de respaldo"

            .ShowDialog(Me)

            ' FileName was cleared above, so a cancelled dialog leaves the label empty and the
            ' parsing block below is skipped.
            lblArchivo.Text = Trim(.FileName)

            stArchivo = lblArchivo.Text

            If stArchivo <> Nothing Then
                ' ValidarRuta only warns; parsing continues whatever it finds.
                ValidarRuta(stArchivo)

                ' The file name is expected as AAAAMMDD_HHMM_base.rsp: the last "_" marks where
                ' the database name starts and the last directory separator where the file name
                ' starts.
                shPosicionIni = InStrRev(stArchivo, "_")
                shPosicionFin = InStrRev(stArchivo, IO.Path.DirectorySeparatorChar)

                stFecha = Mid(stArchivo, shPosicionFin + 1)
                stBdD = Mid(stArchivo, shPosicionIni + 1)

                ' ********************************************
                ' * Se reemplaza el ".RSP" por espacios vacíos, *
                ' * caracter indefinido.                       *
                ' **********************************************

                stBdD = Replace(stBdD, ".RSP", Nothing, Compare:=vbTextCompare)

                ' Everything before the last "_" of the file name is kept, leaving
                ' "AAAAMMDD_HHMM".
                shPosicionIni = InStrRev(stFecha, "_")
                stFecha = vbLeft(stFecha, shPosicionIni - 1)

                ' Characters 1-4 give the year, 5-6 the month and 7-8 the day, joined as
                ' day/month/year for DateValue; characters 10-11 and 12-13 give hours and minutes.
                stFecha = Format(DateValue(Mid$(stFecha, 7, 2) & "/" & Mid$(stFecha, 5, 2) & "/" & vbLeft(stFecha, 4)), cApp.cFormatoFechaLe) & " a las " & _
                                Mid$(stFecha, 10, 2) & ":" & Mid$(stFecha, 12, 2) & " hrs."

                lblDescripcion.Text = "Base de datos a restaurar: " & stBdD & vbCrLf & _
                                        "Respaldo efectuado el " & stFecha
            End If
        End With
    End Sub
    Private Sub btnProceder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceder.Click

        ' *************************
        ' * PROCEDE CON LA COPIA  *
        ' *************************

        Dim HoraInicial, HoraFinal, stMensaje As String

        If SiOno("Confirme si desea restaurar el respaldo en la base de datos " & _
                "«" & stBdD & "»:", "Restaurar información", True) Then

            With New pelmeDex.RespaldoRestauracion
                btnProceder.Enabled = False
                btnBuscar.Enabled = False

                .ArchivoRespaldo = lblArchivo.Text
                ' The restore target is the parsed name with "aa" prepended; ActualizaRestauradas
                ' below receives both names.
                .BaseDeDatos = "aa" + stBdD
                .Ejecutable = ExeRestaurador
                .RutaRespaldo = stRuta
                .objBdD = deBdD

                ' Restaurar returning 0 is the success path; any other value shows TextoError
                ' instead.
                If .Restaurar = 0 Then

                    HoraInicial = .HoraInicial
                    HoraFinal = .HoraFinal

                    ' stMensaje is appended now as a placeholder and later replaced by the
                    ' finished text.
                    stMensaje = vbCrLf & "Actualizando base de datos..."
                    lblDescripcion.Text &= vbCrLf & stMensaje

                    ' DoEvents lets the label repaint before the update call runs.
                    Call DoEvents()

                    .ActualizaRestauradas(stBdD, "aa" + stBdD, False)

                    ' The end time reported by Restaurar is replaced with the current time so it
                    ' also covers the update step.
                    HoraFinal = Format(Now, "yyyy-MM-dd HH:mm:ss")
                    lblDescripcion.Text &= vbCrLf & _
                                            "Hora de inicio: " & HoraInicial & vbCrLf & _
                                            "Hora final: " & HoraFinal

                    lblDescripcion.Text = Replace(lblDescripcion.Text, stMensaje, _
                                                  "Base de datos actualizada.")

                    Call DoEvents()
                Else
                    jlMsgBox(.TextoError, "Alerta", Nothing, MessageBoxIcon.Hand, 0, 1, 2, True)
                End If
                ' Both buttons are re-enabled after either branch.
                btnProceder.Enabled = True
                btnBuscar.Enabled = True
            End With
        End If
    End Sub
    Private Sub ValidarRuta(ByVal stArchivo As String)
        Dim stStr, stCarExtra, stCadena As String
        Dim shContador As Short

        ' The allowed set starts with a space, then separators, the dot, digits and lowercase
        ' letters.
        stCadena = Space(1)
        stCarExtra = Nothing
        stCadena &= "_"                 ' Guión bajo.
        stCadena &= "-"                 ' Guión medio 
        stCadena &= "\"                 ' Ruta (diagonal inversa).
        stCadena &= "/"                 ' Diagonal normal.
        stCadena &= ":"                 ' Separador de disco, casi siempre.
        stCadena &= "."
        ' Ahora, los números.
        For shContador = 48 To 57
            stCadena &= Chr(shContador)
        Next
        ' Ahora, cada letra minúscula:
        For shContador = 97 To 122
            stCadena &= Chr(shContador)
        Next

        ' Each character is lowercased before lookup, so uppercase letters pass; any other
        ' character, such as an accented letter, is appended to stCarExtra once per occurrence.
        For shContador = 1 To Len(stArchivo)
            stStr = LCase(Mid(stArchivo, shContador, 1))
            If InStr(stCadena, stStr, vbBinaryCompare) = 0 Then
                stCarExtra &= stStr
            End If
        Next

        ' Only a warning is shown; nothing is returned, so the caller goes on regardless.
        If stCarExtra <> Nothing Then
            jlMsgBox("El nombre del archivo elegido (o la ruta en la que se encuentra) contiene " & vbCrLf & _
                    "caracteres especiales ( " & stCarExtra & " ) los cuales pueden evitar que sea leido" & vbCrLf & _
                    "correctamente el archivo de respaldo.", "Alerta", Nothing, MessageBoxIcon.Exclamation, 0, 1, 2, True)
        End If
    End Sub
End Class
