' Edits the car cross-reference list stored as encrypted JSON in the TelleVo folder under
' Documents, and moves and resizes its own borderless window. Load reads, decrypts and
' deserializes the file into SetupCrossRefs, keeps the decrypted text as a baseline, and binds the
' list to the grid through BindSetupCrossRefs, so grid edits, deletions and additions all act on
' that one list. Save serializes the list, stores that JSON as the new baseline, encrypts it and
' overwrites the file. Closing re-serializes the list and checks it against the baseline, together
' with FormChanged, to decide whether to ask before discarding changes, then stores the window
' bounds in My.Settings. The combo box, the folder text box, the drag handlers and WndProc share
' the list and the drag fields.
Imports System.ComponentModel
Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' Borderless modal editor for the car list kept encrypted in Documents\TelleVo\Configuration.dat.
''' The grid binds straight to SetupCrossRefs, so edits to its rows change the list that is
''' serialized on save and compared on close.
''' </summary>
Public Class FrmMasterConfig

    ' Form variables
    Dim IsMouseDown As Boolean = False
    ''' <summary>
    ''' Cursor position inside the pressed control at mouse-down; each move subtracts it from the
    ''' cursor's screen position, so the grabbed point stays under the cursor.
    ''' </summary>
    Dim OffSet As Point
    ''' <summary>
    ''' Last screen position seen while dragging the title panel; TitlePanel_MouseMove acts only
    ''' when the cursor has moved away from it, so a click with no motion does not restore a
    ''' maximized window.
    ''' </summary>
    Dim SaveCurrentScreenPos As Point
    ''' <summary>
    ''' The one list shared by the grid, the combo box, the close-time comparison and the saved
    ''' file; it starts empty, so a missing or unreadable file still gives an empty editor.
    ''' </summary>
    Dim SetupCrossRefs As New List(Of SetupCrossRef)
    ''' <summary>
    ''' Wraps SetupCrossRefs itself, so a RemoveAt through it removes from the list that is later
    ''' serialized.
    ''' </summary>
    Dim BindSetupCrossRefs As BindingSource
    ''' <summary>
    ''' Dictionary key, which is the CarSetupFolder, of the combo item chosen last;
    ''' TxtCarSetupFolder_LostFocus uses it to find the record to rename.
    ''' </summary>
    Dim LastSelected As String
    ''' <summary>
    ''' Raised by the change handlers and by the add and delete buttons; it forces the discard
    ''' prompt on close even when the JSON matches, and only a successful save clears it.
    ''' </summary>
    Dim FormChanged As Boolean = False
    ''' <summary>
    ''' Plain, unencrypted JSON of the list as last loaded or saved; both sides are trimmed before
    ''' the close-time comparison.
    ''' </summary>
    Dim SaveSetupCrossRefJson As String = "[]"

    ''' <summary>
    ''' ShowDialog makes the form modal and returns to the caller once the form has closed by save,
    ''' cancel or the close picture.
    ''' </summary>
    Public Sub OpenFrmMasterConfig()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' The grid has AutoGenerateColumns turned off, so it finds each value through these
    ''' DataPropertyName entries, which name SetupCrossRef properties. The Name values are the keys
    ''' the edit handlers use to read and write cells. The columns are read-only, so changes go
    ''' through the add/edit dialog or the folder text box.
    ''' </summary>
    Private Sub AddDgvColumns()
        Dim NewColumn As New DataGridViewTextBoxColumn()

        NewColumn.Name = "CarAbbreviation"
        NewColumn.HeaderText = "Car Abbreviation"
        NewColumn.DataPropertyName = "CarAbbreviation"
        NewColumn.ReadOnly = True
        DataGridView1.Columns.Add(NewColumn)

        NewColumn = New DataGridViewTextBoxColumn()

        NewColumn.Name = "UniqueKey"
        NewColumn.HeaderText = "Unique Key"
        NewColumn.DataPropertyName = "UniqueKey"
        NewColumn.ReadOnly = True
        DataGridView1.Columns.Add(NewColumn)

        NewColumn = New DataGridViewTextBoxColumn()

        NewColumn.Name = "CarSetupFolder"
        NewColumn.HeaderText = "Car Setup Folder"
        NewColumn.DataPropertyName = "CarSetupFolder"
        NewColumn.ReadOnly = True
        DataGridView1.Columns.Add(NewColumn)

    End Sub

    ''' <summary>
    ''' The form is centered first, and then the saved position, size and state are applied from
    ''' My.Settings.
    ''' </summary>
    Private Sub FrmMasterConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()

        ' Set the Position, Size and State of the Form
        LoadWindowPosition(Me, My.Settings.FrmMasterConfigPosition, My.Settings.FrmMasterConfigSize, My.Settings.FrmMasterConfigState)

        '----------------------------
        ' Add Form Title Panel Control Buttons Tooltips

        Dim TTCloseButton As New ToolTip()
        TTCloseButton.SetToolTip(Me.PicClose, "Close")
        Dim TTMaxButton As New ToolTip()
        TTMaxButton.SetToolTip(Me.PicMax, "Maximize/Restore")
        Dim TTMinButton As New ToolTip()
        TTMinButton.SetToolTip(Me.PicMin, "Minimize")


        ' The file is read whole, decrypted with MasterPassPhrase and only then parsed; if a step
        ' throws, the steps after it are skipped.
        Try

            Dim SetupCrossRefRAW As String = My.Computer.FileSystem.ReadAllText(
                System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) +
                "\TelleVo" +
                "\Configuration.dat")

            ' The decrypted text becomes the baseline without being re-serialized, so the
            ' close-time check matches only when JsonConvert.SerializeObject of the loaded list
            ' reproduces that text apart from leading and trailing whitespace.
            SetupCrossRefRAW = DecryptString(SetupCrossRefRAW, MasterPassPhrase)

            ' Save for later in case we need to check for changes before closing the form
            SaveSetupCrossRefJson = SetupCrossRefRAW

            ' Any read, decrypt or parse failure is caught silently and leaves SetupCrossRefs as
            ' it was: an empty list, which the "[]" kept as the last saved JSON matches.
            SetupCrossRefs = If(JsonConvert.DeserializeObject(Of List(Of SetupCrossRef))(SetupCrossRefRAW), SetupCrossRefs)
        Catch ex As Exception

        End Try

        ' Columns must exist before DataSource is set; together with AutoGenerateColumns = False
        ' this keeps the grid to these three columns instead of one per public property.
        AddDgvColumns()

        ' Bind Data to Grid
        DataGridView1.DataSource = Nothing
        ' Clearing the old DataSource and creating a fresh BindingSource ties the grid to the list
        ' object that Load just produced.
        BindSetupCrossRefs = New BindingSource()
        BindSetupCrossRefs.DataSource = SetupCrossRefs

        DataGridView1.AutoGenerateColumns = False
        DataGridView1.DataSource = BindSetupCrossRefs

        ' The form is repainted on every resize, so OnPaint redraws the white border strips at the
        ' new edges.
        Me.ResizeRedraw = True

    End Sub

    ''' <summary>
    ''' Recurses into nested GroupBoxes at any depth. A GroupBox is none of the three control types,
    ''' so for a GroupBox only the recursive call applies.
    ''' </summary>
    Private Sub AddGroupBoxFormChangedHandler(ThisGroupBox As GroupBox)
        Dim ctrl As Control
        ' Each CheckBox, RadioButton and TextBox found marks the form as changed through
        ' _FormChanged; other control types are passed over.
        For Each ctrl In ThisGroupBox.Controls
            If TypeOf ctrl Is GroupBox Then
                AddGroupBoxFormChangedHandler(ctrl)
            End If
            If TypeOf ctrl Is CheckBox Then
                AddHandler CType(ctrl, CheckBox).CheckedChanged,
                AddressOf _FormChanged
            ElseIf TypeOf ctrl Is RadioButton Then
                AddHandler CType(ctrl, RadioButton).CheckedChanged,
                AddressOf _FormChanged
            ElseIf TypeOf ctrl Is TextBox Then
                AddHandler CType(ctrl, TextBox).TextChanged,
                AddressOf _FormChanged
            End If
        Next ctrl
    End Sub

    ''' <summary>
    ''' Walks the form's direct children and hands every GroupBox to the recursive helper; controls
    ''' inside containers other than GroupBox are not reached.
    ''' </summary>
    Private Sub AddFormChangedHandler()
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            If TypeOf ctrl Is GroupBox Then
                AddGroupBoxFormChangedHandler(ctrl)
            End If
            If TypeOf ctrl Is CheckBox Then
                AddHandler CType(ctrl, CheckBox).CheckedChanged,
                AddressOf _FormChanged
            ElseIf TypeOf ctrl Is RadioButton Then
                AddHandler CType(ctrl, RadioButton).CheckedChanged,
                AddressOf _FormChanged
            ElseIf TypeOf ctrl Is TextBox Then
                AddHandler CType(ctrl, TextBox).TextChanged,
                AddressOf _FormChanged
            End If
        Next ctrl
    End Sub

    ''' <summary>
    ''' Shared target of every handler attached above; it raises the flag, and only a save clears
    ''' it.
    ''' </summary>
    Private Sub _FormChanged(sender As Object, e As EventArgs)
        ' Track changes to controls
        FormChanged = True
    End Sub

    ''' <summary>
    ''' Reset first, so a folder from an earlier selection is not used by
    ''' TxtCarSetupFolder_LostFocus once nothing is selected.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        LastSelected = ""

        Try
            ' SelectedItem is read late-bound as a KeyValuePair from the dictionary built in
            ' LoadComboBox, so Key is the record's CarSetupFolder; an item without a Key member
            ' throws and the empty Catch leaves LastSelected empty.
            If ComboBox1.SelectedItem IsNot Nothing Then
                ' We now know it's at least a KeyValuePair
                TxtCarSetupFolder.Text = ComboBox1.SelectedItem.Key
                LastSelected = ComboBox1.SelectedItem.Key
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Finds the first record whose CarSetupFolder equals the folder selected in the combo,
    ''' replaces that folder with the text box value and rebuilds its UniqueKey; if no record
    ''' matches, nothing changes.
    ''' </summary>
    Private Sub TxtCarSetupFolder_LostFocus(sender As Object, e As EventArgs) Handles TxtCarSetupFolder.LostFocus

        For S As Integer = 0 To SetupCrossRefs.Count - 1

            If SetupCrossRefs(S).CarSetupFolder = LastSelected Then
                SetupCrossRefs(S).CarSetupFolder = TxtCarSetupFolder.Text
                ' The combo shows the UniqueKey, so the record keeps its own abbreviation.
                ' UniqueKey is built as abbreviation + " - " + folder, for example "ABC" and
                ' "Setups" give "ABC - Setups".
                SetupCrossRefs(S).UniqueKey = SetupCrossRefs(S).CarAbbreviation + " - " + TxtCarSetupFolder.Text
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the writer first, then serializes, encrypts, writes and closes it. Any failure shows
    ''' an error and leaves the form open.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        ' Save the car data into the the json file

        Dim OutFile As StreamWriter
        Dim SaveJson As String
        Dim SaveOK As Boolean

        Try
            ' The StreamWriter overwrites the existing file. If the TelleVo folder is missing, the
            ' constructor throws and the error is shown here.
            OutFile = New StreamWriter(
                System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) +
                "\TelleVo" +
                "\Configuration.dat")

        Catch ex As Exception
            ' The message includes the method signature and the full exception text; leaving here
            ' means the list and the baseline are untouched.
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " + System.Reflection.MethodBase.GetCurrentMethod().ToString() + " " + ex.ToString(),
                        "Error",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
            Exit Sub
        End Try

        If OutFile Is Nothing Then
            Exit Sub
        End If

        If SetupCrossRefs Is Nothing Then
            Exit Sub
        End If

        SaveOK = True

        Try

            ' SerializeObject with default settings writes compact JSON, which is the same form
            ' the Closing handler produces, so the baseline set next compares directly with it.
            SaveJson = JsonConvert.SerializeObject(SetupCrossRefs)
            ' Save for later in case we need to check for changes before closing the form
            SaveSetupCrossRefJson = SaveJson
            ' Only the file receives the encrypted text; the baseline keeps the plain JSON.
            SaveJson = EncryptString(SaveJson, MasterPassPhrase)
            If OutFile IsNot Nothing Then
                OutFile.WriteLine(SaveJson)
            End If

        Catch ex As Exception
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " + System.Reflection.MethodBase.GetCurrentMethod().ToString() + " " + ex.ToString(),
                "Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error)
        End Try

        If SaveOK = True Then
            Try
                ' Closing the StreamWriter flushes the buffered text to disk; if this throws, the
                ' method leaves before Me.Close and the form stays open.
                OutFile.Close()

            Catch ex As Exception
                MessageBox.Show("Error Occured saving file, Please contact support with a screenshot of the error. " + System.Reflection.MethodBase.GetCurrentMethod().ToString() + " " + ex.ToString(),
                    "Error",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                Exit Sub
            End Try

        End If

        ' Clearing the flag, with the baseline already updated, lets the Closing handler find no
        ' difference and close without asking.
        FormChanged = False
        SaveOK = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' No check is made here; the Closing handler decides whether to ask before unsaved changes are
    ''' dropped.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ' Paint the background color to make it appear borderless
    <DebuggerStepThrough()>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        ' Fills the four border strips returned by the TopForm, LeftForm, RightForm and BottomForm
        ' helpers, which are the same rectangles WndProc uses as resize zones.
        e.Graphics.FillRectangle(System.Drawing.Brushes.White, TopForm(Me))
        e.Graphics.FillRectangle(System.Drawing.Brushes.White, LeftForm(Me))
        e.Graphics.FillRectangle(System.Drawing.Brushes.White, RightForm(Me))
        e.Graphics.FillRectangle(System.Drawing.Brushes.White, BottomForm(Me))
    End Sub

    ' Size the form from any border
    <DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The default handling runs first; the result is replaced only when the cursor lies in a
        ' corner or border zone, so anywhere else behaves as usual.
        MyBase.WndProc(m)
        ' &H84 is WM_NCHITTEST; answering with an HT code tells Windows which edge or corner is
        ' under the cursor, which enables resizing without a standard border.
        If m.Msg = &H84 Then
            Dim pos As Point = Me.PointToClient(Cursor.Position)
            ' Corners are points matched within five pixels on each axis. For example, a corner
            ' point at (0,0) matches any cursor from (-5,-5) to (5,5). Corners are tested before
            ' the edge rectangles, so they win where both apply.
            If TopLeftForm(Me).X >= (pos.X - 5) And TopLeftForm(Me).X <= (pos.X + 5) And TopLeftForm(Me).Y >= pos.Y - 5 And TopLeftForm(Me).Y <= pos.Y + 5 Then
                ' While a title-area press is held, reaching a resize zone puts the window back to
                ' Normal.
                If IsMouseDown Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTTOPLEFT, IntPtr)
            ElseIf TopRightForm(Me).X >= (pos.X - 5) And TopRightForm(Me).X <= (pos.X + 5) And TopRightForm(Me).Y >= pos.Y - 5 And TopRightForm(Me).Y <= pos.Y + 5 Then
                If IsMouseDown Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTTOPRIGHT, IntPtr)
            ElseIf BottomLeftForm(Me).Contains(pos) Then
                If IsMouseDown Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTBOTTOMLEFT, IntPtr)
            ElseIf BottomRightForm(Me).Contains(pos) Then
                If IsMouseDown Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTBOTTOMRIGHT, IntPtr)
            ElseIf TopForm(Me).Contains(pos) Then
                If IsMouseDown Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTTOP, IntPtr)
            ElseIf LeftForm(Me).Contains(pos) Then
                If IsMouseDown Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTLEFT, IntPtr)
            ElseIf RightForm(Me).Contains(pos) Then
                If IsMouseDown Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTRIGHT, IntPtr)
            ElseIf BottomForm(Me).Contains(pos) Then
                If IsMouseDown Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTBOTTOM, IntPtr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records both the grab offset and the starting screen position, which TitlePanel_MouseMove
    ''' uses to tell a real drag from a click.
    ''' </summary>
    Private Sub TitlePanel_MouseDown(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDown
        'Dragging
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
        SaveCurrentScreenPos = Me.PointToScreen(e.Location)
    End Sub

    Private Sub TitlePanel_MouseMove(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseMove
        ' Dragging
        If IsMouseDown Then
            Dim CurrentScreenPos As Point = Me.PointToScreen(e.Location)
            ' A maximized window is restored on the first real movement, and a normal window
            ' follows the cursor; a move event with no position change does neither.
            If Me.WindowState = FormWindowState.Maximized And SaveCurrentScreenPos <> CurrentScreenPos Then
                Me.WindowState = FormWindowState.Normal
            ElseIf Me.WindowState = FormWindowState.Normal And SaveCurrentScreenPos <> CurrentScreenPos Then
                ' Example: OffSet (10,8) and a converted cursor position of (500,300) place the
                ' form at (490,292).
                Me.Location = New Point(CurrentScreenPos.X - OffSet.X, CurrentScreenPos.Y - OffSet.Y)
            End If
            ' Updated on each move, so the next event compares against this position and not the
            ' press point.
            SaveCurrentScreenPos = CurrentScreenPos
        End If
    End Sub

    Private Sub TitlePanel_MouseUp(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseUp
        ' Dragging
        IsMouseDown = False
    End Sub

    ''' <summary>
    ''' Toggles between Normal and Maximized; a minimized window is left alone.
    ''' </summary>
    Private Sub TitlePanel_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then
                ' WorkingArea excludes the taskbar, so the borderless window fills the screen
                ' without covering it; MaximizedBounds starts at (0,0) with the working area's
                ' width and height, and MaximumSize is capped to the same size.
                Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
                Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
                Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
                Me.MaximumSize = WorkingAreaSize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the title panel, the icon stores no start position, so any move event during the
    ''' press restores a maximized window.
    ''' </summary>
    Private Sub PicIcon_MouseDown(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDown
        'Dragging
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub PicIcon_MouseMove(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseMove
        ' Dragging
        If IsMouseDown Then
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Dim ScreenPos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(ScreenPos.X - OffSet.X, ScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub PicIcon_MouseUp(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseUp
        ' Dragging
        IsMouseDown = False
    End Sub

    Private Sub PicIcon_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then
                Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
                Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
                Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
                Me.MaximumSize = WorkingAreaSize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same drag start as the icon and the title picture: remembers the offset and raises
    ''' IsMouseDown.
    ''' </summary>
    Private Sub LblTitle_MouseDown(sender As Object, e As MouseEventArgs)
        'Dragging
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub LblTitle_MouseMove(sender As Object, e As MouseEventArgs)
        'Dragging
        If IsMouseDown Then
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Dim ScreenPos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(ScreenPos.X - OffSet.X, ScreenPos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub LblTitle_MouseUp(sender As Object, e As MouseEventArgs)
        'Dragging
        IsMouseDown = False
    End Sub

    ''' <summary>
    ''' Same toggle as the title panel's double-click.
    ''' </summary>
    Private Sub LblTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then
                Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
                Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
                Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
                Me.MaximumSize = WorkingAreaSize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the double-click handlers, this also maximizes from Minimized.
    ''' </summary>
    Private Sub PicMax_Click(sender As Object, e As EventArgs) Handles PicMax.Click
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Or Me.WindowState = FormWindowState.Minimized Then
            Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
            Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
            Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
            Me.MaximumSize = WorkingAreaSize
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Minimizes by setting WindowState, which this borderless form has no system button for.
    ''' </summary>
    Private Sub PicMin_Click(sender As Object, e As EventArgs) Handles PicMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Goes through the Closing handler, as Cancel does.
    ''' </summary>
    Private Sub PicClose_Click(sender As Object, e As EventArgs) Handles PicClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same drag behaviour as the icon, for the title picture.
    ''' </summary>
    Private Sub PicTitle_MouseDown(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDown
        ' Dragging
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
    End Sub

    Private Sub PicTitle_MouseMove(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseMove
        ' Dragging
        If IsMouseDown Then
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Dim ScreenPos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(ScreenPos.X - OffSet.X, ScreenPos.Y - OffSet.Y)
        End If

    End Sub

    Private Sub PicTitle_MouseUp(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseUp
        'Dragging
        IsMouseDown = False
    End Sub

    Private Sub PicTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then
                Dim WorkingArea As Rectangle = Screen.FromHandle(Me.Handle).WorkingArea
                Dim WorkingAreaSize As Size = Screen.FromHandle(Me.Handle).WorkingArea.Size
                Me.MaximizedBounds = New Rectangle(0, 0, WorkingArea.Width, WorkingArea.Height)
                Me.MaximumSize = WorkingAreaSize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks before discarding unsaved changes, then saves the window placement to My.Settings.
    ''' </summary>
    Private Sub FrmMasterConfig_Closing(ByVal sender As Object,
                               ByVal e As CancelEventArgs) _
                                    Handles MyBase.Closing

        ' Compact serialization of the current list, compared as trimmed text with the baseline;
        ' changed field values, added or removed records and a new order after sorting all count
        ' as changes.
        Dim CompareSetupCrossRefs As String = JsonConvert.SerializeObject(SetupCrossRefs)

        ' Example: a file holding "[]" with one car added serializes to a one-element array, which
        ' differs from "[]", so the prompt appears.
        If FormChanged = True Or CompareSetupCrossRefs.Trim <> SaveSetupCrossRefJson.Trim Then
            ' Display a MsgBox to ask the user is this was a mistake and ask for confirmation.
            Dim Result As DialogResult = MessageBox.Show(
                                                "Are you sure you want to exit without saving changes?",
                                                "Confirm Close",
                                                MessageBoxButtons.YesNo,
                                                MessageBoxIcon.Question)

            ' Check what the user pressed
            If Result = DialogResult.No Then
                ' Cancelling keeps the form open and skips the settings save below.
                e.Cancel = True ' Stop Form from Closing
                Exit Sub
            End If
        End If

        ' DesktopBounds, Size and WindowState are stored and written at once; LoadWindowPosition
        ' reads them back on the next Load.
        My.Settings.FrmMasterConfigPosition = Me.DesktopBounds
        My.Settings.FrmMasterConfigSize = Me.Size
        My.Settings.FrmMasterConfigState = Me.WindowState
        My.Settings.Save()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' The dialog receives the current list and returns a record, or Nothing; only a record with a
    ''' non-empty folder and abbreviation is added.
    ''' </summary>
    Private Sub BtnAddNewCar_Click(sender As Object, e As EventArgs) Handles BtnAddNewCar.Click
        Dim NewSetupCrossRef As New SetupCrossRef()

        NewSetupCrossRef = FrmAddNewCar.OpenFrmAddNewCar(SetupCrossRefs, Nothing, "Add")

        If NewSetupCrossRef Is Nothing Then
            Exit Sub
        End If

        ' An empty folder or abbreviation drops the record without marking the form as changed.
        If NewSetupCrossRef.CarSetupFolder = "" Then
            Exit Sub
        End If

        If NewSetupCrossRef.CarAbbreviation = "" Then
            Exit Sub
        End If

        FormChanged = True
        SetupCrossRefs.Add(NewSetupCrossRef)
        ' LoadComboBox sorts SetupCrossRefs in place, so after ResetBindings the grid also shows
        ' the rows in UniqueKey order.
        LoadComboBox(SetupCrossRefs)
        BindSetupCrossRefs.ResetBindings(False)

    End Sub

    ''' <summary>
    ''' The parameter hides the field of the same name, and callers pass that field, so the sort
    ''' below reorders the list bound to the grid.
    ''' </summary>
    Private Sub LoadComboBox(SetupCrossRefs As List(Of SetupCrossRef))

        ' An empty list disables the combo and clears its text without rebuilding its DataSource.
        If SetupCrossRefs.Count = 0 Then
            ComboBox1.Enabled = False
            ComboBox1.Text = ""
            Exit Sub
        End If

        ComboBox1.Enabled = True

        ' Sort the list by UniqueKey before apply it to the ComboBox()
        SetupCrossRefs.Sort(Function(x, y) x.UniqueKey.CompareTo(y.UniqueKey))

        ' The old binding is detached before a new source is assigned.
        ComboBox1.DataSource = Nothing

        ' Dictionary.Add throws on a duplicate key, so each CarSetupFolder in the list must be
        ' unique for the combo to load; the sort above also needs every UniqueKey to be set.
        Dim dic As New Dictionary(Of String, String)

        For n = 0 To SetupCrossRefs.Count - 1
            dic.Add(SetupCrossRefs(n).CarSetupFolder, SetupCrossRefs(n).UniqueKey)
        Next

        ' The combo displays UniqueKey ("Value") and carries CarSetupFolder ("Key"), which is what
        ' the selection handler reads back as the folder.
        ComboBox1.DataSource = New BindingSource(dic, Nothing)

        ComboBox1.DisplayMember = "Value"
        ComboBox1.ValueMember = "Key"

    End Sub

    ''' <summary>
    ''' After confirmation, removes the first record whose folder matches the text box and whose
    ''' UniqueKey matches the combo text, then rebuilds the combo.
    ''' </summary>
    Private Sub BtnDeleteCar_Click(sender As Object, e As EventArgs) Handles BtnDeleteCar.Click

        ' Are you sure you want to delete this car?

        If MessageBox.Show("Are you sure you want to delete this car?",
                            "Confirm",
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Error) <> DialogResult.Yes Then

            Exit Sub

        End If

        For n = 0 To SetupCrossRefs.Count - 1
            ' Both values must match, so editing the folder box without leaving it, or a
            ' mismatched selection, deletes nothing.
            If SetupCrossRefs(n).CarSetupFolder = TxtCarSetupFolder.Text And SetupCrossRefs(n).UniqueKey = ComboBox1.Text Then
                SetupCrossRefs.RemoveAt(n)
                FormChanged = True
                Exit For
            End If
        Next

        ' The combo is rebuilt even when nothing was removed.
        LoadComboBox(SetupCrossRefs)

    End Sub

    ''' <summary>
    ''' Copies the config text box to the clipboard and shows a brief notice.
    ''' </summary>
    Private Sub BtnCopyToClipboard_Click(sender As Object, e As EventArgs) Handles BtnCopyToClipboard.Click
        Clipboard.Clear()
        ' SetText refuses empty text; an empty box leaves the clipboard cleared.
        If TxtConfigJson.Text <> "" Then Clipboard.SetText(TxtConfigJson.Text)
        ' The WScript.Shell Popup takes a wait time in seconds as its second argument, so the
        ' notice closes by itself after one second.
        CreateObject("WScript.Shell").Popup("Text Copied to Clipboard", 1, "Clipboard")
    End Sub

    ''' <summary>
    ''' Replaces the text box content with its encrypted form, using the same pass phrase as the
    ''' saved file, and echoes it to the console.
    ''' </summary>
    Private Sub BtnEncryptString_Click(sender As Object, e As EventArgs) Handles BtnEncryptString.Click
        Dim Str As String = EncryptString(TxtConfigJson.Text, MasterPassPhrase)
        TxtConfigJson.Text = Str
        Console.WriteLine(Str)
    End Sub

    ''' <summary>
    ''' Removes the first selected row through the BindingSource, so the record leaves
    ''' SetupCrossRefs too.
    ''' </summary>
    Private Sub DeleteCarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteCarToolStripMenuItem.Click

        If DataGridView1.SelectedRows.Count < 1 Then
            Exit Sub
        End If

        ' The grid shows the list in order without its own sort, so the grid row index is also the
        ' record's position in the BindingSource.
        Dim rowIndexToRemove As Integer = DataGridView1.SelectedRows(0).Index

        ' The row is removed through the BindingSource behind the grid. FormChanged is not set here,
        ' and the close-time JSON comparison is what notices it.
        BindSetupCrossRefs.RemoveAt(rowIndexToRemove)

        DataGridView1.Refresh()

    End Sub

    ''' <summary>
    ''' Right-clicking a data row makes it the single selected row, so the context menu's edit and
    ''' delete act on the row under the cursor; a header has row index -1 and is ignored.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown

        ' Ensure the right mouse button is pressed and a valid cell is clicked
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            ' Select the row under the mouse cursor
            DataGridView1.ClearSelection()
            DataGridView1.Rows(e.RowIndex).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Header and row-header clicks have index -1 and are ignored.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick

        If (e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0) Then

            ' Same value as e.RowIndex.
            Dim RowIndex As Integer = DataGridView1.Rows(e.RowIndex).Index

            ' The dialog gets a new object filled from the cells, not the bound record, so changes
            ' reach the list only when written back below.
            Dim Car As New SetupCrossRef()

            Car.CarAbbreviation = DataGridView1.Rows(RowIndex).Cells("CarAbbreviation").Value
            Car.UniqueKey = DataGridView1.Rows(RowIndex).Cells("UniqueKey").Value
            Car.CarSetupFolder = DataGridView1.Rows(RowIndex).Cells("CarSetupFolder").Value

            ' The dialog receives the whole list alongside the copy, in "Edit" mode.
            Car = FrmAddNewCar.OpenFrmAddNewCar(SetupCrossRefs, Car, "Edit")

            ' Writing the cells pushes the values into the bound SetupCrossRef, so the close-time
            ' JSON comparison sees the edit.
            DataGridView1.Rows(RowIndex).Cells("CarAbbreviation").Value = Car.CarAbbreviation
            DataGridView1.Rows(RowIndex).Cells("UniqueKey").Value = Car.UniqueKey
            DataGridView1.Rows(RowIndex).Cells("CarSetupFolder").Value = Car.CarSetupFolder

            DataGridView1.ClearSelection()
            DataGridView1.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Same edit flow as the double-click, for the row selected by a right-click.
    ''' </summary>
    Private Sub EditCarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCarToolStripMenuItem.Click

        If DataGridView1.SelectedRows.Count < 1 Then
            Exit Sub
        End If

        Dim RowIndex As Integer = DataGridView1.SelectedRows(0).Index

        Dim Car As New SetupCrossRef()

        Car.CarAbbreviation = DataGridView1.Rows(RowIndex).Cells("CarAbbreviation").Value
        Car.UniqueKey = DataGridView1.Rows(RowIndex).Cells("UniqueKey").Value
        Car.CarSetupFolder = DataGridView1.Rows(RowIndex).Cells("CarSetupFolder").Value

        ' The returned record's values are written back through the grid cells, which update the
        ' bound record in SetupCrossRefs.
        Car = FrmAddNewCar.OpenFrmAddNewCar(SetupCrossRefs, Car, "Edit")

        DataGridView1.Rows(RowIndex).Cells("CarAbbreviation").Value = Car.CarAbbreviation
        DataGridView1.Rows(RowIndex).Cells("UniqueKey").Value = Car.UniqueKey
        DataGridView1.Rows(RowIndex).Cells("CarSetupFolder").Value = Car.CarSetupFolder

        DataGridView1.ClearSelection()
        DataGridView1.Refresh()
    End Sub
End Class
