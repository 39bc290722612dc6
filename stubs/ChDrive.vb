' STAND-IN for one member of the Visual Basic runtime: Mono's FileSystem.ChDrive throws for a
' path without a drive letter ("Argument 'Drive' is not a valid value"), which would stop Main on
' its first lines. A path with a drive letter goes on to the runtime's own ChDrive; one without is
' left as it is, since such a system has no drives to change to.

''' <summary>
''' ChDrive for paths with and without a drive letter.
''' </summary>
Friend Module ChDriveSinUnidad
    Friend Sub ChDrive(ByVal Drive As String)
        If Drive IsNot Nothing AndAlso Drive Like "[A-Za-z]:*" Then Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
    End Sub
End Module
