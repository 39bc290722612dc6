' STAND-IN for the Crystal Reports ActiveX control (crystl32.ocx), a host that cannot be had
' here. It takes the same settings the program gives the real control and, when Action is set,
' "runs" the report by reading the template and recording what it was asked to do (Ejecuciones),
' instead of rendering and printing it. The template is read as text: each line "DataFile=name"
' names one data file of the report.
Imports System.IO

Namespace Global.AxCrystal
    Public Class AxCrystalReport
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Property ReportFileName As String = Space(0)
        Public Property Destination As Integer
        Public Property SelectionFormula As String = Space(0)
        Public Property Connect As String = Space(0)
        Public Property OcxState As AxHost.State

        Private stDataFiles As New List(Of String)
        Private stFormulas As New Dictionary(Of Integer, String)

        ''' <summary>
        ''' What each run was given: template, its text, data files, formulas, filter, destination
        ''' and connection.
        ''' </summary>
        Friend Ejecuciones As New List(Of String)

        ''' <summary>
        ''' Reads the data files of the template and answers how many there are.
        ''' </summary>
        Public Function RetrieveDataFiles() As Short
            stDataFiles.Clear()
            For Each stLinea As String In File.ReadAllLines(ReportFileName)
                If stLinea.StartsWith("DataFile=", StringComparison.OrdinalIgnoreCase) Then stDataFiles.Add(stLinea.Substring(9).Trim)
            Next
            Return CShort(stDataFiles.Count)
        End Function

        Public Property DataFiles(ByVal inIndice As Integer) As String
            Get
                Return stDataFiles(inIndice)
            End Get
            Set(ByVal value As String)
                stDataFiles(inIndice) = value
            End Set
        End Property

        Public Property Formulas(ByVal inIndice As Integer) As String
            Get
                Return If(stFormulas.ContainsKey(inIndice), stFormulas(inIndice), Nothing)
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then stFormulas.Remove(inIndice) Else stFormulas(inIndice) = value
            End Set
        End Property

        ''' <summary>
        ''' Setting 1 runs the report to Destination (0 preview, 1 printer).
        ''' </summary>
        Public WriteOnly Property Action As Integer
            Set(ByVal value As Integer)
                If value <> 1 Then Exit Property
                Dim stFormulasTexto As New List(Of String)
                For Each kvFormula As KeyValuePair(Of Integer, String) In stFormulas
                    stFormulasTexto.Add(kvFormula.Key.ToString & ":" & kvFormula.Value)
                Next
                Ejecuciones.Add(String.Join(vbLf, New String() {
                    "Reporte=" & ReportFileName, "Contenido=" & File.ReadAllText(ReportFileName),
                    "DataFiles=" & String.Join(",", stDataFiles.ToArray), "Formulas=" & String.Join(",", stFormulasTexto.ToArray),
                    "Filtro=" & SelectionFormula, "Destino=" & Destination.ToString, "Conexion=" & Connect}))
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
