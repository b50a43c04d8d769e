''' <summary>
''' Draws and drives a borderless debug window: OnPaint fills four edge strips white, and WndProc
''' answers the system hit test so those strips and the corners act as resize handles. The title
''' panel, icon, title picture and title label handlers share IsMouseDown and OffSet to drag the
''' form by hand. Each double-click on them toggles a maximize sized to the screen's working area.
''' The buttons maximize, minimize or close the form, and the copy button puts every list entry on
''' the clipboard.
''' </summary>
Public Class FrmDebug
    ''' <summary>
    ''' Set by a MouseDown on a title element and cleared by the matching MouseUp; the move handlers
    ''' and WndProc act on it only while it is True.
    ''' </summary>
    Dim IsMouseDown As Boolean = False
    ''' <summary>
    ''' Cursor position inside the pressed control at MouseDown, subtracted from the screen point on
    ''' each move.
    ''' </summary>
    Dim OffSet As Point
    ''' <summary>
    ''' Last screen point seen by the title panel, so its move handler can tell a real move from a
    ''' repeat of the same point.
    ''' </summary>
    Dim SaveCurrentScreenPos As Point

    Private Sub FrmDebug_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.CenterToScreen()
        ' Makes every resize repaint the whole form, so the white edge strips from OnPaint are
        ' redrawn at the new size.
        Me.ResizeRedraw = True
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Base painting is not called; only the four edge strips are filled, and they are the same
        ' rectangles WndProc tests, so what is drawn matches where resizing starts.
        e.Graphics.FillRectangle(Brushes.White, TopForm(Me))
        e.Graphics.FillRectangle(Brushes.White, LeftForm(Me))
        e.Graphics.FillRectangle(Brushes.White, RightForm(Me))
        e.Graphics.FillRectangle(Brushes.White, BottomForm(Me))
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message) 'NOTE: Makes the form resizable
        ' The base result is kept when the cursor falls in none of the regions below, so only the
        ' edges and corners are overridden.
        MyBase.WndProc(m)

        If m.Msg = &H84 Then ''WM_NCHITTEST
            Dim p As Point = Me.PointToClient(Cursor.Position)

            ' Corners are tested before edges, so a point lying in both gets the diagonal code.
            ' The top corners use a 5-pixel window around a point: with TopLeftForm at (0,0), a
            ' cursor at (3,4) matches but one at (6,0) does not.
            If TopLeftForm(Me).X >= p.X - 5 And TopLeftForm(Me).X <= p.X + 5 And TopLeftForm(Me).Y >= p.Y - 5 And TopLeftForm(Me).Y <= p.Y + 5 Then
                ' A resize that starts while a title drag is flagged first drops the form back to
                ' Normal.
                If IsMouseDown Then
                    Me.WindowState = FormWindowState.Normal
                End If
                ' Returning a hit-test code makes Windows run its own resize loop from that corner
                ' or edge.
                m.Result = CType(HTTOPLEFT, IntPtr)
            ElseIf TopRightForm(Me).X >= p.X - 5 And TopRightForm(Me).X <= p.X + 5 And TopRightForm(Me).Y >= p.Y - 5 And TopRightForm(Me).Y <= p.Y + 5 Then
                If IsMouseDown Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOPRIGHT, IntPtr)
            ElseIf BottomLeftForm(Me).Contains(p) Then
                If IsMouseDown Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOMLEFT, IntPtr)
            ElseIf BottomRightForm(Me).Contains(p) Then
                If IsMouseDown Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOMRIGHT, IntPtr)
            ElseIf TopForm(Me).Contains(p) Then
                If IsMouseDown Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOP, IntPtr)
            ElseIf LeftForm(Me).Contains(p) Then
                If IsMouseDown Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTLEFT, IntPtr)
            ElseIf RightForm(Me).Contains(p) Then
                If IsMouseDown Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTRIGHT, IntPtr)
            ElseIf BottomForm(Me).Contains(p) Then
                If IsMouseDown Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOM, IntPtr)
            End If
        End If
    End Sub

#Region " TITLE PANEL "
    'NOTE: TITLE PANEL MOVEMENT
    Private Sub TitlePanel_MouseDown(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
        ' Seeds the comparison point so a press that never moves, such as the first half of a
        ' double-click, leaves a maximized form alone.
        SaveCurrentScreenPos = Me.PointToScreen(e.Location)
    End Sub

    Private Sub TitlePanel_MouseMove(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseMove
        If IsMouseDown Then
            Dim CurrentScreenPos As Point = Me.PointToScreen(e.Location)

            ' When maximized, the first real move only restores the form; later moves reposition
            ' it.
            If Me.WindowState = FormWindowState.Maximized And SaveCurrentScreenPos <> CurrentScreenPos Then
                Me.WindowState = FormWindowState.Normal
            ElseIf Me.WindowState = FormWindowState.Normal And SaveCurrentScreenPos <> CurrentScreenPos Then
                ' The form's corner is the screen point minus the stored offset: with OffSet
                ' (20,10) and a screen point of (520,310) the form moves to (500,300).
                Me.Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
            End If

            ' Updated on every move, so each comparison is against the previous event rather than
            ' the original press.
            SaveCurrentScreenPos = CurrentScreenPos
        End If
    End Sub

    Private Sub TitlePanel_MouseUp(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub TitlePanel_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            'Sets to Maximize but doesn't cover the taskbar
            Dim workingRectangle As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size

            ' MaximizedBounds sits at (0,0) with the working area's size, so a working area of
            ' 1920x1040 gives a maximized form of 1920x1040 rather than full screen height.
            ' MaximumSize is pinned to the same size and stays set after restoring, capping later
            ' manual resizes.
            Me.MaximizedBounds = New Rectangle(0, 0, workingRectangle.Width, workingRectangle.Height)
            Me.MaximumSize = workingSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
#End Region

#Region " TITLE BAR "
    'NOTE: TITLE MOVEMENT
    Private Sub PicIcon_MouseDown(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDown
        ' Same drag start as the title panel but without SaveCurrentScreenPos, so any move event
        ' while pressed restores a maximized form.
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub PicIcon_MouseMove(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseMove
        If IsMouseDown Then
            ' Restoring before the Location update matters, because a maximized form's Location
            ' cannot be dragged.
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If

            Dim CurrentScreenPos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub PicIcon_MouseUp(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub PicIcon_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            'Sets to Maximize but doesn't cover the taskbar
            Dim workingRectangle As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, workingRectangle.Width, workingRectangle.Height)
            Me.MaximumSize = workingSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Same drag, release and double-click pattern as the icon and title picture handlers.
    ''' </summary>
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

            Dim CurrentScreenPos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub LblTitle_MouseUp(sender As Object, e As MouseEventArgs)
        IsMouseDown = False
    End Sub

    Private Sub LblTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            'Sets to Maximize but doesn't cover the taskbar
            Dim workingRectangle As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, workingRectangle.Width, workingRectangle.Height)
            Me.MaximumSize = workingSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
#End Region

#Region " BUTTONS - Max/Min/Close "
    'NOTE: MAXIMIZE/MINIMIZE/CLOSE BUTTON OF TITLEPANEL
    'NOTE: MAXIMIZE BTN - Sets to Maximize but doesn't cover the taskbar
    Private Sub PicMax_Click(sender As Object, e As EventArgs) Handles PicMax.Click
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Or Me.WindowState = FormWindowState.Minimized Then
            Dim workingRectangle As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, workingRectangle.Width, workingRectangle.Height)
            Me.MaximumSize = workingSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub PicMin_Click(sender As Object, e As EventArgs) Handles PicMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub PicClose_Click(sender As Object, e As EventArgs) Handles PicClose.Click
        Me.Close()
    End Sub
#End Region

#Region " PIC TITLE "
    'NOTE: TITLE MOVEMENT
    Private Sub PicTitle_MouseDown(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub PicTitle_MouseMove(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseMove
        If IsMouseDown Then
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If

            Dim CurrentScreenPos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub PicTitle_MouseUp(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub PicTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Then
            'Sets to Maximize but doesn't cover the taskbar
            Dim workingRectangle As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, workingRectangle.Width, workingRectangle.Height)
            Me.MaximumSize = workingSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
#End Region

    Private Sub BtnCopyToClipboard_Click(sender As Object, e As EventArgs) Handles BtnCopyToClipboard.Click
        Clipboard.Clear()
        ' Every item is selected first because the text is built from SelectedItems; the final
        ' loop clears the selection again.
        For i As Integer = 0 To (DebugListBox.Items.Count - 1)
            DebugListBox.SetSelected(i, True)
        Next

        ' Items are joined with line breaks, so 3 items give 2 separators and no trailing newline.
        ' SetText refuses empty text; an empty list leaves the clipboard cleared.
        If DebugListBox.Items.Count > 0 Then Clipboard.SetText(String.Join(Environment.NewLine, DebugListBox.SelectedItems.Cast(Of String).ToArray()))

        For i As Integer = 0 To (DebugListBox.Items.Count - 1)
            DebugListBox.SetSelected(i, False)
        Next

        ' The popup's second argument is a timeout in seconds, so the notice closes on its own
        ' after about one second. It is shown even when the list was empty and nothing was copied.
        CreateObject("WScript.Shell").Popup("Text Copied to Clipboard", 1, "Clipboard")
    End Sub
End Class
