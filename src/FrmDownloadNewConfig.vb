' Runs a borderless dialog that fetches a replacement configuration from a user-entered URL and
' installs it in the MyTelleVo folder. BtnDownload_Click rewrites Google Drive and Dropbox share
' links into direct-download links and downloads to NewConfiguration.dat. It then decrypts and
' deserializes the file as a List(Of SetupCrossRef) to validate it, rotates Configuration.dat to
' OldConfiguration.dat, promotes the new file and asks FrmMain to reload. The rest of the form
' stands in for the missing system frame: OnPaint draws white edge rectangles, WndProc reports
' those rectangles as resize zones, and the title controls share IsMouseDown and OffSet to drag,
' maximize and restore the window.
Imports Newtonsoft.Json

Public Class FrmDownloadNewConfig
    ''' <summary>
    ''' Set by the MouseDown handlers of the title controls and cleared by their MouseUp. The
    ''' MouseMove handlers move the window only while it is True, and WndProc uses it to drop out of
    ''' maximized state when an edge is hit.
    ''' </summary>
    Private IsMouseDown As Boolean = False
    ''' <summary>
    ''' Cursor position within the pressed control at MouseDown, subtracted from the screen position
    ''' on each move: a press at (40,10) with the cursor at screen (500,300) places the form at
    ''' (460,290).
    ''' </summary>
    Private OffSet As Point
    ''' <summary>
    ''' Last screen point seen by the TitlePanel handlers. A MouseMove at the same point is ignored,
    ''' so a press without motion neither restores nor moves the window.
    ''' </summary>
    Private SaveCurrentScreenPos As Point

    Private Sub FrmDownloadNewConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()

        ' Runs after centering, so any position, size or state it applies from the saved settings
        ' takes precedence over the centered placement.
        LoadWindowPosition(Me, My.Settings.FrmDownloadNewConfigPosition, My.Settings.FrmDownloadNewConfigSize, My.Settings.FrmDownloadNewConfigState)

        ' Hover text for the three caption controls that handle minimize, maximize/restore and
        ' close in place of system buttons.
        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(Me.PicClose, "Close")
        Dim toolTip2 As New ToolTip()
        toolTip2.SetToolTip(Me.PicMax, "Maximize/Restore")
        Dim toolTip3 As New ToolTip()
        toolTip3.SetToolTip(Me.PicMin, "Minimize")

        ' Lets the form's KeyDown see Enter before the focused control does, so Enter in the URL
        ' box starts the download.
        Me.KeyPreview = True    'aggiunto per gestire i tasti
        ' Repaints the whole form on every resize, so OnPaint redraws the edge rectangles at the
        ' new size.
        Me.ResizeRedraw = True

        TxtUrl.Text = ""
    End Sub

    Private Sub BtnDownload_Click(sender As Object, e As EventArgs) Handles BtnDownload.Click
        Dim client As System.Net.WebClient = New System.Net.WebClient

        ' Only an exactly empty box is caught here; blank or malformed text falls through to the
        ' Uri constructor, which throws and shows the same message.
        If TxtUrl.Text = "" Then
            MessageBox.Show("Invalid URL", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim uri As Uri
        Dim id As String

        Try
            uri = New Uri(TxtUrl.Text)
        Catch ex As Exception
            MessageBox.Show("Invalid URL", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        ' The host alone selects the rewrite, compared exactly, so other hosts (including
        ' dropbox.com without www) are downloaded as typed.
        Dim host As String = uri.Host

        Select Case host
            Case "drive.google.com"
                Dim parameters = uri.Segments

                For i = 0 To parameters.Count - 1
                    ' Compared upper-cased, so "d/" and "D/" both match; the loop stops at the
                    ' first match.
                    If parameters(i).ToUpper = "D/" Then
                        id = parameters(i + 1)

                        ' se l'id contiene lo slash finale, devo toglierlo perchè google mi richiede un URL senza
                        If id.Substring(id.Length - 1, 1) = "/" Then
                            id = id.Substring(0, id.Length - 1)
                        End If
                        Exit For
                    End If
                Next

                TxtUrl.Text = "https://drive.google.com/uc?export=download&id=" & id.Trim
            Case "www.dropbox.com"
                ' se contiene "dl=0", devo sostituirlo con "dl=1"
                If TxtUrl.Text.Contains("dl=0") Then
                    TxtUrl.Text = TxtUrl.Text.Replace("dl=0", "dl=1")
                Else
                    ' Appends dl=1 with "?" or "&" depending on whether a query already exists:
                    ' .../f.dat becomes .../f.dat?dl=1 and .../f.dat?rlkey=x becomes
                    ' .../f.dat?rlkey=x&dl=1. A URL already holding dl=1 is left as it is.
                    Dim Separator As String
                    If TxtUrl.Text.Contains("?") Then
                        Separator = "&"
                    Else
                        Separator = "?"
                    End If

                    If TxtUrl.Text.Contains("dl=1") Then
                    Else
                        TxtUrl.Text &= Separator & "dl=1"
                    End If
                End If

        End Select


        ' The download goes to a separate file, so Configuration.dat is not touched until the new
        ' content has been decrypted and parsed.
        Dim NewFile As String = My.Settings.MyTelleVoFolder & "\NewConfiguration.dat"
        ' The outer Try covers the file rotation and the main form reload. Each inner Try returns
        ' after its own message, so the success message and Close are reached only when every step
        ' passed.
        Try
            Try
                ' Trim strips surrounding spaces, which the Uri constructor above accepted.
                client.DownloadFile(TxtUrl.Text.Trim, NewFile)
            Catch ex As Exception
                MessageBox.Show("Unable to download file." & vbCrLf & vbCrLf & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try

            Dim setupList As New List(Of SetupCrossRef)

            Try
                Dim sJson As String

                sJson = My.Computer.FileSystem.ReadAllText(NewFile)
                ' The file must hold encrypted text; a decryption failure throws and is reported
                ' as an invalid file by the Catch below.
                sJson = DecryptString(sJson, MasterPassPhrase)

                ' Deserializing acts as the validity check. The resulting list is not used
                ' afterwards; it only proves that the content parses as a setup list.
                setupList = JsonConvert.DeserializeObject(Of List(Of SetupCrossRef))(sJson)

                ' A payload that is JSON null, or empty, deserializes to Nothing instead of
                ' throwing, so it needs its own check.
                If setupList Is Nothing Then
                    MessageBox.Show("Something went wrong with the download or the Configuration.dat file is invalid", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            Catch ex As Exception
                MessageBox.Show("Something went wrong with the download or the Configuration.dat file is invalid" & vbCrLf & vbCrLf & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try

            ' The order matters because RenameFile will not overwrite an existing file.
            ' OldConfiguration.dat must be gone before Configuration.dat can take that name, and
            ' Configuration.dat must be moved before NewConfiguration.dat takes its name.
            If IO.File.Exists(My.Settings.MyTelleVoFolder & "\OldConfiguration.dat") Then
                Try
                    My.Computer.FileSystem.DeleteFile(My.Settings.MyTelleVoFolder & "\OldConfiguration.dat")
                Catch ex As Exception
                    MessageBox.Show("Unable to delete " & My.Settings.MyTelleVoFolder & "\OldConfiguration.dat" & vbCrLf & vbCrLf & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try
            End If

            ' On a first install there is no Configuration.dat, so only the promotion below takes
            ' place.
            If IO.File.Exists(My.Settings.MyTelleVoFolder & "\Configuration.dat") Then
                My.Computer.FileSystem.RenameFile(My.Settings.MyTelleVoFolder & "\Configuration.dat", "OldConfiguration.dat")
            End If
            If IO.File.Exists(My.Settings.MyTelleVoFolder & "\NewConfiguration.dat") Then
                My.Computer.FileSystem.RenameFile(My.Settings.MyTelleVoFolder & "\NewConfiguration.dat", "Configuration.dat")
            End If

            ' Called after the renames, when the new content already holds the name
            ' Configuration.dat.
            FrmMain.LoadConfigurationFile()
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred." & vbCrLf & vbCrLf & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        MessageBox.Show("New Configuration File Downloaded and Installed.", "Download Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Reached only on success; on any error the dialog stays open so the URL can be corrected.
        Me.Close()
    End Sub

    Private Sub FrmDownloadNewConfig_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Goes through the button, so Enter follows exactly the same validation and download path
        ' as a click.
        If e.KeyCode = Keys.Enter Then
            BtnDownload.PerformClick()
        End If
    End Sub

#Region "Border painting and resizing"
    <DebuggerStepThrough()>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        e.Graphics.FillRectangle(Brushes.White, TopForm(Me))      ' top rectangle
        e.Graphics.FillRectangle(Brushes.White, LeftForm(Me))     ' left rectangle
        e.Graphics.FillRectangle(Brushes.White, RightForm(Me))    ' right rectangle
        e.Graphics.FillRectangle(Brushes.White, BottomForm(Me))   ' bottom rectangle
    End Sub

    <DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The base handler runs first. Its result is replaced only when the cursor lies on an
        ' edge, so every other position keeps the default behaviour.
        MyBase.WndProc(m)
        ' Only message 132 is altered. The cursor is converted to client coordinates so it can be
        ' compared with the edge rectangles.
        If m.Msg = 132 Then
            Dim pos As Point = Me.PointToClient(Cursor.Position)
            ' Top corners match within 5 pixels of a point: a cursor at (3,4) matches a top-left
            ' point at (0,0). Bottom corners test containment in a rectangle instead. Corners are
            ' checked before the edges, which they overlap.
            If TopLeftForm(Me).X >= pos.X - 5 And TopLeftForm(Me).X <= pos.X + 5 And TopLeftForm(Me).Y >= pos.Y - 5 And TopLeftForm(Me).Y <= pos.Y + 5 Then
                ' resize from top-left corner
                If IsMouseDown = True Then
                    ' While a title drag is in progress, a maximized window is returned to normal
                    ' before the resize zone is reported.
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOPLEFT, IntPtr)
            ElseIf TopRightForm(Me).X >= pos.X - 5 And TopRightForm(Me).X <= pos.X + 5 And TopRightForm(Me).Y >= pos.Y - 5 And TopRightForm(Me).Y <= pos.Y + 5 Then
                ' resize from top-right corner
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOPRIGHT, IntPtr)
            ElseIf BottomLeftForm(Me).Contains(pos) Then
                ' resize from bottom-left corner
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOMLEFT, IntPtr)
            ElseIf BottomRightForm(Me).Contains(pos) Then
                ' resize from bottom-right corner
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOMRIGHT, IntPtr)
            ElseIf TopForm(Me).Contains(pos) Then
                ' resize from top
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOP, IntPtr)
            ElseIf LeftForm(Me).Contains(pos) Then
                ' resize from left
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTLEFT, IntPtr)
            ElseIf RightForm(Me).Contains(pos) Then
                ' resize from right
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTRIGHT, IntPtr)
            ElseIf BottomForm(Me).Contains(pos) Then
                ' resize from bottom
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOM, IntPtr)
            End If
        End If
    End Sub
#End Region

#Region "Control drag and maximize/restore"
    <DebuggerStepThrough()>
    Private Sub TitlePanel_MouseDown(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDown
        ' Also records the starting screen point, which lets MouseMove tell real motion from a
        ' press that has not moved.
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
        SaveCurrentScreenPos = Me.PointToScreen(e.Location)
    End Sub

    Private Sub TitlePanel_MouseMove(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseMove
        If IsMouseDown Then
            Dim pos As Point = Me.PointToScreen(e.Location)
            ' From maximized, the first real motion only restores the window and later moves drag
            ' it. Unchanged points are skipped, so the press of a double-click does not restore
            ' the window.
            If Me.WindowState = FormWindowState.Maximized And Not SaveCurrentScreenPos = pos Then
                Me.WindowState = FormWindowState.Normal
            ElseIf Me.WindowState = FormWindowState.Normal And Not SaveCurrentScreenPos = pos Then
                Me.Location = New Point(pos.X - OffSet.X, pos.Y - OffSet.Y)
            End If
            ' Updated after each event, so the next comparison is against the latest point.
            SaveCurrentScreenPos = pos
        End If
    End Sub

    <DebuggerStepThrough()>
    Private Sub TitlePanel_MouseUp(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseUp
        IsMouseDown = False
    End Sub

    <DebuggerStepThrough()>
    Private Sub TitlePanel_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Dim screen As Rectangle = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea
            Dim maxSize As Size = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea.Size

            ' Bounds come from the working area of the screen holding the form. A 1920x1040
            ' working area gives bounds 0,0,1920,1040 and a MaximumSize of 1920x1040, which stays
            ' in force after a restore.
            Me.MaximizedBounds = New Rectangle(0, 0, screen.Width, screen.Height)
            Me.MaximumSize = maxSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
#End Region

#Region "Picicon drag and maximize/restore"
    <DebuggerStepThrough()>
    Private Sub PicIcon_MouseDown(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    <DebuggerStepThrough()>
    Private Sub PicIcon_MouseMove(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseMove
        If IsMouseDown Then
            ' Unlike TitlePanel, any move while pressed restores a maximized window and then drags
            ' it, with no check that the cursor has moved.
            If Me.WindowState = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Normal
            Dim pos = Me.PointToScreen(e.Location)
            Me.Location = New Point(pos.X - OffSet.X, pos.Y - OffSet.Y)
        End If
    End Sub

    <DebuggerStepThrough()>
    Private Sub PicIcon_MouseUp(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseUp
        IsMouseDown = False
    End Sub

    <DebuggerStepThrough()>
    Private Sub PicIcon_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Dim screen As Rectangle = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea
            Dim maxSize As Size = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, screen.Width, screen.Height)
            Me.MaximumSize = maxSize
            ' Same maximize sequence as the title panel; from the minimized state nothing happens.
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
#End Region

#Region "Lbltitle drag and maximize/restore"
    <DebuggerStepThrough()>
    Private Sub LblTitle_MouseDown(sender As Object, e As MouseEventArgs)
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    <DebuggerStepThrough()>
    Private Sub LblTitle_MouseMove(sender As Object, e As MouseEventArgs)
        If IsMouseDown Then
            ' Same drag logic as PicIcon. It declares no Handles clause, so it runs only for
            ' events it is attached to at run time.
            If Me.WindowState = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Normal
            Dim pos = Me.PointToScreen(e.Location)
            Me.Location = New Point(pos.X - OffSet.X, pos.Y - OffSet.Y)
        End If
    End Sub

    <DebuggerStepThrough()>
    Private Sub LblTitle_MouseUp(sender As Object, e As MouseEventArgs)
        IsMouseDown = False
    End Sub

    <DebuggerStepThrough()>
    Private Sub LblTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Dim screen As Rectangle = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea
            Dim maxSize As Size = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, screen.Width, screen.Height)
            Me.MaximumSize = maxSize
            ' Maximizes to the working area of the current screen, as in the other double-click
            ' handlers.
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
#End Region

#Region "Picture 3 button handling"
    <DebuggerStepThrough()>
    Private Sub PicMax_Click(sender As Object, e As EventArgs) Handles PicMax.Click
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Or Me.WindowState = FormWindowState.Minimized Then
            Dim screen As Rectangle = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea
            Dim maxSize As Size = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, screen.Width, screen.Height)
            Me.MaximumSize = maxSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    <DebuggerStepThrough()>
    Private Sub PicMin_Click(sender As Object, e As EventArgs) Handles PicMin.Click
        ' Only minimizes; the window is restored through the taskbar, since the form has no
        ' caption of its own.
        Me.WindowState = FormWindowState.Minimized
    End Sub

    <DebuggerStepThrough()>
    Private Sub PicClose_Click(sender As Object, e As EventArgs) Handles PicClose.Click
        Me.Close()
    End Sub
#End Region

#Region "PicTitle handling"
    <DebuggerStepThrough()>
    Private Sub PicTitle_MouseDown(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    <DebuggerStepThrough()>
    Private Sub PicTitle_MouseMove(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseMove
        If IsMouseDown Then
            ' Shares IsMouseDown and OffSet with the other title controls, so a drag begun on one
            ' control is stopped by the MouseUp of that same control.
            If Me.WindowState = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Normal
            Dim pos = Me.PointToScreen(e.Location)
            Me.Location = New Point(pos.X - OffSet.X, pos.Y - OffSet.Y)
        End If
    End Sub

    <DebuggerStepThrough()>
    Private Sub PicTitle_MouseUp(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseUp
        IsMouseDown = False
    End Sub

    <DebuggerStepThrough()>
    Private Sub PicTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Dim screen As Rectangle = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea
            Dim maxSize As Size = System.Windows.Forms.Screen.FromHandle(Me.Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, screen.Width, screen.Height)
            Me.MaximumSize = maxSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
#End Region

    Private Sub FrmDownloadNewConfig_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Disposes the form during its Closing event, so its window and controls are released
        ' whichever way it is closed, including PicClose and the Close after a successful install.
        MyBase.Dispose()
    End Sub
End Class
