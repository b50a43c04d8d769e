Imports System.Runtime.InteropServices

' Stand-in for the Windows Script Host's WScript.Shell COM object, which has no counterpart here.
' CreateObject("WScript.Shell") finds this class by its ProgId. Popup shows the text under the
' title and closes itself after the seconds given.
<ProgId("WScript.Shell")>
Public Class WScriptShell

    Public Function Popup(Text As String, SecondsToWait As Integer, Title As String) As Integer
        Using Notice As New Form, Message As New Label, CloseTimer As New Timer
            Notice.Text = Title
            Notice.StartPosition = FormStartPosition.CenterScreen
            Notice.ClientSize = New Size(260, 60)
            Message.Text = Text
            Message.Dock = DockStyle.Fill
            Message.TextAlign = ContentAlignment.MiddleCenter
            Notice.Controls.Add(Message)
            CloseTimer.Interval = SecondsToWait * 1000
            AddHandler CloseTimer.Tick, Sub() Notice.Close()
            CloseTimer.Start()
            Notice.ShowDialog()
        End Using
        ' -1 is what the Windows Script Host returns when the notice timed out.
        Return -1
    End Function

End Class
