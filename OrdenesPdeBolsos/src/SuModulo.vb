''' <summary>
''' Holds per-application constants and the user record: the login file and database names used by
''' Modulo, the Usuarios fields that Main and Acceso read, a PZ link check that always returns True,
''' and the table version.
''' </summary>
Module SuModulo
    Public Const pblArchivoLogin As String = "AccesoTraspasosBraleFen.ing"
    Public Const pblSuBaseDD As String = "bddtraspasos"

    Public Structure Usuarios
        Dim Usuario As String
        Dim Nombre As String
        Dim Password As String

        Dim Modulos As String
        Dim IdUsuario As Integer
        Dim ColorFondo As Integer
        Dim FondoControles As Integer
        Dim FormatoNormal As Boolean
        Dim MasDatos As String
    End Structure

    Public Function EnlazadoAPZ() As Boolean
        Return True
    End Function

    Public Sub VersionDeLasTablas()
        cApp.VersionTablas = 1
    End Sub

End Module
