Imports System.IO

''' <summary>
''' Files and folders.
''' </summary>
Public Class Archivos
    Public Function HayCarpeta(ByVal stCarpeta As String) As Boolean
        Return Directory.Exists(stCarpeta)
    End Function

    Public Function HayArchivo(ByVal stArchivo As String) As Boolean
        Return File.Exists(stArchivo)
    End Function

    Public Function BorrarArchivo(ByVal stArchivo As String) As Boolean
        If Not File.Exists(stArchivo) Then Return False
        File.Delete(stArchivo)
        Return True
    End Function

    ''' <summary>
    ''' Opens the document with the program the system gives its type, as ShellExecute would: the
    ''' owner window (0 for none) and how to show it (1 normal, 3 maximized). False when it could
    ''' not be opened.
    ''' </summary>
    Public Function AbreDocumento(ByVal stArchivo As String, Optional ByVal inVentanaPadre As Integer = 0, Optional ByVal inMostrar As Integer = 1) As Boolean
        Try
            Dim psInfo As New ProcessStartInfo(stArchivo)
            psInfo.UseShellExecute = True
            psInfo.WindowStyle = If(inMostrar = 3, ProcessWindowStyle.Maximized, ProcessWindowStyle.Normal)
            Process.Start(psInfo)
            Return True
        Catch ex As Exception
            Debug.WriteLine(stArchivo & ": " & ex.Message)
            Return False
        End Try
    End Function
End Class
