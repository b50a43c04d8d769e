' Lets the user pick four working folders and a debug flag, storing each choice in My.Settings,
' inside a form that handles its own dragging, edge resizing, maximize, minimize and close. Each
' folder is saved as soon as its browse dialog closes, while the debug flag and the window
' placement are saved only when the form closes. The title-area MouseDown handlers set the shared
' IsMouseDown and OffSet fields, MouseMove reads them to move the form, and MouseUp clears the
' flag. WndProc also reads IsMouseDown, so grabbing an edge of a maximized form drops it back to
' normal. OnPaint draws white strips over the same edge regions that WndProc reports as resize
' borders.
Imports Microsoft.WindowsAPICodePack.Dialogs
Public Class FrmUserConfiguration
    ''' <summary>
    ''' Opens the form modally, so the caller waits here until the user closes it.
    ''' </summary>
    Sub OpenFrmUserConfiguration()
        Me.ShowDialog()
    End Sub
    Private Sub FrmUserConfiguration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Centering runs before the stored placement is applied, so whatever LoadWindowPosition
        ' sets comes last and takes precedence.
        Me.CenterToScreen()
        LoadWindowPosition(Me, My.Settings.FrmUserConfigurationPosition, My.Settings.FrmUserConfigurationSize, My.Settings.FrmUserConfigurationState)
        ' Repaints the whole client area on every resize, so the white edge strips from OnPaint
        ' are redrawn at the new edges.
        Me.ResizeRedraw = True

        ' A separate ToolTip instance is created for each caption button every time the form
        ' loads.
        Dim ToolTipClose As New ToolTip()
        ToolTipClose.SetToolTip(PicClose, "Close")

        Dim ToolTipMax As New ToolTip()
        ToolTipMax.SetToolTip(PicMax, "Maximize/Restore")

        Dim ToolTipMin As New ToolTip()
        ToolTipMin.SetToolTip(PicMin, "Minimize")

        ' Labels show the stored values; a browse handler refreshes its label after each dialog.
        LblSetupFolder.Text = My.Settings.MySetupFolder
        LblReplayFolder.Text = My.Settings.MyReplayFolder
        LblTelemetryFolder.Text = My.Settings.MyTelemetryFolder
        LblStintAnalyzerFolder.Text = My.Settings.MyStintAnalyzerFolder
        ' The checkbox is only read back into settings in the Closing handler.
        ChkDebug.Checked = My.Settings.UserDebug
    End Sub

    Private Sub BtnSetupFolderBrowse_Click(sender As Object, e As EventArgs) Handles BtnSetupFolderBrowse.Click
        ' The Documents path is used only as the dialog's starting location; the folder actually
        ' stored is whatever the user picks.
        Dim MyDocumentsFolderName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        Dim Dialog As New CommonOpenFileDialog
        ' Turns the common file dialog into a folder chooser, so FileName holds the chosen folder
        ' path.
        Dialog.IsFolderPicker = True
        Dialog.InitialDirectory = MyDocumentsFolderName & "\iRacing\setups"

        ' On Ok the chosen folder replaces the setting; on cancel the setting keeps its old value.
        If Dialog.ShowDialog() = CommonFileDialogResult.Ok Then
            My.Settings.MySetupFolder = Dialog.FileName
        End If
        ' Save runs even when the dialog was cancelled, and the label is then refreshed from the
        ' setting either way.
        My.Settings.Save()

        LblSetupFolder.Text = My.Settings.MySetupFolder
    End Sub

    Private Sub BtnReplayFolderBrowse_Click(sender As Object, e As EventArgs) Handles BtnReplayFolderBrowse.Click
        Dim MyDocumentsFolderName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        Dim Dialog As New CommonOpenFileDialog
        Dialog.IsFolderPicker = True
        ' Same pattern as the setup folder: only an Ok result changes the setting.
        Dialog.InitialDirectory = MyDocumentsFolderName & "\iRacing\replay"

        If Dialog.ShowDialog() = CommonFileDialogResult.Ok Then
            My.Settings.MyReplayFolder = Dialog.FileName
        End If
        My.Settings.Save()

        LblReplayFolder.Text = My.Settings.MyReplayFolder
    End Sub

    Private Sub BtnTelemetryFolderBrowse_Click(sender As Object, e As EventArgs) Handles BtnTelemetryFolderBrowse.Click
        Dim MyDocumentsFolderName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        Dim Dialog As New CommonOpenFileDialog
        Dialog.IsFolderPicker = True
        ' Same pattern, starting in the telemetry folder under Documents.
        Dialog.InitialDirectory = MyDocumentsFolderName & "\iRacing\telemetry"

        If Dialog.ShowDialog() = CommonFileDialogResult.Ok Then
            My.Settings.MyTelemetryFolder = Dialog.FileName
        End If
        My.Settings.Save()

        LblTelemetryFolder.Text = My.Settings.MyTelemetryFolder
    End Sub

    Private Sub BtnStintAnalyzerFolderBrowse_Click(sender As Object, e As EventArgs) Handles BtnStintAnalyzerFolderBrowse.Click
        Dim MyDocumentsFolderName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        Dim Dialog As New CommonOpenFileDialog
        Dialog.IsFolderPicker = True
        ' Unlike the other three, this starting folder sits directly under Documents.
        Dialog.InitialDirectory = MyDocumentsFolderName & "\StintAnalyzer"

        If Dialog.ShowDialog() = CommonFileDialogResult.Ok Then
            My.Settings.MyStintAnalyzerFolder = Dialog.FileName
        End If
        My.Settings.Save()

        LblStintAnalyzerFolder.Text = My.Settings.MyStintAnalyzerFolder
    End Sub

#Region "DefaultFormisNotResizable"
    <DebuggerStepThrough()>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Fills four edge rectangles in white so the resize areas handled in WndProc are visible.
        e.Graphics.FillRectangle(Brushes.White, TopForm(Me))
        e.Graphics.FillRectangle(Brushes.White, LeftForm(Me))
        e.Graphics.FillRectangle(Brushes.White, RightForm(Me))
        e.Graphics.FillRectangle(Brushes.White, BottomForm(Me))
    End Sub

    ''' <summary>
    ''' Shared by every drag handler and by WndProc; true between a MouseDown and the matching
    ''' MouseUp on a title-area control.
    ''' </summary>
    Dim IsMouseDown As Boolean = False
    ''' <summary>
    ''' Cursor position inside the pressed control at MouseDown; subtracting it from the screen
    ''' cursor keeps the same point under the cursor while dragging.
    ''' </summary>
    Dim OffSet As Point
    ''' <summary>
    ''' Last screen cursor position seen by the TitlePanel handlers, used to ignore MouseMove events
    ''' that carry no actual movement.
    ''' </summary>
    Dim SaveCurrentScreenPos As Point
    <DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The base handler runs first so a default result exists; it is replaced below only when
        ' the cursor lies in one of the edge regions.
        MyBase.WndProc(m)
        If m.Msg = &H84 Then
            Dim pos As Point
            pos = Me.PointToClient(Cursor.Position)
            ' Corners use an 11 by 11 pixel box centered on the corner point and are tested before
            ' the edges, so they win where regions overlap. Example: corner at (0,0) and cursor at
            ' (3,4) gives both offsets within 5, so the top-left code is returned.
            If TopLeftForm(Me).X >= pos.X - 5 And TopLeftForm(Me).X <= pos.X + 5 And TopLeftForm(Me).Y >= pos.Y - 5 And TopLeftForm(Me).Y <= pos.Y + 5 Then
                ' While a drag is active, reaching an edge restores a maximized form to normal
                ' first.
                If IsMouseDown = True Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTTOPLEFT, IntPtr)
            ElseIf TopRightForm(Me).X >= pos.X - 5 And TopRightForm(Me).X <= pos.X + 5 And TopRightForm(Me).Y >= pos.Y - 5 And TopRightForm(Me).Y <= pos.Y + 5 Then
                If IsMouseDown = True Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTTOPRIGHT, IntPtr)
            ElseIf BottomLeftForm(Me).Contains(pos) Then
                If IsMouseDown = True Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTBOTTOMLEFT, IntPtr)
            ElseIf BottomRightForm(Me).Contains(pos) Then
                If IsMouseDown = True Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTBOTTOMRIGHT, IntPtr)
            ElseIf TopForm(Me).Contains(pos) Then
                If IsMouseDown = True Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTTOP, IntPtr)
            ElseIf LeftForm(Me).Contains(pos) Then
                If IsMouseDown = True Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTLEFT, IntPtr)
            ElseIf RightForm(Me).Contains(pos) Then
                If IsMouseDown = True Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTRIGHT, IntPtr)
            ElseIf BottomForm(Me).Contains(pos) Then
                If IsMouseDown = True Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTBOTTOM, IntPtr)
            End If
        End If
    End Sub
#End Region

#Region "DobleClick&ResizeForm"
    Private Sub TitlePanel_MouseDown(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
        ' Stored in screen coordinates so the first MouseMove can tell whether the cursor really
        ' moved.
        SaveCurrentScreenPos = Me.PointToScreen(e.Location)
    End Sub

    Private Sub TitlePanel_MouseMove(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseMove
        If IsMouseDown Then
            Dim CurrentScreenPos = Me.PointToScreen(e.Location)
            ' On the first real move of a maximized form only the state is restored; later moves
            ' reposition it. Example: press at (30,10), cursor at screen (530,210) puts the form
            ' at (500,200).
            If Me.WindowState = FormWindowState.Maximized And SaveCurrentScreenPos <> CurrentScreenPos Then
                Me.WindowState = FormWindowState.Normal
            ElseIf Me.WindowState = FormWindowState.Normal And SaveCurrentScreenPos <> CurrentScreenPos Then
                Me.Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
            End If
            ' Updated on every move so the next comparison is against the latest position.
            SaveCurrentScreenPos = CurrentScreenPos
        End If
    End Sub

    Private Sub TitlePanel_MouseUp(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub TitlePanel_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDoubleClick
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            ' Maximizing uses the working area of the monitor the form is on, which excludes the
            ' taskbar.
            Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            ' MaximizedBounds starts at (0,0) with the working-area size. Example: a 1920 by 1080
            ' screen with a 40 pixel taskbar gives a 1920 by 1040 rectangle.
            MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
            ' MaximumSize stays set after restoring, so manual resizing is also capped at the
            ' working-area size.
            Me.MaximumSize = WorkingAreaSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub PicIcon_MouseDown(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub PicIcon_MouseMove(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseMove
        If IsMouseDown Then
            ' Unlike the TitlePanel version, any MouseMove with the button held restores a
            ' maximized form, even without movement.
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Dim CurrentScreenPos = Me.PointToScreen(e.Location)
            Me.Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub PicIcon_MouseUp(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub PicIcon_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDoubleClick
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
            Me.MaximumSize = WorkingAreaSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub LblTitle_MouseDown(sender As Object, e As MouseEventArgs)
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub LblTitle_MouseMove(sender As Object, e As MouseEventArgs)
        If IsMouseDown Then
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Dim CurrentScreenPos = Me.PointToScreen(e.Location)
            Me.Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub LblTitle_MouseUp(sender As Object, e As MouseEventArgs)
        IsMouseDown = False
    End Sub


    Private Sub LblTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
            Me.MaximumSize = WorkingAreaSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

#End Region

#Region "Buttons"
    Private Sub PicMax_Click(sender As Object, e As EventArgs) Handles PicMax.Click
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Or Me.WindowState = FormWindowState.Minimized Then
            Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
            Me.MaximumSize = WorkingAreaSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub PicMin_Click(sender As Object, e As EventArgs) Handles PicMin.Click
        ' Window placement is not saved here; it is saved only in the Closing handler.
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub PicClose_Click(sender As Object, e As EventArgs) Handles PicClose.Click
        Me.Close()
    End Sub
#End Region

    Private Sub PicTitle_MouseDown(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub PicTitle_MouseMove(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseMove
        If IsMouseDown Then
            ' Same drag logic as the icon: restore if maximized, then follow the cursor minus
            ' OffSet.
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Dim CurrentScreenPos = Me.PointToScreen(e.Location)
            Me.Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub PicTitle_MouseUp(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub PicTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDoubleClick
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
            Me.MaximumSize = WorkingAreaSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub FrmUserConfiguration_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' DesktopBounds, Size and WindowState are stored separately so the Load handler can
        ' restore both placement and state.
        My.Settings.FrmUserConfigurationPosition = Me.DesktopBounds
        My.Settings.FrmUserConfigurationSize = Me.Size
        My.Settings.FrmUserConfigurationState = Me.WindowState
        ' The debug flag is saved only here, so closing is the step that keeps a change to the
        ' checkbox.
        My.Settings.UserDebug = ChkDebug.Checked
        My.Settings.Save()
    End Sub
End Class
