''' <summary>
''' Miscellaneous helpers.
''' </summary>
Public Class Utilerias
    ''' <summary>
    ''' Waits while the windows keep repainting.
    ''' </summary>
    Public Sub Sleep(ByVal inMilisegundos As Integer)
        Dim dtFin As Date = Now.AddMilliseconds(inMilisegundos)
        Do While Now < dtFin
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub
End Class
