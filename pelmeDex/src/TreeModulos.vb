Imports System.Data.Odbc

''' <summary>
''' The users' access string in a tree: one check box per module, nested by Nivel in the order of
''' the listing; a module's number is its place in the string, "S" for access and "N" for none.
''' </summary>
Public Class TreeModulos
    Private Sub PonerAcceso(ByRef stModulos As String, ByVal inModulo As Integer, ByVal blAcceso As Boolean)
        If stModulos Is Nothing Then stModulos = Space(0)
        If Len(stModulos) < inModulo Then stModulos = stModulos.PadRight(inModulo, "N"c)
        Mid(stModulos, inModulo, 1) = If(blAcceso, "S", "N")
    End Sub

    Public Sub CargarModulos(ByVal trvModulos As TreeView, ByVal stModulos As String, ByVal objBdD As BasesDD)
        Dim cnn As OdbcConnection = Nothing
        Dim ndPadres As New List(Of TreeNode)
        trvModulos.Nodes.Clear()
        trvModulos.CheckBoxes = True
        If Not objBdD.AbrirBdD(cnn, objBdD) Then Exit Sub
        Using dr As OdbcDataReader = New OdbcCommand("SELECT Modulo, Nivel, Nombre FROM modulos ORDER BY Acceso", cnn).ExecuteReader()
            Do While dr.Read()
                Dim inNivel As Integer = Math.Max(1, CInt(dr("Nivel")))
                Dim ndModulo As New TreeNode(Trim(CStr(dr("Nombre"))))
                ndModulo.Tag = CInt(dr("Modulo"))
                ndModulo.Checked = Mid(If(stModulos, Space(0)), CInt(ndModulo.Tag), 1).ToUpper = "S"
                ' The parent is the last module listed one level up.
                If ndPadres.Count > inNivel - 1 Then ndPadres.RemoveRange(inNivel - 1, ndPadres.Count - inNivel + 1)
                If ndPadres.Count = 0 Then
                    trvModulos.Nodes.Add(ndModulo)
                Else
                    ndPadres(ndPadres.Count - 1).Nodes.Add(ndModulo)
                End If
                ndPadres.Add(ndModulo)
            Loop
        End Using
        objBdD.CerrarBdD(cnn)
        trvModulos.ExpandAll()
    End Sub

    ''' <summary>
    ''' Records a tick in the string and carries it to the node's children, whose own AfterCheck
    ''' records them in turn.
    ''' </summary>
    Public Sub NodoCheck(ByVal e As TreeViewEventArgs, ByVal trvModulos As TreeView, ByRef stModulos As String)
        PonerAcceso(stModulos, CInt(e.Node.Tag), e.Node.Checked)
        For Each ndHijo As TreeNode In e.Node.Nodes
            ndHijo.Checked = e.Node.Checked
        Next
    End Sub

    Public Function CadenaModulos(ByVal trvModulos As TreeView, ByVal stModulos As String) As String
        Dim colNodos As New Stack(Of TreeNode)
        For Each ndModulo As TreeNode In trvModulos.Nodes
            colNodos.Push(ndModulo)
        Next
        Do While colNodos.Count > 0
            Dim ndModulo As TreeNode = colNodos.Pop()
            PonerAcceso(stModulos, CInt(ndModulo.Tag), ndModulo.Checked)
            For Each ndHijo As TreeNode In ndModulo.Nodes
                colNodos.Push(ndHijo)
            Next
        Loop
        Return stModulos
    End Function
End Class
