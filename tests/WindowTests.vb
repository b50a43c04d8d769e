''' <summary>Window handling shared by every form, and the encryption the configuration file rests on.</summary>
Public Class WindowTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so closing every open form and resetting the
    ''' documents here gives each test a clean start, and Dispose closes any forms the test left
    ''' open.
    ''' </summary>
    Public Sub New()
        CloseAll()
        FreshDocuments()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' Calls the protected On&lt;EventName&gt; method of Control through reflection, because those
    ''' handlers cannot be called from outside the control. "Click" gets empty arguments, and any
    ''' other name gets a single left-button MouseEventArgs at X, Y.
    ''' </summary>
    Private Shared Sub Raise(Target As Control, EventName As String, Optional X As Integer = 0, Optional Y As Integer = 0)
        Dim Arguments As EventArgs = If(EventName = "Click", EventArgs.Empty, New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0))
        GetType(Control).GetMethod("On" & EventName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Arguments})
    End Sub

    <Fact>
    Public Sub AFormMovesByItsTitleMaximizesToTheWorkingAreaAndComesBackWhereItWasClosed()
        Dim Moved As Point
        Drive(Sub() Forms().FrmUserConfiguration.OpenFrmUserConfiguration(),
              OnForm(Of Global.TelleVo.FrmUserConfiguration)(Sub(Shown)
                                                                 Shown.Location = New Point(100, 120)
                                                                 Raise(Shown.TitlePanel, "MouseDown", 10, 10)
                                                                 Raise(Shown.TitlePanel, "MouseMove", 40, 30)
                                                                 Raise(Shown.TitlePanel, "MouseUp", 40, 30)
                                                                 Moved = Shown.Location
                                                                 ' Maximized to the working area, so the taskbar stays in view.
                                                                 Raise(Shown.PicMax, "Click")
                                                                 Assert.Equal(Screen.FromControl(Shown).WorkingArea.Size, Shown.MaximumSize)
                                                                 Shown.Close()
                                                             End Sub))
        ' Dragging the title from (10, 10) to (40, 30) shifts the form by (30, 20), so its
        ' location moves from (100, 120) to (130, 140).
        Assert.Equal(New Point(130, 140), Moved)

        Dim Reopened As Point
        Drive(Sub() Forms().FrmUserConfiguration.OpenFrmUserConfiguration(),
              OnForm(Of Global.TelleVo.FrmUserConfiguration)(Sub(Shown)
                                                                 Reopened = Shown.Location
                                                                 Shown.Close()
                                                             End Sub))
        ' The reopened form must start where the settings say, which is the position stored when
        ' the first instance closed.
        Assert.Equal(Settings().FrmUserConfigurationPosition.Location, Reopened)
    End Sub

    <Fact>
    Public Sub ASavedPositionIsRestoredOnlyWhenItIsStillOnAScreen()
        Dim Area = Screen.PrimaryScreen.WorkingArea
        Using OnScreen As New Form, OffScreen As New Form
            LoadWindowPosition(OnScreen, New Rectangle(Area.Left + 20, Area.Top + 30, 300, 200), New Size(300, 200), FormWindowState.Normal)
            Assert.Equal(New Rectangle(Area.Left + 20, Area.Top + 30, 300, 200), OnScreen.DesktopBounds)
            ' A restored position also switches the form to manual start placement, so WinForms
            ' keeps the given bounds instead of choosing its own start location.
            Assert.Equal(FormStartPosition.Manual, OnScreen.StartPosition)

            Dim Before = OffScreen.DesktopBounds
            ' This rectangle lies 5000 pixels beyond the right and bottom of the working area, so
            ' it is off the screen and the form must keep the bounds it had before.
            LoadWindowPosition(OffScreen, New Rectangle(Area.Right + 5000, Area.Bottom + 5000, 300, 200), New Size(300, 200), FormWindowState.Normal)
            Assert.Equal(Before, OffScreen.DesktopBounds)
        End Using
    End Sub

    <Fact>
    Public Sub EncryptionRoundTripsAndAWrongPassPhraseDoesNotReadIt()
        Dim Json = "[{""CarAbbreviation"":""AMG-GT4""}]"
        Dim Sealed = EncryptString(Json, MasterPassPhrase)

        Assert.NotEqual(Json, Sealed)
        Assert.Equal(Json, DecryptString(Sealed, MasterPassPhrase))
        ' Decrypting with the other pass phrase must not give back the original text, though the
        ' test expects no particular result.
        Assert.NotEqual(Json, DecryptString(Sealed, MyPassPhrase))
    End Sub
End Class
