' Groups file entries under a folder name, which ToString shows.
Namespace ExtractFiles.Classes
Public Class ResultContainer

    Public Property FolderName As String
    Public Property List As List(Of FileContainer)

    Public Sub New()
        ' The list starts empty, not Nothing.
        List = New List(Of FileContainer)
    End Sub

    Public Overrides Function ToString() As String
        Return FolderName
    End Function

End Class
End Namespace
