
''' <summary>The main window: start, data pack, tree, import, configuration file, downloads page.</summary>
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with a main form freshly
    ''' started by StartMain. It has clean Documents folders and the four-car Configuration.dat.
    ''' </summary>
    Private ReadOnly Main As Global.TelleVo.FrmMain = StartMain()

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' The outer zip holds two setups and a nested inner.zip. The inner zip holds a replay under
    ''' sub/, telemetry, a stint file, a readme of no listed kind, and a second "NASCAR cup
    ''' oval.sto" with different content, so tests can see which copy is kept.
    ''' </summary>
    Private Function StandardPack() As String
        Dim Inner = MakePack("inner.zip", "sub/replay1.rpy=r", "tele.ibt=t", "x.stint=s", "readme.txt=x", "NASCAR cup oval.sto=second")
        Dim Pack = MakePack("pack.zip", "AMG-GT4 race.sto=a", "NASCAR cup oval.sto=first")
        ' Update mode adds the inner zip to the already written outer one. End Using flushes it
        ' before the path is returned.
        Using Archive = ZipFile.Open(Pack, ZipArchiveMode.Update)
            Archive.CreateEntryFromFile(Inner, "inner.zip")
        End Using
        Return Pack
    End Function

    Private Sub OpenPack(Pack As String)
        ' Clicking the button opens OpenFileDialog1 modally; PickFile types the pack's path into
        ' it and clicks Open.
        Drive(Sub() Main.BtnOpenZentelorDataPack.PerformClick(), PickFile(Main.OpenFileDialog1, Pack))
    End Sub

    <Fact>
    Public Sub StartFillsBlankFoldersAndReadsTheCrossReferences()
        ' The expected values are joined with a backslash, so each setting is compared as the
        ' exact string stored, not as a normalised path.
        Assert.Equal(Documents & "\iRacing\setups", Settings().MySetupFolder)
        Assert.Equal(Documents & "\iRacing\replay", Settings().MyReplayFolder)
        Assert.Equal(Documents & "\iRacing\Telemetry", Settings().MyTelemetryFolder)
        Assert.Equal(Documents & "\StintAnalyzer", Settings().MyStintAnalyzerFolder)
        Assert.Equal(Documents & "\TelleVo", Settings().MyTelleVoFolder)
        ' There are four entries, one per car in FreshDocuments' list, including FERRARI, whose
        ' folder does not exist.
        Assert.Equal(4, DirectCast(PrivateField(Main, "SetupCrossRefs"), List(Of SetupCrossRef)).Count)
        Assert.True(Directory.Exists(CStr(PrivateField(Main, "TempFolder"))))

        ' A first start before any configuration file is installed.
        CloseAll()
        ' With Configuration.dat gone, a second start is expected to load an empty list and still
        ' create its temp folder.
        File.Delete(Path.Combine(TelleVoFolder, "Configuration.dat"))
        Forms().FrmMain.Show()
        Assert.Empty(DirectCast(PrivateField(Forms().FrmMain, "SetupCrossRefs"), List(Of SetupCrossRef)))
        Assert.True(Directory.Exists(CStr(PrivateField(Forms().FrmMain, "TempFolder"))))
    End Sub

    <Fact>
    Public Sub OpeningAPackListsItsFilesByKind()
        OpenPack(StandardPack())

        Dim Root = Main.TreeViewList.Nodes(0)
        Assert.Equal("TelleVo Data Pack", Root.Text)
        Assert.Equal({"Setups", "Replays", "Telemetry", "Stint Analyzer"}, Root.Nodes.Cast(Of TreeNode).Select(Function(Node) Node.Text))
        ' Setup names are sorted because only the set of names is checked. The NASCAR file appears
        ' once although both zips hold one.
        Assert.Equal({"AMG-GT4 race.sto", "NASCAR cup oval.sto"}, Root.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(Node) Node.Text).OrderBy(Function(Name) Name))
        ' There are seven files in all, but the readme is not of a listed kind and the second
        ' NASCAR copy is not kept. That leaves 2 setups + replay + telemetry + stint = 5.
        Assert.Equal("Total Files Extracted: 5", Main.LblTotalFilesExtracted.Text)
    End Sub

    <Fact>
    Public Sub NestedZipsAreUnpackedFlatAndTheFirstOfTwoNamesIsKept()
        OpenPack(StandardPack())
        Dim Temp = CStr(PrivateField(Main, "TempFolder"))

        ' "first" is the outer zip's content, so the inner zip's copy of the same name does not
        ' overwrite it.
        Assert.Equal("first", File.ReadAllText(Path.Combine(Temp, "NASCAR cup oval.sto")))
        ' The replay was stored under sub/ yet sits at the temp folder's root, which shows the
        ' unpacking is flat.
        Assert.True(File.Exists(Path.Combine(Temp, "replay1.rpy")))
        Assert.False(File.Exists(Path.Combine(Temp, "inner.zip")))
        Dim Listed = Main.TreeViewList.Nodes(0).Nodes.Cast(Of TreeNode).SelectMany(Function(Kind) Kind.Nodes.Cast(Of TreeNode)).Select(Function(Node) Node.Text)
        Assert.DoesNotContain("readme.txt", Listed)
    End Sub

    <Fact>
    Public Sub ACorruptNestedZipIsReportedOnceAndTheRestIsListed()
        ' The temp folder is read before the pack is opened so that the watchdog can find the
        ' corrupt zip.
        Dim Temp = CStr(PrivateField(Main, "TempFolder"))
        Dim Stopped = False
        ' Were the corrupt zip counted as unpacked, the passes over the temp folder would not end:
        ' taking it away after five seconds stops them, and fails the test.
        Using Watchdog As New Threading.Timer(Sub(State)
                                                  Stopped = True
                                                  File.Delete(Path.Combine(Temp, "bad.zip"))
                                              End Sub, Nothing, 5000, Threading.Timeout.Infinite)
            ' bad.zip holds plain text, so unpacking it raises an error. Exactly one box is
            ' expected, and the other file must still be listed.
            Dim Shown = Drive(Sub() Main.BtnOpenZentelorDataPack.PerformClick(), PickFile(Main.OpenFileDialog1, MakePack("corrupt.zip", "bad.zip=not a zip", "AMG-GT4 race.sto=a")), Box("OK"))
            Assert.StartsWith("Error Occured", Shown.Single())
        End Using

        Assert.False(Stopped)
        ' Only the AMG-GT4 setup is counted; the corrupt zip adds nothing.
        Assert.Equal("Total Files Extracted: 1", Main.LblTotalFilesExtracted.Text)
    End Sub

    <Fact>
    Public Sub TickingANodeTicksItsSubtreeAndADoubleClickOnACheckBoxTogglesIt()
        OpenPack(StandardPack())
        Dim Root = Main.TreeViewList.Nodes(0)

        ' Setting Checked in code is enough to tick the subtree. Clearing the root is expected to
        ' clear the setup files under it too.
        Root.Checked = True
        Assert.True(Root.Nodes.Cast(Of TreeNode).All(Function(Kind) Kind.Checked AndAlso Kind.Nodes.Cast(Of TreeNode).All(Function(Node) Node.Checked)))
        Root.Checked = False
        Assert.DoesNotContain(True, Root.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(Node) Node.Checked))

        ' Index 1 is the Replays kind, so this node is the replay file.
        Dim Replay = Root.Nodes(1).Nodes(0)
        ' The scan moves left one pixel at a time from the label's left edge and stops at the
        ' first x where HitTest reports the check box (StateImage). y = top + 2 lies inside the
        ' row.
        Dim X = Enumerable.Range(0, Replay.Bounds.Left).Reverse().First(Function(Left) Main.TreeViewList.HitTest(Left, Replay.Bounds.Top + 2).Location = TreeViewHitTestLocations.StateImage)
        ' &H203 is WM_LBUTTONDBLCLK. Its lParam packs y into the high 16 bits and x into the low
        ' ones: for y 20 and x 30, (20 << 16) Or 30 = 1310750.
        Dim DoubleClick = Message.Create(Main.TreeViewList.Handle, &H203, IntPtr.Zero, New IntPtr(((Replay.Bounds.Top + 2) << 16) Or X))
        Dim Arguments As Object() = {DoubleClick}
        ' WndProc is protected, so reflection hands the message straight to
        ' DoubleClickCheckTreeView's handler. The node starts unticked after the root was cleared
        ' and must end ticked.
        GetType(DoubleClickCheckTreeView).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.TreeViewList, Arguments)
        Assert.True(Replay.Checked)
    End Sub

    <Fact>
    Public Sub ImportCopiesEachTickedFileToItsFoldersAndClearsTheTicks()
        OpenPack(StandardPack())
        Main.TreeViewList.Nodes(0).Checked = True

        Dim Shown = Drive(Sub() Main.BtnImportToiRacing.PerformClick(), Box("OK"))

        ' The count is 6: the AMG-GT4 setup once, the NASCAR setup twice (one per stockcars folder
        ' in the cross references), then the replay, telemetry and stint files.
        Assert.StartsWith("Total numbers of setups imported into iRacing: 6", Shown.Single())
        Assert.DoesNotContain("failed", Shown.Single())
        Assert.Equal("first", File.ReadAllText(Path.Combine(SetupFolder, "stockcars camaro", "NASCAR cup oval.sto")))
        Assert.True(File.Exists(Path.Combine(SetupFolder, "stockcars mustang", "NASCAR cup oval.sto")))
        Assert.True(File.Exists(Path.Combine(SetupFolder, "mercedesamggt4", "AMG-GT4 race.sto")))
        Assert.True(File.Exists(Path.Combine(Documents, "iRacing", "replay", "replay1.rpy")))
        Assert.True(File.Exists(Path.Combine(Documents, "iRacing", "Telemetry", "tele.ibt")))
        Assert.True(File.Exists(Path.Combine(Documents, "StintAnalyzer", "x.stint")))
        ' After the import, the ticks are expected to be cleared, down to the first setup node.
        Assert.False(Main.TreeViewList.Nodes(0).Nodes(0).Nodes(0).Checked)
    End Sub

    <Fact>
    Public Sub ImportWithNothingTickedSaysSo()
        OpenPack(StandardPack())

        ' Opening a pack ticks nothing, so importing straight away gets only the notice.
        Assert.Equal({"No Files Checked to Import"}, Drive(Sub() Main.BtnImportToiRacing.PerformClick(), Box("OK")))
    End Sub

    <Fact>
    Public Sub AFileWhoseFolderIsMissingIsReportedAsFailed()
        ' FERRARI's cross-referenced folder does not exist and UNKNOWN has no cross reference. The
        ' replay folder is deleted after the pack is opened. All three files are expected to be
        ' listed as failed, with a count of 0.
        OpenPack(MakePack("ferrari.zip", "FERRARI sprint.sto=f", "UNKNOWN car.sto=u", "lap.rpy=r"))
        Directory.Delete(Path.Combine(Documents, "iRacing", "replay"))
        Main.TreeViewList.Nodes(0).Checked = True

        Dim Summary = Drive(Sub() Main.BtnImportToiRacing.PerformClick(), Box("OK")).Single()

        Assert.StartsWith("Total numbers of setups imported into iRacing: 0", Summary)
        Assert.Contains("Setups that failed to import:" & vbNewLine, Summary)
        Assert.Contains("FERRARI sprint.sto", Summary)
        Assert.Contains("UNKNOWN car.sto", Summary)
        Assert.Contains("lap.rpy", Summary)
    End Sub

    <Fact>
    Public Sub LoadingAConfigurationFromThisComputerInstallsAValidOneButNotTheActiveFileItself()
        ' The picked file lies outside the TelleVo folder, unlike the active one.
        Dim Picked = Path.Combine(Documents, "Downloads", "Configuration.dat")
        Directory.CreateDirectory(Path.GetDirectoryName(Picked))
        File.WriteAllText(Picked, ConfigurationText("NEW|newcar"))
        Dim Active = Path.Combine(TelleVoFolder, "Configuration.dat")

        ' Picking the active file itself is refused. After the box the dialog comes back, and
        ' PickFile with Nothing clicks Cancel there.
        Assert.Equal({"To and From File and location can not be the same"},
                     Drive(Sub() Main.LoadNewConfigurationToolStripMenuItem.PerformClick(), PickFile(Main.OpenFileDialog1, Active), Box("OK"), PickFile(Main.OpenFileDialog1, Nothing)))
        Dim Invalid = Path.Combine(Documents, "Invalid", "Configuration.dat")
        Directory.CreateDirectory(Path.GetDirectoryName(Invalid))
        File.WriteAllText(Invalid, "not a configuration")
        Dim Before = File.ReadAllText(Active)
        ' An invalid pick is refused in the same way and must leave the active file's text
        ' unchanged.
        Assert.Equal({"The Configuration.dat file is invalid"},
                     Drive(Sub() Main.LoadNewConfigurationToolStripMenuItem.PerformClick(), PickFile(Main.OpenFileDialog1, Invalid), Box("OK"), PickFile(Main.OpenFileDialog1, Nothing)))
        Assert.Equal(Before, File.ReadAllText(Active))
        Assert.Equal({"New Configuration File Installed."},
                     Drive(Sub() Main.LoadNewConfigurationToolStripMenuItem.PerformClick(), PickFile(Main.OpenFileDialog1, Picked), Box("OK")))

        ' The valid pick replaces the active file, and the main form reloads its single car.
        Assert.Contains("newcar", ReadConfiguration(Active))
        Assert.Single(DirectCast(PrivateField(Main, "SetupCrossRefs"), List(Of SetupCrossRef)))
    End Sub

    <Fact>
    Public Sub DownloadsOpensTheVendorsPageInTheDesktopsBrowser()
        Dim Bin = Path.Combine(Documents, "bin")
        Directory.CreateDirectory(Bin)
        Dim Opened = Path.Combine(Bin, "opened")
        ' The script's only job is to write its first argument to a file. Running it shows which
        ' address the program's Process.Start hands to xdg-open, with no browser involved.
        File.WriteAllText(Path.Combine(Bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & Opened & "'" & vbLf)
        ' WaitForExit makes sure the script is executable before the menu is clicked.
        Global.System.Diagnostics.Process.Start("chmod", "+x """ & Path.Combine(Bin, "xdg-open") & """").WaitForExit()
        Dim OldPath = Environment.GetEnvironmentVariable("PATH")
        ' PATH is set for the whole process. The Finally block restores it even if the click
        ' throws.
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & OldPath)
        Try
            Main.DownloadsToolStripMenuItem.PerformClick()
            Dim Waited = DateTime.Now
            ' xdg-open runs as a separate process, so the test polls up to 10 seconds for the file
            ' it writes.
            While Not File.Exists(Opened) AndAlso (DateTime.Now - Waited).TotalSeconds < 10
                Threading.Thread.Sleep(50)
            End While
        Finally
            Environment.SetEnvironmentVariable("PATH", OldPath)
        End Try

        ' Trim removes the newline that echo appends.
        Assert.Equal("https://www.zentelor.example/downloads", File.ReadAllText(Opened).Trim())
    End Sub

    <Fact>
    Public Sub InDebugModeEachStepIsListedAndCanBeCopied()
        ' With UserDebug on, opening a pack is expected to show FrmDebug with that step listed.
        Settings().UserDebug = True
        OpenPack(StandardPack())
        Dim Debug = Forms().FrmDebug
        Assert.Contains("Open Zentelor Datapack", Debug.DebugListBox.Items.Cast(Of String))

        Debug.Close()
        Main.TreeViewList.Nodes(0).Checked = True
        Drive(Sub() Main.BtnImportToiRacing.PerformClick(), Box("OK"))
        ' Forms().FrmDebug is read again after the import, so the checks use the window that the
        ' import shows.
        Debug = Forms().FrmDebug
        Assert.True(Debug.Visible)
        Assert.Contains("******Import to iRacing******", Debug.DebugListBox.Items.Cast(Of String))

        Dim Started = DateTime.Now
        Debug.BtnCopyToClipboard.PerformClick()
        ' The copy is expected to take between 0.9 and 5 seconds. The clipboard must then hold
        ' every listed line, joined with the platform's newline.
        Assert.InRange((DateTime.Now - Started).TotalSeconds, 0.9, 5)
        Assert.Equal(String.Join(Environment.NewLine, Debug.DebugListBox.Items.Cast(Of String)), Clipboard.GetText())
        Debug.Close()
    End Sub
End Class
