' Modal dialog that collects a car abbreviation and a setup folder name, checks them, and hands
' back a SetupCrossRef. OpenFrmAddNewCar loads the entry into the text boxes and shows the form
' modally. When the form closes it returns that same object, which Save has filled in if
' validation passed. EditCheckSetupCrossRef decides what counts as a duplicate according to
' EditMode. The rest of the class drives the borderless window: dragging, maximise toggling,
' border painting, and resize hit testing through WndProc, with IsMouseDown shared between the
' drag handlers and WndProc. Window placement is saved to settings on every close.
Imports System.ComponentModel
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.IO
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports System.Drawing.Imaging.ImageFormat
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Public Class FrmAddNewCar

#Region "Form Variables"
    ''' <summary>
    ''' Set by the MouseDown handlers and cleared by the MouseUp handlers. Drag moves read it, and
    ''' so does WndProc, which restores a maximised window when a border is pressed.
    ''' </summary>
    Dim IsMouseDown As Boolean = False
    ''' <summary>
    ''' Cursor position inside the pressed control, subtracted from the cursor's screen position so
    ''' the grab point stays under the cursor; grabbing at (30,10) with the cursor at screen
    ''' (500,300) puts the form at (470,290).
    ''' </summary>
    Dim OffSet As Point
    ''' <summary>
    ''' Last screen position seen during a title panel drag, so a MouseMove that reports no real
    ''' movement neither restores nor moves the form.
    ''' </summary>
    Dim SaveCurrentScreenPos As Point
    ''' <summary>
    ''' The entry being added or edited; it is also the value OpenFrmAddNewCar returns.
    ''' </summary>
    Dim SetupCrossRef As New SetupCrossRef
    ''' <summary>
    ''' Existing entries searched for a clashing setup folder name.
    ''' </summary>
    Dim SetupCrossRefs As List(Of SetupCrossRef)
    ''' <summary>
    ''' Either "Add" or "Edit"; any other value skips the duplicate check entirely.
    ''' </summary>
    Dim EditMode As String
#End Region

#Region "Public Sub"
    ''' <summary>
    ''' Declared without a return type, so callers receive an Object holding the SetupCrossRef. In
    ''' edit mode the passed entry itself is changed in place by Save, because it is the same
    ''' reference. Without an entry, a fresh SetupCrossRef is returned, with default values if the
    ''' dialog was cancelled.
    ''' </summary>
    Public Function OpenFrmAddNewCar(gSetupCrossRefs As List(Of SetupCrossRef), Optional gSetupCrossRef As SetupCrossRef = Nothing, Optional gEditMode As String = "Add")
        SetupCrossRefs = gSetupCrossRefs
        TxtCarAbbreviation.Text = ""
        TxtSetupFolder.Text = ""
        EditMode = gEditMode
        SetupCrossRef = New SetupCrossRef
        If gSetupCrossRef IsNot Nothing Then SetupCrossRef = gSetupCrossRef
        TxtCarAbbreviation.Text = SetupCrossRef.CarAbbreviation
        TxtSetupFolder.Text = SetupCrossRef.CarSetupFolder
        ' Blocks until the form closes, so the return below sees anything BtnSave_Click assigned.
        ShowDialog()
        Return SetupCrossRef
    End Function
#End Region

#Region "Form Routines"
    Private Sub FrmAddNewCar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Centres the form before the saved position, size and state are applied.
        CenterToScreen()
        LoadWindowPosition(Me, My.Settings.FrmAddNewCarPosition, My.Settings.FrmAddNewCarSize, My.Settings.FrmAddNewCarState)

        'set the tooltip for the title bar controls
        Dim toolTip1 As New ToolTip
        toolTip1.SetToolTip(PicClose, "Close")
        Dim toolTip2 As New ToolTip
        toolTip2.SetToolTip(PicMax, "Maximize/Restore")
        Dim toolTip3 As New ToolTip
        toolTip3.SetToolTip(PicMin, "Minimize")

        ' Forces a full repaint on resize so OnPaint redraws the border strips at the new edges.
        ResizeRedraw = True
    End Sub

    ''' <summary>
    ''' Writes to SetupCrossRef only after every check passes; otherwise the form stays open. Only
    ''' the last path segment is kept, so "C:\x\mx5" stores "mx5", and with abbreviation "MX5" the
    ''' UniqueKey becomes "MX5 - mx5".
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If EditCheckSetupCrossRef() Then
            'Check setupcrossref
            Dim gSetupFolder As String = New DirectoryInfo(TxtSetupFolder.Text).Name
            SetupCrossRef.CarAbbreviation = TxtCarAbbreviation.Text
            SetupCrossRef.CarSetupFolder = gSetupFolder
            SetupCrossRef.UniqueKey = TxtCarAbbreviation.Text & " - " & gSetupFolder
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns True or False (declared untyped). The checks run in order, and the first failure
    ''' shows a message and stops: blank abbreviation, blank folder, folder missing under the setup
    ''' root, then a folder name already used by another entry.
    ''' </summary>
    Private Function EditCheckSetupCrossRef()
        If TxtCarAbbreviation.Text = "" Then
            MessageBox.Show("Invalid Car Abbreviation. Can not be blank.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If TxtSetupFolder.Text = "" Then
            MessageBox.Show("Car Setup Folder can not be blank.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' The text is appended to My.Settings.MySetupFolder, so the box must hold a name relative
        ' to that root, which is what the browse button fills in.
        If Directory.Exists(My.Settings.MySetupFolder & "\" & TxtSetupFolder.Text) = False Then
            MessageBox.Show("Car Setup Folder does not exist.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' When adding, a match with any existing entry's folder name is rejected, whatever its
        ' abbreviation.
        If EditMode = "Add" Then
            For i = 0 To SetupCrossRefs.Count - 1
                If New DirectoryInfo(TxtSetupFolder.Text).Name = SetupCrossRefs(i).CarSetupFolder Then
                    MessageBox.Show("This Setup Folder has already been setup under car abbrev " & SetupCrossRefs(i).CarAbbreviation & ". Either Delete the duplicate or change the Setup Folder.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Next
        ElseIf EditMode = "Edit" Then
            For i = 0 To SetupCrossRefs.Count - 1
                ' SetupCrossRef still has the abbreviation and folder from before the edit, because
                ' Save has not assigned the new values yet. This stops the entry being edited from
                ' clashing with itself, while other entries with the same abbreviation are checked.
                If SetupCrossRef.CarAbbreviation = SetupCrossRefs(i).CarAbbreviation And SetupCrossRef.CarSetupFolder = SetupCrossRefs(i).CarSetupFolder Then Continue For 'Skip same
                If New DirectoryInfo(TxtSetupFolder.Text).Name = SetupCrossRefs(i).CarSetupFolder Then
                    MessageBox.Show("This Setup Folder has already been setup under car abbrev " & SetupCrossRefs(i).CarAbbreviation & ". Either Delete the duplicate or change the Setup Folder.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Next
        End If

        Return True
    End Function
    ''' <summary>
    ''' Leaves SetupCrossRef untouched, so OpenFrmAddNewCar returns the entry as it was passed in.
    ''' Close also raises Closing, which saves the window placement.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Close()
        Dispose()
    End Sub


    <DebuggerStepThrough>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Paints white strips along the four edges, at the same rectangles WndProc treats as
        ' resize borders.
        e.Graphics.FillRectangle(Brushes.White, TopForm(Me))
        e.Graphics.FillRectangle(Brushes.White, LeftForm(Me))
        e.Graphics.FillRectangle(Brushes.White, RightForm(Me))
        e.Graphics.FillRectangle(Brushes.White, BottomForm(Me))
    End Sub

    <DebuggerStepThrough>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The default handler runs first, so its hit-test result stands unless the cursor is on
        ' one of the custom borders below.
        MyBase.WndProc(m)

        ' &H84 is WM_NCHITTEST. Returning the HT codes lets Windows resize the borderless form.
        ' Corners are tested before edges, because the corner areas overlap the edge rectangles
        ' and would otherwise resolve to a plain edge.
        If m.Msg = &H84 Then
            ' Cursor.Position is in screen coordinates; the border rectangles are compared in
            ' client coordinates.
            Dim mp = PointToClient(Cursor.Position)
            ' The top corners are points with a tolerance of 5 pixels each way: with TopLeftForm
            ' at (0,0), a cursor at (3,-2) matches, but (6,0) does not.
            If TopLeftForm(Me).X >= mp.X - 5 And TopLeftForm(Me).X <= mp.X + 5 And TopLeftForm(Me).Y >= mp.Y - 5 And TopLeftForm(Me).Y <= mp.Y + 5 Then
                If IsMouseDown Then
                    WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOPLEFT, IntPtr)
            ElseIf TopRightForm(Me).X >= mp.X - 5 And TopRightForm(Me).X <= mp.X + 5 And TopRightForm(Me).Y >= mp.Y - 5 And TopRightForm(Me).Y <= mp.Y + 5 Then
                If IsMouseDown Then
                    WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOPRIGHT, IntPtr)
            ElseIf BottomLeftForm(Me).Contains(mp) Then
                If IsMouseDown Then
                    WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOMLEFT, IntPtr)
            ElseIf BottomRightForm(Me).Contains(mp) Then
                If IsMouseDown Then
                    WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOMRIGHT, IntPtr)
            ElseIf TopForm(Me).Contains(mp) Then
                If IsMouseDown Then
                    WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTTOP, IntPtr)
            ElseIf LeftForm(Me).Contains(mp) Then
                If IsMouseDown Then
                    WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTLEFT, IntPtr)
            ElseIf RightForm(Me).Contains(mp) Then
                If IsMouseDown Then
                    WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTRIGHT, IntPtr)
            ElseIf BottomForm(Me).Contains(mp) Then
                If IsMouseDown Then
                    WindowState = FormWindowState.Normal
                End If
                m.Result = CType(HTBOTTOM, IntPtr)
            End If
        End If
    End Sub

#End Region

#Region "Title Panel Moves"
    ''' <summary>
    ''' Records the grab offset and the starting screen position for TitlePanel_MouseMove.
    ''' </summary>
    Private Sub TitlePanel_MouseDown(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
        SaveCurrentScreenPos = PointToScreen(e.Location)
    End Sub

    Private Sub TitlePanel_MouseMove(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseMove
        If IsMouseDown Then
            Dim CurrentScreenPos As Point = PointToScreen(e.Location)
            ' While maximised, the first real movement only restores the window; moving starts on
            ' the following MouseMove.
            If WindowState = FormWindowState.Maximized And SaveCurrentScreenPos <> CurrentScreenPos Then

                WindowState = FormWindowState.Normal
            ElseIf WindowState = FormWindowState.Normal And SaveCurrentScreenPos <> CurrentScreenPos Then
                Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
            End If
            SaveCurrentScreenPos = CurrentScreenPos
        End If
    End Sub

    Private Sub TitlePanel_MouseUp(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub TitlePanel_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDoubleClick
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        ElseIf WindowState = FormWindowState.Normal Then
            ' Limits maximising to the working area of the screen holding the form, since a
            ' borderless form would otherwise cover the full screen.
            Dim working As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            MaximizedBounds = New Rectangle(0, 0, working.Width, working.Height)
            MaximumSize = workingSize
            WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Unlike the title panel, dragging the icon restores a maximised window on any move while the
    ''' button is held.
    ''' </summary>
    Private Sub PicIcon_MouseDown(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub PicIcon_MouseMove(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseMove
        If IsMouseDown Then
            If WindowState = FormWindowState.Maximized Then
                WindowState = FormWindowState.Normal
            End If
            Dim CurrentScreenPos As Point = PointToScreen(e.Location)
            Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub PicIcon_MouseUp(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub PicIcon_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDoubleClick
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        ElseIf WindowState = FormWindowState.Normal Then
            Dim working As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            MaximizedBounds = New Rectangle(0, 0, working.Width, working.Height)
            MaximumSize = workingSize
            WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub LblTitle_MouseDown(sender As Object, e As MouseEventArgs)
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub LblTitle_MouseMove(sender As Object, e As MouseEventArgs)
        If IsMouseDown Then
            If WindowState = FormWindowState.Maximized Then
                WindowState = FormWindowState.Normal
            End If
            Dim CurrentScreenPos As Point = PointToScreen(e.Location)
            Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub LblTitle_MouseUp(sender As Object, e As MouseEventArgs)
        IsMouseDown = False
    End Sub

    Private Sub LblTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        ElseIf WindowState = FormWindowState.Normal Then
            Dim working As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            MaximizedBounds = New Rectangle(0, 0, working.Width, working.Height)
            MaximumSize = workingSize
            WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub PicMax_Click(sender As Object, e As EventArgs) Handles PicMax.Click
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        ElseIf WindowState = FormWindowState.Normal Or WindowState = FormWindowState.Minimized Then
            Dim working As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            MaximizedBounds = New Rectangle(0, 0, working.Width, working.Height)
            MaximumSize = workingSize
            WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub PicMin_Click(sender As Object, e As EventArgs) Handles PicMin.Click
        WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Closes without disposing; Closing still saves the placement.
    ''' </summary>
    Private Sub PicClose_Click(sender As Object, e As EventArgs) Handles PicClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Same drag and double-click behaviour as the icon handlers.
    ''' </summary>
    Private Sub PicTitle_MouseDown(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub PicTitle_MouseMove(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseMove
        If IsMouseDown Then
            If WindowState = FormWindowState.Maximized Then
                WindowState = FormWindowState.Normal
            End If
            Dim CurrentScreenPos = PointToScreen(e.Location)
            Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub PicTitle_MouseUp(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub PicTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDoubleClick
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        ElseIf WindowState = FormWindowState.Normal Then
            Dim working As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim workingSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            MaximizedBounds = New Rectangle(0, 0, working.Width, working.Height)
            MaximumSize = workingSize
            WindowState = FormWindowState.Maximized
        End If
    End Sub


#End Region

    Private Sub BtnSetupFolderBrowse_Click(sender As Object, e As EventArgs) Handles BtnSetupFolderBrowse.Click
        ' The dialog opens in Documents\iRacing\setups, but only the chosen folder's name is kept.
        ' Validation then looks for that name under My.Settings.MySetupFolder, so a folder picked
        ' elsewhere passes only if a folder with the same name exists there.
        Dim gMyDocuments As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) 'MyDocuments
        Dim gCommonOpenFileDialog As New CommonOpenFileDialog

        gCommonOpenFileDialog.IsFolderPicker = True
        gCommonOpenFileDialog.InitialDirectory = gMyDocuments & "\iRacing\setups"
        Dim gCommonFileDialogResult As CommonFileDialogResult

        gCommonFileDialogResult = gCommonOpenFileDialog.ShowDialog

        If gCommonFileDialogResult = CommonFileDialogResult.Ok Then
            TxtSetupFolder.Text = New DirectoryInfo(gCommonOpenFileDialog.FileName).Name
        End If

    End Sub

    Private Sub FrmAddNewCar_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Runs on every close (Save, Cancel and the close picture), storing bounds, size and state
        ' for LoadWindowPosition on the next load.
        My.Settings.FrmAddNewCarPosition = DesktopBounds
        My.Settings.FrmAddNewCarSize = Size
        My.Settings.FrmAddNewCarState = WindowState
        My.Settings.Save()
    End Sub

End Class
