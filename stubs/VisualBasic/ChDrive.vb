' Stand-in for the one member of Visual Basic's run-time library that fails here: ChDrive, which
' Mono rejects for a path without a drive letter. Such a system has one drive, so there is nothing
' to change; a path with a drive letter goes to the library's own ChDrive.
Module FileSystemStandIn
    Public Sub ChDrive(ByVal Drive As String)
        If Drive Like "[A-Za-z]:*" Then
            Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
        End If
    End Sub
End Module
