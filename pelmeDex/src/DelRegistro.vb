Imports Microsoft.Win32

''' <summary>
''' The point-of-sale installations recorded in the registry, one key per installation under
''' Software\SeldaZo (current user first, then the machine), each with its data path in
''' "RutaDatos" and its other values, such as "Serie".
''' </summary>
Public Class DelRegistro
    Private Const ClaveP0W As String = "Software\SeldaZo"
    Private rkInstalacion As RegistryKey

    ''' <summary>
    ''' The name of the installation whose data path is stRuta (ignoring case and a final "\"),
    ''' or Nothing when there is none.
    ''' </summary>
    Public Function BuscarRegistroP0W(ByVal stRuta As String) As String
        Dim stBuscada As String = stRuta.TrimEnd("\"c)
        For Each rkRaiz As RegistryKey In New RegistryKey() {Registry.CurrentUser, Registry.LocalMachine}
            Using rkP0W As RegistryKey = rkRaiz.OpenSubKey(ClaveP0W)
                If rkP0W Is Nothing Then Continue For
                For Each stNombre As String In rkP0W.GetSubKeyNames()
                    Dim rkCandidata As RegistryKey = rkP0W.OpenSubKey(stNombre)
                    Dim stDatos As String = CStr(rkCandidata.GetValue("RutaDatos", Space(0)))
                    If String.Equals(stDatos.TrimEnd("\"c), stBuscada, StringComparison.OrdinalIgnoreCase) Then
                        rkInstalacion = rkCandidata
                        Return stNombre
                    End If
                    rkCandidata.Close()
                Next
            End Using
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A value of the installation BuscarRegistroP0W found, empty when it has none.
    ''' </summary>
    Public Function DatosP0W(ByVal stValor As String) As String
        If rkInstalacion Is Nothing Then Return Space(0)
        Return CStr(rkInstalacion.GetValue(stValor, Space(0)))
    End Function
End Class
