' Prints or previews a Crystal Reports file stored as a BLOB in the archivosvarios table. The
' caller first sets the write-only properties (database object, Crystal control, file name and
' folder, filter, formulas, timer), then calls Imprimir. Imprimir opens the database, writes the
' report to disk, stores the ODBC settings and repoints "datos" data files. It then applies the
' filter, formulas and connection string and either runs the report or opens it for editing.
' Errors are kept in MotivoError, and Imprimir returns True only when that text is empty.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing.PrinterSettings
Imports System.Runtime.InteropServices

Public Class clsImpresion
    ''' <summary>
    ''' ANSI Win32 call that makes the named printer the system default; its Boolean result is
    ''' ignored in PredeterminarImpresora.
    ''' </summary>
    Private Declare Function SetDefaultPrinter Lib "winspool.drv" Alias "SetDefaultPrinterA" (ByVal pszPrinter As String) As Boolean

    Private dtR As Odbc.OdbcDataReader = Nothing
    ''' <summary>
    ''' Assigned to the report's Destination: 0 when VistaPrevia is True, 1 otherwise.
    ''' </summary>
    Private inDestinoImpresion As Byte = 1
    Private prCnn As Odbc.OdbcConnection
    Private mvCrRp As AxCrystal.AxCrystalReport
    Private mvObjBdD As pelmeDex.BasesDD
    Private mvFormulas As New Collection
    Private mvArchivoRPT, mvRutaArchivosRPT As String
    Private mvBdDpz As String
    Private mvUserPrinter As String
    Private mvCadenaLasFechas As String
    ''' <summary>
    ''' Empty means success; Imprimir clears it at the start of each call and compares against it to
    ''' decide its result.
    ''' </summary>
    Private mvMotivoError As String = Space(0)
    Private mvFiltro As String = Space(0)
    Private mvTimer As System.Windows.Forms.Timer

    Public WriteOnly Property ArchivoRPT() As String
        Set(ByVal vNewValue As String)
            mvArchivoRPT = vNewValue
            ' Appends ".rpt" when the name lacks it, so "Orden" becomes "Orden.rpt" and the
            ' database lookup uses the full name.
            If vbRight(mvArchivoRPT, 4) <> ".rpt" Then
                mvArchivoRPT = mvArchivoRPT & ".rpt"
            End If
        End Set
    End Property

    Public WriteOnly Property BaseDeDatosPZ() As String
        Set(ByVal vNewValue As String)
            mvBdDpz = vNewValue
        End Set
    End Property

    Public WriteOnly Property CadenaDeFechas() As String
        Set(ByVal vNewValue As String)
            mvCadenaLasFechas = vNewValue
        End Set
    End Property

    Public WriteOnly Property Filtro() As String
        Set(ByVal vNewValue As String)
            mvFiltro = vNewValue
        End Set
    End Property

    Public WriteOnly Property Formulas() As Collection
        Set(ByVal vNewValue As Collection)
            ' esta coleccion debe
            ' traer pareados los campos y los valores
            ' Fecha, CDate("2006/01/01")
            ' Texto1, "HOLA"
            ' Items are paired to the report's Formulas by position: item 1 goes to index 0.
            mvFormulas = vNewValue
        End Set
    End Property

    Public ReadOnly Property MotivoError() As String
        Get
            Return mvMotivoError
        End Get
    End Property

    Public WriteOnly Property ObjetoBdD() As pelmeDex.BasesDD
        Set(ByVal vNewValue As pelmeDex.BasesDD)
            mvObjBdD = vNewValue
        End Set
    End Property

    Public WriteOnly Property ObjetoCrystalReports() As AxCrystal.AxCrystalReport
        Set(ByVal vNewValue As AxCrystal.AxCrystalReport)
            mvCrRp = vNewValue
        End Set
    End Property

    Public WriteOnly Property ObjetoTimer() As System.Windows.Forms.Timer
        Set(ByVal vNewValue As System.Windows.Forms.Timer)
            mvTimer = vNewValue
        End Set
    End Property

    Public WriteOnly Property RutaArchivosRPT() As String
        Set(ByVal vNewValue As String)
            mvRutaArchivosRPT = vNewValue
            ' Guarantees a trailing backslash so the folder and file name can be concatenated into
            ' a path.
            If vbRight(mvRutaArchivosRPT, 1) <> "\" Then
                mvRutaArchivosRPT = mvRutaArchivosRPT & "\"
            End If
        End Set
    End Property

    Public WriteOnly Property UsuarioImpresion() As String
        Set(ByVal vNewValue As String)
            mvUserPrinter = vNewValue
        End Set
    End Property

    Public WriteOnly Property VistaPrevia() As Boolean
        Set(ByVal vNewValue As Boolean)
            inDestinoImpresion = IIf(vNewValue = True, 0, 1)
        End Set
    End Property

    Public Function ImpresoraPredeterminada() As String
        ' A new PrinterSettings starts out pointing at the system default printer, so its
        ' PrinterName is the current default.
        ImpresoraPredeterminada = New System.Drawing.Printing.PrinterSettings().PrinterName
    End Function

    Public Function Imprimir() As Boolean
        ' REGLAS PUESTAS EN CODIGO ***
        ' esta funcion debe construir cadenas de conexión
        ' debe extraer el archivo de la BD
        ' debe guardarlo en una localidad del disco
        ' hacerle unas reconfiguraciones al archivo LOCALMENTE
        ' para cambiar apuntadores a archivos de DATOS, imagenes, etc.

        Dim bytI As Byte
        Dim ubic As Short
        Dim stArchivosRPT As String
        Dim Archivos As New pelmeDex.Archivos
        Dim ODBC As pelmeDex.Conexion

        mvMotivoError = Space(0)
        If cApp.EditarFormato = True Then
            ' In edit mode the report is written to the ParaCrystalReports folder instead of
            ' DeCrystalReports.
            mvRutaArchivosRPT = Replace(mvRutaArchivosRPT, "DeCrystalReports", "ParaCrystalReports")
        End If

        If mvObjBdD.AbrirBdD(prCnn) Then
            If mvObjBdD.AbrirConsulta(dtR, prCnn, _
            "archivosvarios WHERE NombreArchivo = '" & Replace(Replace(mvArchivoRPT, "\", "\\"), "'", "''") & "' LIMIT 1") Then
                mvObjBdD.ExtraerArchivoBLOB(dtR.Item("Archivo"), mvRutaArchivosRPT & mvArchivoRPT)
                ODBC = New pelmeDex.Conexion

                ' Existence is checked after extraction, so a failed BLOB write is reported as a
                ' missing file.
                If Not Archivos.HayArchivo(mvRutaArchivosRPT & mvArchivoRPT) Then
                    mvMotivoError = CambXXX("No existe el archivo «XXX»", mvRutaArchivosRPT & mvArchivoRPT)
                Else
                    Try
                        ODBC.GuardaEnODBCs(mvObjBdD, "Software\ODBC\ODBC.INI\myodbc3-test")
                        mvCrRp.ReportFileName = mvRutaArchivosRPT & mvArchivoRPT
                        ' RetrieveDataFiles gives the count and DataFiles is zero-based, hence
                        ' bytI - 1; only names starting with "datos" (compared lowercased) are
                        ' repointed, e.g. "datos.mdb" with ubic 6 becomes mvBdDpz & ".mdb".
                        For bytI = 1 To mvCrRp.RetrieveDataFiles()
                            stArchivosRPT = mvCrRp.DataFiles(bytI - 1).ToLower
                            If vbLeft(stArchivosRPT, 5) = "datos" Then
                                ubic = InStr(stArchivosRPT, ".")
                                If ubic > 0 Then
                                    mvCrRp.DataFiles(bytI - 1) = mvBdDpz + Mid(stArchivosRPT, ubic)
                                End If
                            End If
                        Next
                        ' Files whose names start with "fmt" are forced to preview when
                        ' cApp.VistaPreviaEF is set; the field keeps 0 for later calls on this
                        ' instance.
                        If vbLeft(mvArchivoRPT, 3).ToLower = "fmt" _
                        AndAlso cApp.VistaPreviaEF = True Then
                            inDestinoImpresion = 0
                        End If
                        mvCrRp.Destination = inDestinoImpresion
                        mvCrRp.SelectionFormula = mvFiltro
                        For bytI = 1 To mvFormulas.Count
                            mvCrRp.Formulas(bytI - 1) = mvFormulas.Item(bytI)
                        Next
                        ' Uses the same DSN that GuardaEnODBCs wrote above, plus the server,
                        ' database and credentials held by mvObjBdD.
                        mvCrRp.Connect = "DSN=myodbc3-test;SERVER=" + _
                        mvObjBdD.cRuta + ";DB=" + mvObjBdD.cMiBase + ";UID=" + _
                        mvObjBdD.cUsuario + ";PWD=" + mvObjBdD.cPassword + ";"
                        ' In edit mode the path is kept in the timer's Tag, the file is opened
                        ' with AbreDocumento and the timer is enabled instead of running the
                        ' report; the file is also left on disk.
                        If cApp.EditarFormato = True Then
                            mvTimer.Tag = mvCrRp.ReportFileName
                            Archivos.AbreDocumento(mvTimer.Tag, 0, 3)
                            mvTimer.Enabled = True
                        Else
                            ' Action = 1 runs the report to the chosen Destination.
                            mvCrRp.Action = 1
                        End If

                    Catch ex As Exception
                        mvMotivoError = ex.Message
                    End Try
                End If

                ' Formulas are cleared even after an exception, so the next report run on this
                ' control does not inherit them.
                For bytI = 1 To mvFormulas.Count
                    mvCrRp.Formulas(bytI - 1) = Nothing
                Next bytI
                If cApp.EditarFormato = False Then
                    Archivos.BorrarArchivo(mvRutaArchivosRPT & mvArchivoRPT)
                End If

            Else
                mvMotivoError = "No se localizó el archivo «" & mvArchivoRPT & "» en la tabla de reportes"
            End If

        Else
            mvMotivoError = CambXXX("No fue posible conectar la base de datos «XXX»", mvObjBdD.cMiBase)
        End If
        ' Edit mode lasts for one call only, and the database is closed on every path, including a
        ' failed open.
        cApp.EditarFormato = False
        mvObjBdD.CerrarBdD(prCnn)
        Archivos = Nothing
        Imprimir = (mvMotivoError = Space(0))
    End Function


    Public Sub PredeterminarImpresora(stImpresora As String)
        SetDefaultPrinter(stImpresora)
    End Sub
End Class
