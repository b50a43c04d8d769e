''' <summary>
''' Holds three folder paths and a setup cross-reference list that starts empty.
''' </summary>
Public Class Configuration
    Public Property ReplayFolder As String
    Public Property TelemetryFolder As String
    Public Property StintAnalyzerFolder As String

    Public Property SetupCrossRef As New List(Of SetupCrossRef)

End Class
