Imports VbFileSystem = Microsoft.VisualBasic.FileIO.FileSystem

' Stand-in for one member of Mono's Visual Basic runtime, where My.Computer.FileSystem.CopyFile with a
' UIOption is sent to CopyDirectory and fails for every file. This partial My.MyComputer shadows
' FileSystem with the members the program calls, each handed on to
' Microsoft.VisualBasic.FileIO.FileSystem, whose CopyFile copies the file.
Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property FileSystem As New ComputerFileSystem
    End Class

    Friend Class ComputerFileSystem
        Public Function ReadAllText(File As String) As String
            Return VbFileSystem.ReadAllText(File)
        End Function

        Public Sub CopyFile(Source As String, Destination As String, ShowUI As FileIO.UIOption, OnUserCancel As FileIO.UICancelOption)
            VbFileSystem.CopyFile(Source, Destination, ShowUI, OnUserCancel)
        End Sub

        Public Sub MoveFile(Source As String, Destination As String, ShowUI As FileIO.UIOption, OnUserCancel As FileIO.UICancelOption)
            VbFileSystem.MoveFile(Source, Destination, ShowUI, OnUserCancel)
        End Sub

        Public Sub DeleteFile(File As String)
            VbFileSystem.DeleteFile(File)
        End Sub

        Public Sub RenameFile(File As String, NewName As String)
            VbFileSystem.RenameFile(File, NewName)
        End Sub

        Public Sub CreateDirectory(Directory As String)
            VbFileSystem.CreateDirectory(Directory)
        End Sub
    End Class

End Namespace
