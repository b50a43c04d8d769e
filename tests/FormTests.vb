''' <summary>The other windows: user configuration, download, login, master configuration, window handling.</summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' FreshDocuments blanks every folder setting. The setup and TelleVo folders are set again here
    ''' because these tests open windows directly rather than through StartMain, and they need
    ''' Configuration.dat and the car folders to be found.
    ''' </summary>
    Public Sub New()
        CloseAll()
        FreshDocuments()
        Settings().MySetupFolder = SetupFolder
        Settings().MyTelleVoFolder = TelleVoFolder
    End Sub

    ''' <summary>
    ''' CloseAll also drops every default form, so the next test gets new instances of the windows
    ''' used here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub AStartWithAMissingFolderOpensUserConfiguration()
        ' The replay folder is taken away while its setting is blank, so the start cannot fill
        ' that setting. The single answer means Drive's assertion passes only if
        ' FrmUserConfiguration comes up on top.
        Directory.Delete(Path.Combine(Documents, "iRacing", "replay"))
        Settings().MyReplayFolder = ""

        Drive(Sub() Forms().FrmMain.Show(), OnForm(Of Global.TelleVo.FrmUserConfiguration)(Sub(Shown) Shown.Close()))

        ' Closing the window without a pick is expected to leave the setting blank.
        Assert.Equal("", Settings().MyReplayFolder)
    End Sub

    <Fact>
    Public Sub UserConfigurationSavesTheFolderPickedAndTheDebugTick()
        ' PickFolder clicks OK on whatever folder the picker opened at. The final assertion
        ' therefore also shows that it opened at the replay folder under Documents.
        Settings().MyReplayFolder = ""

        Drive(Sub() Forms().FrmUserConfiguration.OpenFrmUserConfiguration(),
              OnForm(Of Global.TelleVo.FrmUserConfiguration)(Sub(Shown) Shown.BtnReplayFolderBrowse.PerformClick()),
              PickFolder(),
              OnForm(Of Global.TelleVo.FrmUserConfiguration)(Sub(Shown)
                                                                 Assert.Equal(Settings().MyReplayFolder, Shown.LblReplayFolder.Text)
                                                                 Shown.ChkDebug.Checked = True
                                                                 Shown.Close()
                                                             End Sub))

        ' GetFullPath normalises the stored path, so separators or relative parts in it do not
        ' affect the comparison.
        Assert.Equal(Path.Combine(Documents, "iRacing", "replay"), Path.GetFullPath(Settings().MyReplayFolder))
        Assert.True(Settings().UserDebug)
    End Sub

    ''' <summary>
    ''' Only the closing answer of a failed Download sets this: it holds the text left in TxtUrl
    ''' after the window handled the address. That lets the theory see how a share link was
    ''' rewritten.
    ''' </summary>
    Private UrlLeft As String

    ''' <summary>Types the address, clicks Download, answers the box and, after a failure, closes the window.</summary>
    Private Function Download(Url As String, Optional Succeeds As Boolean = False) As List(Of String)
        ' The answers are to type and click, then to answer the message box. Only when failure is
        ' expected does a third answer read the URL box and close the window; Drive asserts that
        ' every answer was used.
        Dim Answers As New List(Of Answer) From {
            OnForm(Of Global.TelleVo.FrmDownloadNewConfig)(Sub(Shown)
                                                               Shown.TxtUrl.Text = Url
                                                               Shown.BtnDownload.PerformClick()
                                                           End Sub),
            Box("OK")}
        If Not Succeeds Then Answers.Add(OnForm(Of Global.TelleVo.FrmDownloadNewConfig)(Sub(Shown)
                                                                                             UrlLeft = Shown.TxtUrl.Text
                                                                                             Shown.Close()
                                                                                         End Sub))
        Return Drive(Sub() Forms().FrmDownloadNewConfig.ShowDialog(), Answers.ToArray())
    End Function

    <Fact>
    Public Sub DownloadingAConfigurationKeepsTheOldOneAndReloadsTheNewOne()
        ' A file: URI of a local file is served as the download, so the fetch stays on this
        ' machine.
        Dim Served = Path.Combine(Documents, "served.dat")
        File.WriteAllText(Served, ConfigurationText("NEW|newcar"))
        Dim Before = File.ReadAllText(Path.Combine(TelleVoFolder, "Configuration.dat"))

        Assert.Equal({"New Configuration File Downloaded and Installed."}, Download(New Uri(Served).AbsoluteUri, Succeeds:=True))

        ' The previous active file is expected to be kept unchanged as OldConfiguration.dat.
        Assert.Equal(Before, File.ReadAllText(Path.Combine(TelleVoFolder, "OldConfiguration.dat")))
        Assert.Contains("newcar", ReadConfiguration(Path.Combine(TelleVoFolder, "Configuration.dat")))
        ' The served list holds one car, so the main form's reloaded cross references must have
        ' exactly one entry.
        Assert.Single(DirectCast(PrivateField(Forms().FrmMain, "SetupCrossRefs"), List(Of SetupCrossRef)))
    End Sub

    <Fact>
    Public Sub ABadDownloadLeavesTheCurrentAndOldConfigurationAsTheyWere()
        Dim Served = Path.Combine(Documents, "bad.dat")
        File.WriteAllText(Served, "not a configuration")
        ' A known OldConfiguration.dat is written first. This way the test can show that a failed
        ' download overwrites neither file.
        File.WriteAllText(Path.Combine(TelleVoFolder, "OldConfiguration.dat"), "old")
        Dim Before = File.ReadAllText(Path.Combine(TelleVoFolder, "Configuration.dat"))

        Assert.StartsWith("Something went wrong with the download", Download(New Uri(Served).AbsoluteUri).Single())

        Assert.Equal(Before, File.ReadAllText(Path.Combine(TelleVoFolder, "Configuration.dat")))
        Assert.Equal("old", File.ReadAllText(Path.Combine(TelleVoFolder, "OldConfiguration.dat")))
    End Sub

    <Fact>
    Public Sub ABlankOrMalformedAddressIsAnInvalidUrl()
        ' Both an empty address and text with no scheme are expected to give the same single box.
        Assert.Equal({"Invalid URL"}, Download(""))
        Assert.Equal({"Invalid URL"}, Download("not an address"))
    End Sub

    <Theory>
    <InlineData("https://drive.google.com/file/d/ABC123/view?usp=sharing", "https://drive.google.com/uc?export=download&id=ABC123")>
    <InlineData("https://www.dropbox.com/s/k/Configuration.dat?dl=0", "https://www.dropbox.com/s/k/Configuration.dat?dl=1")>
    <InlineData("https://www.dropbox.com/s/k/Configuration.dat?rlkey=x", "https://www.dropbox.com/s/k/Configuration.dat?rlkey=x&dl=1")>
    <InlineData("https://www.dropbox.com/s/k/Configuration.dat", "https://www.dropbox.com/s/k/Configuration.dat?dl=1")>
    <InlineData("https://www.dropbox.com/s/k/Configuration.dat?dl=1", "https://www.dropbox.com/s/k/Configuration.dat?dl=1")>
    Public Sub ShareLinksAreRewrittenToDirectOnes(ShareLink As String, Direct As String)
        ' Nothing leaves this machine: every request goes to a proxy on a closed local port.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://localhost:9")

        ' The proxy refuses every request, so each case ends in the "Unable to download" box. The
        ' address left behind shows the rewrite: a dl=0 link comes back with dl=1, one whose query
        ' has no dl gets &dl=1, and one with no query gets ?dl=1.
        Assert.StartsWith("Unable to download file.", Download(ShareLink).Single())
        Assert.Equal(Direct, UrlLeft)
    End Sub
End Class
