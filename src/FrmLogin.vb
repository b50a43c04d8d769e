' A borderless login dialog checks a typed user name and password against master credentials kept
' encrypted in application settings. On success it hides itself, opens the master configuration
' window, then closes. OpenFrmLogin resets the fields, may pre-fill remembered credentials and
' shows the form modally; the Closing handler then stores or clears those credentials and saves
' the window placement. OnPaint draws white edge strips and WndProc turns them into resize
' borders, while mouse handlers on the title surfaces drag the window and toggle maximize.
' IsMouseDown and OffSet are shared by every drag handler and by WndProc.
Imports System.ComponentModel

Public Class FrmLogin
    ''' <summary>
    ''' Set only after a successful check in Login; OpenFrmLogin resets it before each showing, and
    ''' the Closing handler reads it.
    ''' </summary>
    Private IsValidUserNameAndPassword As Boolean = False
    ''' <summary>
    ''' True from a MouseDown until the MouseUp on a drag surface. WndProc also reads it, restoring
    ''' a maximized window when an edge is hit mid-drag.
    ''' </summary>
    Private IsMouseDown As Boolean = False
    ''' <summary>
    ''' Cursor position inside the pressed control at MouseDown. Subtracting it from the cursor's
    ''' screen position keeps that same point under the cursor while the form moves.
    ''' </summary>
    Private OffSet As Point
    ''' <summary>
    ''' Cursor screen position at the last title-panel mouse event, so MouseMove events with no real
    ''' movement change nothing.
    ''' </summary>
    Private SaveCurrentScreenPos As Point

    Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        CenterToScreen()
        ' Runs after CenterToScreen, so any placement it applies from the saved settings takes
        ' precedence over the centred one.
        LoadWindowPosition(Me, My.Settings.FrmLoginPosition, My.Settings.FrmLoginSize, My.Settings.FrmLoginState)

        Dim ToolTipClose As New ToolTip()
        ToolTipClose.SetToolTip(PicClose, "Close")
        Dim ToolTipMax As New ToolTip()
        ToolTipMax.SetToolTip(PicMax, "Maximize/Restore")
        Dim ToolTipMin As New ToolTip()
        ToolTipMin.SetToolTip(PicMin, "Minimize")

        ' Lets the form's KeyDown handler see Enter even while a text box has focus, which is how
        ' Enter triggers Login.
        Me.KeyPreview = True
        ' Repaints the whole client area on every resize, so the white strips from OnPaint are
        ' redrawn at the new edges.
        Me.ResizeRedraw = True
    End Sub

    ''' <summary>
    ''' Shared by the Login button and the Enter key.
    ''' </summary>
    Private Sub Login()

        If ValidUserNameAndPassword(TxtUserName.Text, TxtPassword.Text) = True Then

            IsValidUserNameAndPassword = True

            ' Hidden only once the check has passed, so a refused attempt leaves the form open for
            ' another try. The master configuration window opens before this form closes.
            Me.Hide()
            FrmMasterConfig.OpenFrmMasterConfig()

            Me.Close()

        Else
            ' The Closing handler sets this setting again from the check box and text boxes before
            ' saving, so this value is not the one written on close.
            My.Settings.RememberUserAndPassword = False

            MessageBox.Show("Invalid Username/Password", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    Private Sub BtnLogin_Click(sender As Object, e As EventArgs) Handles BtnLogin.Click

        Login()

    End Sub
    ''' <summary>
    ''' Returns False rather than throwing, so callers can use the result directly in an If.
    ''' </summary>
    Private Function ValidUserNameAndPassword(ByVal UserName As String, ByVal Password As String)

        Try

            ' Both stored master values are decrypted on every attempt, and both the name and the
            ' password must match exactly. DecryptString gives "" for a stored value that does not
            ' decrypt, so blank entries are refused rather than matched against it.
            If UserName <> "" And Password <> "" And UserName = DecryptString(My.Settings.MasterUserName, MasterPassPhrase) And Password = DecryptString(My.Settings.MasterPassword, MasterPassPhrase) Then

                Return True
            Else
                Return False

            End If

        Catch ex As Exception

            ' Any exception while reading or decrypting the stored values counts as a refused
            ' login instead of reaching the caller.
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Closing still runs, so the remembered credentials and window placement are saved on cancel
    ''' as well.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close path: Cancel, the close picture, and Login after a success.
    ''' </summary>
    Private Sub FrmLogin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Whatever is in the boxes is encrypted with MyPassPhrase, separate from the master pass
        ' phrase, and stored whether or not the last check passed. Both remaining branches do the
        ' same thing: clear the stored credentials and the remember flag.
        If ChkRememberMe.Checked = True And TxtUserName.Text <> "" And TxtPassword.Text <> "" Then
            My.Settings.MyUserName = EncryptString(TxtUserName.Text, MyPassPhrase)
            My.Settings.MyPassword = EncryptString(TxtPassword.Text, MyPassPhrase)
            My.Settings.RememberUserAndPassword = ChkRememberMe.Checked

        ElseIf IsValidUserNameAndPassword = False Then
            My.Settings.MyUserName = ""
            My.Settings.MyPassword = ""
            My.Settings.RememberUserAndPassword = False

        Else
            My.Settings.MyUserName = ""
            My.Settings.MyPassword = ""
            My.Settings.RememberUserAndPassword = False

        End If

        ' Placement is captured at close, so a window closed while maximized is stored with the
        ' Maximized state.
        My.Settings.FrmLoginPosition = Me.DesktopBounds
        My.Settings.FrmLoginSize = Me.Size
        My.Settings.FrmLoginState = Me.WindowState

        ' The only settings save in this form, so changes made in Login and above reach storage
        ' only through this close.
        My.Settings.Save()

    End Sub
    ''' <summary>
    ''' Fields are cleared on each call so values from an earlier showing do not linger. Remembered
    ''' credentials are decrypted with MyPassPhrase and filled in only if they still match the
    ''' master credentials; otherwise the boxes stay blank, though the check box still shows the
    ''' saved preference.
    ''' </summary>
    Public Sub OpenFrmLogin()

        TxtUserName.Text = ""
        TxtPassword.Text = ""
        ChkRememberMe.Checked = My.Settings.RememberUserAndPassword
        IsValidUserNameAndPassword = False

        If My.Settings.RememberUserAndPassword = True Then
            If ValidUserNameAndPassword(DecryptString(My.Settings.MyUserName, MyPassPhrase), DecryptString(My.Settings.MyPassword, MyPassPhrase)) Then

                TxtUserName.Text = DecryptString(My.Settings.MyUserName, MyPassPhrase)
                TxtPassword.Text = DecryptString(My.Settings.MyPassword, MyPassPhrase)

            End If
        End If

        ' Blocks the caller until the form closes, so OpenFrmLogin returns only after the Closing
        ' handler has saved settings.
        Me.ShowDialog()

    End Sub
    Private Sub FrmLogin_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' The key is not marked handled, so the focused control also receives Enter.
        If e.KeyCode = Keys.Enter Then
            Login()

        End If

    End Sub
#Region "DRAWING BORDER TO FORM"

    ''' <summary>
    ''' Fills the four rectangles returned by TopForm, LeftForm, RightForm and BottomForm, giving
    ''' the frameless form a visible white border.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)

        e.Graphics.FillRectangle(Brushes.White, TopForm(Me))
        e.Graphics.FillRectangle(Brushes.White, LeftForm(Me))
        e.Graphics.FillRectangle(Brushes.White, RightForm(Me))
        e.Graphics.FillRectangle(Brushes.White, BottomForm(Me))

    End Sub

    ''' <summary>
    ''' &amp;H84 is the Windows hit-test message. The base handler runs first, and its answer is
    ''' replaced only when the cursor is over a border area, so Windows treats that area as a resize
    ''' edge or corner. Corners are tested before edges, so where they overlap the corner wins.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As Message)

        MyBase.WndProc(m)

        If m.Msg = &H84 Then
            ' PointToClient converts the cursor's screen position into the form's client
            ' coordinates, the space the border helpers are compared in.
            Dim mp As Point = PointToClient(Cursor.Position)

            ' Top corners use a box of five pixels either way around a point: if TopLeftForm is
            ' (0,0), any cursor with X and Y from -5 to 5 matches.
            If TopLeftForm(Me).X >= mp.X - 5 And TopLeftForm(Me).X <= mp.X + 5 And
            TopLeftForm(Me).Y >= mp.Y - 5 And TopLeftForm(Me).Y <= mp.Y + 5 Then
                ' A border hit during a drag restores a maximized window to Normal, so resizing
                ' acts on the normal bounds.
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOPLEFT, IntPtr)
            ElseIf TopRightForm(Me).X >= mp.X - 5 And TopRightForm(Me).X <= mp.X + 5 And
            TopRightForm(Me).Y >= mp.Y - 5 And TopRightForm(Me).Y <= mp.Y + 5 Then
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOPRIGHT, IntPtr)
            ElseIf BottomLeftForm(Me).Contains(mp) Then
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOMLEFT, IntPtr)
            ElseIf BottomRightForm(Me).Contains(mp) Then
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOMRIGHT, IntPtr)
            ElseIf TopForm(Me).Contains(mp) Then
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOP, IntPtr)
            ElseIf LeftForm(Me).Contains(mp) Then
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTLEFT, IntPtr)
            ElseIf RightForm(Me).Contains(mp) Then
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTRIGHT, IntPtr)
            ElseIf BottomForm(Me).Contains(mp) Then
                If IsMouseDown = True Then
                    Me.WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOM, IntPtr)
            End If

        End If

    End Sub
#End Region

#Region "DRAGGING THE FORM BY TITLE BAR"
    Private Sub TitlePanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TitlePanel.MouseDown

        ' MouseDown records the grab offset and the cursor's screen position as the starting point
        ' for the moves that follow.
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
        SaveCurrentScreenPos = Me.PointToScreen(e.Location)

    End Sub
    Private Sub TitlePanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TitlePanel.MouseMove

        If IsMouseDown Then
            Dim currentScreenPos As Point = Me.PointToScreen(e.Location)

            ' When maximized, the first real movement only restores the window, and later events
            ' move it. Example: offset (40,10) and cursor at screen (500,300) give location
            ' (460,290). A minimized window is left alone.
            If Me.WindowState = FormWindowState.Maximized And SaveCurrentScreenPos <> currentScreenPos Then
                Me.WindowState = FormWindowState.Normal
            ElseIf Me.WindowState = FormWindowState.Normal And SaveCurrentScreenPos <> currentScreenPos Then

                Me.Location = New Point(currentScreenPos.X - OffSet.X, currentScreenPos.Y - OffSet.Y)
            End If
            ' Updated on every move so the next event compares against the latest cursor position.
            SaveCurrentScreenPos = currentScreenPos

        End If

    End Sub
    Private Sub TitlePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TitlePanel.MouseUp

        IsMouseDown = False

    End Sub

    Private Sub TitlePanel_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TitlePanel.MouseDoubleClick

        If Me.WindowState = FormWindowState.Maximized Then ' CHECK IF MAXIMIZED
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then ' CHECK IF WINDOW IS NORMAL
                ' SAVE BOUNDS
                Dim WorkingArea As Rectangle = Screen.FromHandle(Handle).WorkingArea
                ' MaximizedBounds takes the working area's size, which excludes taskbars, for the
                ' screen holding the form. MaximumSize is capped to that same size, which also
                ' limits manual resizing in the normal state.
                Dim maxsize As Size = Screen.FromHandle(Handle).WorkingArea.Size

                Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)

                Me.MaximumSize = maxsize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If

    End Sub
#End Region

#Region " DRAGGING THE FORM BY TILE ICON "
    Private Sub PicIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicIcon.MouseDown

        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True

    End Sub
    Private Sub PicIcon_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicIcon.MouseMove

        ' Unlike the title panel, each move while pressed restores a maximized window and
        ' repositions it in the same event, with no check that the cursor actually moved.
        If IsMouseDown Then

            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If

            Dim currentScreenPos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(currentScreenPos.X - OffSet.X, currentScreenPos.Y - OffSet.Y)

        End If

    End Sub
    Private Sub PicIcon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicIcon.MouseUp

        IsMouseDown = False

    End Sub
    Private Sub PicIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicIcon.MouseDoubleClick

        ' Toggles the same way as a title-panel double-click: maximized restores, normal
        ' maximizes, minimized does nothing.
        If Me.WindowState = FormWindowState.Maximized Then ' CHECK IF MAXIMIZED
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then ' CHECK IF WINDOW IS NORMAL
                ' SAVE BOUNDS
                Dim WorkingArea As Rectangle = Screen.FromHandle(Handle).WorkingArea
                Dim maxsize As Size = Screen.FromHandle(Handle).WorkingArea.Size

                Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)

                Me.MaximumSize = maxsize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If

    End Sub
#End Region
#Region "DRAGGING FORM BY LABEL"
    Private Sub LblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True

    End Sub
    Private Sub LblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Same drag logic as the icon handlers, using OffSet taken at this label's MouseDown.
        If IsMouseDown Then
            ' IF FORM IS MAXIMIZED THEN RESTORE TO NORMAL SIZE AND MOVE TO MOUSE LOCATION

            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If

            Dim currentScreenPos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(currentScreenPos.X - OffSet.X, currentScreenPos.Y - OffSet.Y)

        End If

    End Sub
    Private Sub LblTitle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        IsMouseDown = False

    End Sub
    Private Sub LblTitle_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Same maximize toggle as the other title surfaces.
        If Me.WindowState = FormWindowState.Maximized Then ' CHECK IF MAXIMIZED
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then ' CHECK IF WINDOW IS NORMAL
                ' SAVE BOUNDS
                Dim WorkingArea As Rectangle = Screen.FromHandle(Handle).WorkingArea
                Dim maxsize As Size = Screen.FromHandle(Handle).WorkingArea.Size

                Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)

                Me.MaximumSize = maxsize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If

    End Sub
#End Region

#Region " MAXIMIZING - RESTORING - MINIMIZING THE FORM AND CLOSE FORM "
    Private Sub PicMax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicMax.Click

        ' Unlike the double-click handlers, this also maximizes straight from the Minimized state.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Or Me.WindowState = FormWindowState.Minimized Then
            ' SAVE BOUNDS
            Dim WorkingArea As Rectangle = Screen.FromHandle(Handle).WorkingArea
            Dim maxsize As Size = Screen.FromHandle(Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)

            Me.MaximumSize = maxsize
            Me.WindowState = FormWindowState.Maximized
        End If

    End Sub
    Private Sub PicMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicMin.Click

        Me.WindowState = FormWindowState.Minimized

    End Sub
    Private Sub PicClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicClose.Click

        ' Goes through the Closing handler, which saves settings as a Cancel click does.
        Me.Close()

    End Sub
#End Region
#Region " DRAGGING THE FORM BY TILE IMAGE"
    Private Sub PicTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicTitle.MouseDown

        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True

    End Sub
    Private Sub PicTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicTitle.MouseMove

        ' Same drag behaviour as the icon: restores if maximized, then follows the cursor by
        ' OffSet.
        If IsMouseDown Then

            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If

            Dim currentScreenPos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(currentScreenPos.X - OffSet.X, currentScreenPos.Y - OffSet.Y)

        End If

    End Sub
    Private Sub PicTitle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicTitle.MouseUp

        IsMouseDown = False

    End Sub
    Private Sub PicTitle_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicTitle.MouseDoubleClick

        ' Same toggle as the other double-click handlers, sizing the maximized window to the
        ' current screen's working area.
        If Me.WindowState = FormWindowState.Maximized Then ' CHECK IF MAXIMIZED
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then ' CHECK IF WINDOW IS NORMAL
                ' SAVE BOUNDS
                Dim WorkingArea As Rectangle = Screen.FromHandle(Handle).WorkingArea
                Dim maxsize As Size = Screen.FromHandle(Handle).WorkingArea.Size

                Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)

                Me.MaximumSize = maxsize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If

    End Sub

#End Region
End Class
