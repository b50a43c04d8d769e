' Pairs a file name with a size, and ToString shows the name.
Namespace ExtractFiles.Classes
Public Class FileContainer
    Public Property Name As String
    Public Property Size As Long

    Public Overrides Function ToString() As String
        Return Name
    End Function


End Class
End Namespace
