' Stand-in for the Windows API Code Pack's Microsoft.WindowsAPICodePack.Dialogs, which no package
' registry here serves. It holds only the members that FrmUserConfiguration and FrmAddNewCar call,
' and picks the folder with Windows Forms' FolderBrowserDialog.
Namespace Global.Microsoft.WindowsAPICodePack.Dialogs

    Public Enum CommonFileDialogResult
        None = 0
        Ok = 1
        Cancel = 2
    End Enum

    Public Class CommonOpenFileDialog
        Public Property IsFolderPicker As Boolean
        Public Property InitialDirectory As String
        Public Property FileName As String

        Public Function ShowDialog() As CommonFileDialogResult
            Using Picker As New FolderBrowserDialog
                Picker.SelectedPath = InitialDirectory
                If Picker.ShowDialog() <> DialogResult.OK Then Return CommonFileDialogResult.Cancel
                FileName = Picker.SelectedPath
                Return CommonFileDialogResult.Ok
            End Using
        End Function
    End Class

End Namespace
