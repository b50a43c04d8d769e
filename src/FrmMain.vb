Imports System.Drawing
Imports System.IO
Imports System.IO.Compression
Imports System.Windows.Forms
Imports System.Reflection
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Newtonsoft.Json

''' <summary>
''' Main form. The user opens a zip data pack, which is fully unpacked into a private temp folder
''' and listed in a checkable tree. Ticked files are then copied into the simulator's setup, replay,
''' telemetry and stint folders taken from My.Settings and the cross-reference list.
''' </summary>
Public Class FrmMain

    'This form is used to display and allow the user to check the setups they want to import.  This will then install the checked setups into the iracing folder.

    Dim TempFolder As String                   'We unzip each folder into a temp folder in the temp folder
    Dim SetupList As New List(Of String)
    Dim ReplayList As New List(Of String)
    Dim TelemetryList As New List(Of String)
    Dim StintAnalyzerList As New List(Of String)
    Dim SetupCrossRefs As New List(Of SetupCrossRef)

    Dim IsCheckBoxRunning As Boolean = False    'Set to true with we do check/uncheck treeview items.

    Dim IsMouseDown As Boolean = False          'Set to true if the mouse is down during a drag and drop of the form
    Dim OffSet As Point                         'The start point of the offset of the form during a drag and drop of the form
    Dim SaveCurrentScreenPos As Point

    Private ImportZipFileName As String

#Region "Form Load"
    'Load the form
    '-------------------------------------------------------------------------------------------------------------------------
    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'New Setting find upgrade
        If My.Settings.UpdateSettings Then
            ' Runs once per new build: Upgrade pulls settings forward from the previous install,
            ' and clearing and saving the flag stops it repeating on later starts.
            My.Settings.Upgrade()
            My.Settings.UpdateSettings = False
            My.Settings.Save()

        End If


        ' Centring comes first, so any position applied by LoadWindowPosition afterwards takes
        ' precedence.
        Me.CenterToScreen()     'Make sure the form is centered to screen
        LoadWindowPosition(Me, My.Settings.FrmMainPosition, My.Settings.FrmMainSize, My.Settings.FrmMainState)      'Load the position of the form


        'Set the Expire Label to blank
        LblExpire.Text = ""

        'Set Redraw to true so that the form gets refreshed
        Me.ResizeRedraw = True      'To show form border when Minimize/Maximizing.


        'Set up the Picture Box Tooltips
        Dim ToolTipClose As New ToolTip()
        ToolTipClose.SetToolTip(PicClose, "Close")
        Dim ToolTipMax As New ToolTip()
        ToolTipMax.SetToolTip(PicMax, "Maximize/Restore")
        Dim ToolTipMin As New ToolTip()
        ToolTipMin.SetToolTip(PicMin, "Minimize")


        ' Needed for FrmMain_KeyDown to see Ctrl+M while a child control such as the tree has
        ' focus.
        Me.KeyPreview = True        'This allows us to capture the key strokes

        'Get the folder configuration
        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        GetConfiguration()

        'Load stored configuration file
        '---------------------
        LoadConfigurationFile()

        'TempFolder contains the temporary folder where we unzip the datapack files
        TempFolder = GetTempFolder()

        'First delete the temp folder if it already exists
        Try
            ' The path from GetTempFolder was chosen because it did not exist, so this normally
            ' fails and the error is ignored.
            Directory.Delete(TempFolder, True)

        Catch ex As Exception
            'Ignore the error
        End Try

        'Now create the new Temp folder
        Try
            Directory.CreateDirectory(TempFolder)
        Catch ex As Exception
            MessageBox.Show("Error trying to create temporary folder.  Please contact support. " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Expects Configuration.dat in Documents\TelleVo that decrypts with MasterPassPhrase to a JSON
    ''' list of SetupCrossRef. A missing or unreadable file, as on a first start, leaves the list
    ''' empty.
    ''' </summary>
    Public Sub LoadConfigurationFile()
        'Load stored configuration file and decrypt it
        '---------------------

        'Clear SetupCrossRefs
        SetupCrossRefs = New List(Of SetupCrossRef)

        Try
            Dim ConfigString = My.Computer.FileSystem.ReadAllText(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\TelleVo\Configuration.dat")
            ConfigString = DecryptString(ConfigString, MasterPassPhrase)
            SetupCrossRefs = JsonConvert.DeserializeObject(Of List(Of SetupCrossRef))(ConfigString)
        Catch ex As Exception
            'There was an error loading the configuration file
        End Try

    End Sub
#End Region

#Region "Get Configuration"
    'Get the folder configuration.  Blank folders are filled with defaults; if any are missing the user configuration is opened.
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    Private Sub GetConfiguration()
        'if blank fill with defaults
        Dim DocumentsFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' Only blank settings are filled in; a folder already saved in settings is not checked
        ' again. Setup, replay, telemetry and TelleVo folders, or a blank Documents path, raise
        ' the flag. The StintAnalyzer folder is optional and never does.
        Dim FoundAnyMissingFolders As Boolean = False

        If DocumentsFolder = "" Then
            FoundAnyMissingFolders = True
        End If

        If My.Settings.MySetupFolder = "" Then
            If Directory.Exists(DocumentsFolder & "\iRacing\setups") Then
                My.Settings.MySetupFolder = DocumentsFolder & "\iRacing\setups"
            Else
                My.Settings.MySetupFolder = ""
                FoundAnyMissingFolders = True
            End If

        End If

        If My.Settings.MyReplayFolder = "" Then
            If Directory.Exists(DocumentsFolder & "\iRacing\replay") Then
                My.Settings.MyReplayFolder = DocumentsFolder & "\iRacing\replay"
            Else
                My.Settings.MyReplayFolder = ""
                FoundAnyMissingFolders = True
            End If
        End If

        If My.Settings.MyTelemetryFolder = "" Then
            If Directory.Exists(DocumentsFolder & "\iRacing\Telemetry") Then
                My.Settings.MyTelemetryFolder = DocumentsFolder & "\iRacing\Telemetry"
            Else
                My.Settings.MyTelemetryFolder = ""
                FoundAnyMissingFolders = True
            End If
        End If

        If My.Settings.MyStintAnalyzerFolder = "" Then
            If Directory.Exists(DocumentsFolder & "\StintAnalyzer") Then
                My.Settings.MyStintAnalyzerFolder = DocumentsFolder & "\StintAnalyzer"
            Else
                My.Settings.MyStintAnalyzerFolder = ""
            End If
        End If

        If My.Settings.MyTelleVoFolder = "" Then
            Try
                If Directory.Exists(DocumentsFolder & "\TelleVo") Then
                Else
                    ' This creates Documents\TelleVo, the folder that LoadConfigurationFile and
                    ' the import code read Configuration.dat from.
                    Directory.CreateDirectory(DocumentsFolder & "\TelleVo")
                End If
                My.Settings.MyTelleVoFolder = DocumentsFolder & "\TelleVo"
            Catch ex As Exception
                My.Settings.MyTelleVoFolder = ""
                FoundAnyMissingFolders = True
            End Try
        End If

        'Save Settings
        My.Settings.Save()

        'If we found any missing folders we load the user config
        '----------------------------------------------------------------------------------------------------------------
        If FoundAnyMissingFolders Then
            ' Opened only after the defaults have been saved, so the configuration form sees the
            ' folders found here.
            FrmUserConfiguration.OpenFrmUserConfiguration()
        End If


    End Sub
#End Region

#Region "Open Zentelor DataPack"
    'Code used to import the Zentelor Data Pack file into iRacing.  We place all files into a temp folder.  We then unzip all the files in the temp folder and it's subfolders.
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    Private Sub ImportZipFile(ZipFilePathAndFolder As String)

        ' Pipeline: extract the pack into TempFolder, keep extracting nested zips until none are
        ' left, then gather every known file type into the TempFolder root. The four lists and the
        ' tree are built from that root only.
        WriteToDebugListBox("Unzipping: " & ZipFilePathAndFolder)

        'Unzip Each file
        UnzipEachFile(ZipFilePathAndFolder, TempFolder, False)

        'Read each folder one at a time and unzip all zip files in that folder, delete the zip files.
        While ReadEachFolder(TempFolder, False) <> 0
        End While

        'Read each folder one at a time and move all setup files to the setup root
        While ReadEachFolder(TempFolder, True) <> 0
        End While

        'Read each file in the TempFolder and fill the setup list
        Dim ExtArr() As String = {".STO"}
        ' Lists hold bare file names, not paths. Later copies rebuild the path as TempFolder & "\"
        ' & name, which only works because the move pass put every file at the root.
        SetupList = ReadEachFileInFolderByExtension(TempFolder, ExtArr)
        Array.Clear(ExtArr, 0, ExtArr.Length)

        'Fill Replays 
        ExtArr = {".RPY"}
        ReplayList = ReadEachFileInFolderByExtension(TempFolder, ExtArr)
        Array.Clear(ExtArr, 0, ExtArr.Length)

        ' Three extensions share the telemetry list, and the import routes all three to the
        ' telemetry folder.
        ExtArr = {".LD", ".LDX", ".IBT"}
        TelemetryList = ReadEachFileInFolderByExtension(TempFolder, ExtArr)
        Array.Clear(ExtArr, 0, ExtArr.Length)

        ExtArr = {".STINT"}
        StintAnalyzerList = ReadEachFileInFolderByExtension(TempFolder, ExtArr)



        ' The root header is added only when some list has entries. Every section below runs only
        ' for a non-empty list, so Nodes.Item(0) always exists when they reach it.
        If SetupList.Count > 0 Or ReplayList.Count > 0 Or TelemetryList.Count > 0 Or StintAnalyzerList.Count > 0 Then
            TreeViewList.Nodes.Clear()
            Dim TreeNode1 As New System.Windows.Forms.TreeNode("TelleVo Data Pack")       'Create new tree node to put data in
            TreeNode1.Tag = "HEADER"                        'Set the tag to say it's a header so we don't check it to add the node
            TreeNode1.NodeFont = New Font(TreeViewList.Font, FontStyle.Bold)            'Make the header bold

            'Add the new node
            TreeViewList.Nodes.Add(TreeNode1)

            ' Setting BackColor to Nothing gives Color.Empty, which returns the tree to its
            ' default background.
            TreeViewList.BackColor = Nothing        'Change back ground color back to orginal
        End If

        'Read each file in the TempFolder and fill each TreeView
        'Setups
        '-----------------------------------------------------------------------------------------------------------------------------
        If SetupList.Count > 0 Then
            Dim TreeNode1 As New System.Windows.Forms.TreeNode("Setups")       'Create new tree node to put data in
            TreeNode1.Tag = "HEADER"                        'Set the tag to say it's a header so we don't check it to add the node
            TreeNode1.NodeFont = New Font(TreeViewList.Font, FontStyle.Bold)                'Make the header bold

            'Add the new node
            Dim parent As Integer = TreeViewList.Nodes.Item(0).Nodes.Add(TreeNode1)

            'Add the files
            For Each strSetup In SetupList
                ' The node text is the file name. CheckedNames returns this text and the import
                ' uses it to find the file in TempFolder.
                TreeNode1 = New System.Windows.Forms.TreeNode(strSetup)               'Create new tree node to put data in
                TreeNode1.Tag = "SETUP"                                                    'Set the tag to the file type
                TreeViewList.Nodes.Item(0).Nodes.Item(parent).Nodes.Add(TreeNode1)
            Next
        End If

        'Replays
        '-----------------------------------------------------------------------------------------------------------------------------
        If ReplayList.Count > 0 Then
            Dim TreeNode1 As New System.Windows.Forms.TreeNode("Replays")       'Create new tree node to put data in
            TreeNode1.NodeFont = New Font(TreeViewList.Font, FontStyle.Bold)    'Set the font to Bold.
            TreeNode1.Tag = "HEADER"                        'Set the tag to say it's a header so we don't check it to add the node

            'Add the new node
            Dim parent As Integer = TreeViewList.Nodes.Item(0).Nodes.Add(TreeNode1)

            'Add the files
            For Each Replay In ReplayList
                TreeNode1 = New System.Windows.Forms.TreeNode(Replay)               'Create new tree node to put data in
                TreeNode1.Tag = "REPLAY"                                            'Set the tag to the file type
                TreeViewList.Nodes.Item(0).Nodes.Item(parent).Nodes.Add(TreeNode1)
            Next
        End If

        'Telemetry
        '-----------------------------------------------------------------------------------------------------------------------------
        If TelemetryList.Count > 0 Then
            Dim TreeNode1 As New System.Windows.Forms.TreeNode("Telemetry")       'Create new tree node to put data in
            TreeNode1.NodeFont = New Font(TreeViewList.Font, FontStyle.Bold)    'Set the font to Bold.
            TreeNode1.Tag = "HEADER"                        'Set the tag to say it's a header so we don't check it to add the node

            'Add the new node
            Dim parent As Integer = TreeViewList.Nodes.Item(0).Nodes.Add(TreeNode1)

            'Add the files
            For Each Telemetry In TelemetryList
                TreeNode1 = New System.Windows.Forms.TreeNode(Telemetry)               'Create new tree node to put data in
                TreeNode1.Tag = "TELEMETRY"                                            'Set the tag to the file type
                TreeViewList.Nodes.Item(0).Nodes.Item(parent).Nodes.Add(TreeNode1)
            Next
        End If

        'Stint Analyzer
        '-----------------------------------------------------------------------------------------------------------------------------
        If StintAnalyzerList.Count > 0 Then
            Dim TreeNode1 As New System.Windows.Forms.TreeNode("Stint Analyzer")       'Create new tree node to put data in
            TreeNode1.Tag = "HEADER"                        'Set the tag to say it's a header so we don't check it to add the node
            TreeNode1.NodeFont = New Font(TreeViewList.Font, FontStyle.Bold)                'Make the header bold

            'Add the new node
            Dim parent As Integer = TreeViewList.Nodes.Item(0).Nodes.Add(TreeNode1)

            'Add the files
            For Each strStintAnalyzer In StintAnalyzerList
                TreeNode1 = New System.Windows.Forms.TreeNode(strStintAnalyzer)               'Create new tree node to put data in
                TreeNode1.Tag = "STINTANALYZER"                                                    'Set the tag to the file type
                TreeViewList.Nodes.Item(0).Nodes.Item(parent).Nodes.Add(TreeNode1)
            Next
        End If

        LblTotalFilesExtracted.Visible = True
        ' Example: 3 setups, 1 replay, 2 telemetry and 0 stint files show "Total Files Extracted:
        ' 6".
        LblTotalFilesExtracted.Text = "Total Files Extracted: " & (SetupList.Count + ReplayList.Count + TelemetryList.Count + StintAnalyzerList.Count).ToString
        'End of read

        'To make the tree view visible
        Try
            ' With nothing extracted the tree has no nodes and Nodes.Item(0) throws. The catch
            ' keeps that case silent.
            TreeViewList.ExpandAll()
            TreeViewList.Nodes.Item(0).EnsureVisible()
        Catch ex As Exception
            'This currently does NOT fail when empty list.  Keep code but Catch the error.
        End Try

        '-----------------------------------------------------------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' One pass over the subfolders of TempFolder. With IsMoveSetupFiles False it extracts zips;
    ''' with True it moves known file types to the root. The caller repeats passes until this
    ''' returns 0.
    ''' </summary>
    Private Function ReadEachFolder(TempFolder As String, IsMoveSetupFiles As Boolean)
        WriteToDebugListBox("Reading Each Folder")
        'Configuration update variables
        Dim ReturnCount As Integer = 0

        Try
            ' Collection to loop over later 
            Dim collection As New ArrayList
            'Find each Subdirectory
            Dim myFiles = System.IO.Directory.GetDirectories(TempFolder)
            'Add Subdirectories to array
            collection.AddRange(myFiles)
            ' Loop over collection to get subdirectories and add them. This will 
            ' allow for as many directory depths as needed 
            For i As Integer = 0 To (collection.Count - 1)
                Dim loopFiles = System.IO.Directory.GetDirectories((collection(i)))
                collection.AddRange(loopFiles)
            Next


            'Add the Temp Folder with all the setups that were installed without a zip file
            If Not IsMoveSetupFiles Then
                ' TempFolder is added last because all extraction lands in the root. The move pass
                ' leaves it out because files there are already in place.
                collection.Add(TempFolder)

                'This reads for zipped files
                For Each sub_folder As String In collection
                    ' Assigned, not summed, so the value returned is the count from the last
                    ' folder visited. In this mode that is TempFolder itself.
                    ReturnCount = ReadEachZipFile(sub_folder)
                    Me.Refresh()
                Next
            ElseIf IsMoveSetupFiles Then
                'This moves setup files to the top root to make reading those files easier
                For Each sub_folder As String In collection
                    ReturnCount = MoveEachSetupFileToRoot(sub_folder)
                    Me.Refresh()
                Next
            End If

        Catch ex As Exception
            'Catch and report any errors
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Returning 0 on any error also ends the caller's While loop.
            Return 0
        End Try

        Return ReturnCount

    End Function
    ''' <summary>
    ''' Every zip found here is extracted into TempFolder, whatever folder it sat in, and then
    ''' deleted, so the next pass does not extract it again.
    ''' </summary>
    Private Function ReadEachZipFile(Path As String)
        WriteToDebugListBox("Reading Each Zip File")
        'Configuration update variables
        Dim ReturnCount As Integer = 0

        Try
            'Find each File
            Dim myFiles = System.IO.Directory.GetFiles(Path)

            For Each FilePath In myFiles
                'if it's a .zip file
                If System.IO.Path.GetExtension(FilePath).ToUpper = ".ZIP" Then
                    UnzipEachFile(FilePath, TempFolder, True)
                    ' A zip that failed to unpack is not deleted and not counted, or the caller's
                    ' passes would find it again and never end.
                    If Not System.IO.File.Exists(FilePath) Then ReturnCount += 1
                End If
            Next

        Catch ex As Exception
            'Catch and report any errors
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try

        Return ReturnCount

    End Function
    Private Function MoveEachSetupFileToTempSetupFolder(FromPath As String)
        WriteToDebugListBox("Move Each Setup File To Temp Setup Folder: " & FromPath)
        Dim ReturnCount As Integer = 0

        ' Create a new subfolder under the current active folder
        My.Computer.FileSystem.CreateDirectory(FromPath & "\setups")

        Try
            ' Collection to loop over later 
            Dim collection As New ArrayList
            'Find each File
            Dim myFiles = System.IO.Directory.GetFiles(FromPath)
            'Add Files to array
            collection.AddRange(myFiles)


            For Each FilePath As String In collection
                'it's a .sto file
                If Path.GetExtension(FilePath).ToUpper = ".STO" Then
                    'Move setup files to the setups folder.
                    My.Computer.FileSystem.MoveFile(FilePath, FromPath & "\setups\" & Path.GetFileName(FilePath), FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
                    ReturnCount += 1
                End If
            Next

        Catch ex As Exception
            'Catch and report any errors
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try

        Return ReturnCount

    End Function
    ''' <summary>
    ''' The six extensions match the four lists built in ImportZipFile. A type added there must be
    ''' added here too, or it stays in a subfolder and is never listed.
    ''' </summary>
    Private Function MoveEachSetupFileToRoot(Path As String)
        WriteToDebugListBox("Move Each Setup File To Root: " & Path)
        Dim ReturnCount As Integer = 0
        Dim CheckExtension As String
        Dim ExtArr() As String = {".STO", ".RPY", ".STINT", ".LD", ".LDX", ".IBT"}

        Try
            ' Collection to loop over later 
            Dim collection As New ArrayList
            'Find each File
            Dim myFiles = System.IO.Directory.GetFiles(Path)
            'Add Files to array
            collection.AddRange(myFiles)

            For Each FilePath As String In collection
                'it's a setup file
                CheckExtension = System.IO.Path.GetExtension(FilePath).ToUpper
                ' The extension is upper-cased before the lookup, so the match ignores case, and
                ' ExtArr entries must be upper case with a leading dot.
                If ExtArr.Contains(CheckExtension) Then
                    'Move setup files to the root level of the temp folder.
                    My.Computer.FileSystem.MoveFile(FilePath, TempFolder & "/" & System.IO.Path.GetFileName(FilePath), FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
                    ReturnCount += 1
                End If
            Next

        Catch ex As Exception
            'Catch and report any errors
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try

        Return ReturnCount

    End Function
    ''' <summary>
    ''' Extracts flat: each entry is written by its file name alone, so folder structure inside the
    ''' archive is dropped. If opening or extracting throws, the delete below is skipped and the zip
    ''' stays on disk.
    ''' </summary>
    Private Sub UnzipEachFile(File As String, Folder As String, DeleteFile As Boolean)
        Try
            Using Archive As ZipArchive = ZipFile.OpenRead(File)
                For Each zipEntry In Archive.Entries
                    Dim ZipFileName As String = zipEntry.Name
                    ' Directory entries have an empty Name and are skipped.
                    If ZipFileName = "" Then
                        Continue For
                    End If

                    ' When two archives hold the same file name, the first one extracted is kept.
                    ' ExtractToFile without overwrite would otherwise throw on the second.
                    If Not IO.File.Exists(Folder & "\" & zipEntry.Name) Then
                        zipEntry.ExtractToFile(IO.Path.Combine(Folder, ZipFileName))
                    End If
                Next
            End Using


            ' The top-level pack is passed False so the user's downloaded file is never deleted;
            ' nested zips are passed True.
            If DeleteFile Then
                My.Computer.FileSystem.DeleteFile(File)
            End If

        Catch ex As Exception
            'Catch and report any errors
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub UnzipEachFile_old(File As String, Folder As String, DeleteFile As Boolean)
        Dim CheckFileName As String        'Temporary Variable to check if the file already exists.
        Try
            If System.IO.File.Exists(File) Then
                CheckFileName = ""
            End If

            System.IO.Compression.ZipFile.ExtractToDirectory(File, Folder)

            If DeleteFile Then
                My.Computer.FileSystem.DeleteFile(File)
            End If
        Catch ex As Exception
            'Catch and report any errors
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Reads only the top level of Path, not subfolders, and returns file names only. On an error
    ''' the names collected so far are still returned.
    ''' </summary>
    Private Function ReadEachFileInFolderByExtension(Path As String, AllowedExtensions() As String)
        WriteToDebugListBox("Read Each File in Folder by Extension")
        Dim CheckExtension As String
        Dim ReturnList As New List(Of String)

        Try
            'Find each File
            Dim myFiles = System.IO.Directory.GetFiles(Path)

            For Each FilePath In myFiles
                CheckExtension = System.IO.Path.GetExtension(FilePath).ToUpper
                ' AllowedExtensions must be upper case with a leading dot, because the file's
                ' extension is upper-cased before the comparison.
                If AllowedExtensions.Contains(CheckExtension) Then
                    ReturnList.Add(System.IO.Path.GetFileName(FilePath))
                End If
            Next

        Catch ex As Exception
            'Catch and report any errors
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return ReturnList

    End Function
#End Region

#Region "Check and Uncheck Tree Nodes"
    ''' <summary>
    ''' Sets every node at every depth. Each assignment raises AfterCheck, which cascades again, but
    ''' the end state is the same.
    ''' </summary>
    Private Sub CheckUncheckTreeNode(ByVal trNodeCollection As System.Windows.Forms.TreeNodeCollection, isCheck As Boolean)
        For Each trNode As System.Windows.Forms.TreeNode In trNodeCollection
            trNode.Checked = isCheck
            If trNode.Nodes.Count > 0 Then
                CheckUncheckTreeNode(trNode.Nodes, isCheck)
            End If
        Next
    End Sub
#End Region

#Region "Read Zip Contents"
    Private Sub ReadZipContents(zipPath As String)
        Using archive As ZipArchive = ZipFile.OpenRead(zipPath)
            For Each entry As ZipArchiveEntry In archive.Entries
            Next
        End Using
    End Sub
#End Region

#Region "GetTempFolder"
    'Temp folder used to extract data files and delete files
    '--------------------------------------------------------
    Private Function GetTempFolder() As String
        ' A random name under the user's temp path, retried until neither a folder nor a file uses
        ' it, so a pass never mixes with leftovers.
        Dim output = Path.Combine(Path.GetTempPath, Path.GetRandomFileName())
        While Directory.Exists(output) Or File.Exists(output)
            'get new random name and path if already exists
            output = Path.Combine(Path.GetTempPath, Path.GetRandomFileName())
        End While
        Return output

    End Function
#End Region

#Region "CheckedNodes"
    ''' <summary>
    ''' Walks the whole tree, including children of unchecked nodes. Header nodes are never returned
    ''' even when ticked, so only file names come back.
    ''' </summary>
    Private Function CheckedNames(ByVal theNodes As System.Windows.Forms.TreeNodeCollection) As List(Of String)
        Dim myList As List(Of String) = New List(Of String)

        If Not theNodes Is Nothing Then
            For Each myNode As System.Windows.Forms.TreeNode In theNodes
                If myNode.Checked And myNode.Tag <> "HEADER" Then
                    myList.Add(myNode.Text)
                End If
                myList.AddRange(CheckedNames(myNode.Nodes))
            Next myNode
        End If

        Return myList
    End Function
#End Region

#Region "Import into Iracing"
    'Import setup into Iracing Code
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    Private Sub BtnImportToiRacing_Click(sender As Object, e As EventArgs) Handles BtnImportToiRacing.Click
        'First we must get all all the checked files from the tree view

        'Clear MessageBox Variables
        '--------------------------------------------------------------
        Dim CombinedImportError As String = ""
        ' Copies every ticked file to its destination by extension. Failures are collected into
        ' one message, and the summary counts copies, not files.
        Dim ImportErrorExists As Boolean = False

        WriteToDebugListBox("******Import to iRacing******")

        'First get the cross references from the Configuration file
        'This cross references each setup to a folder the setup will be installed into.
        '-----------------------------------------------------------------------------------------------------------
        Try
            ' Reloaded on every import so a newly installed configuration is used. If this fails,
            ' SetupCrossRefs keeps whatever was loaded before.
            Dim ConfigString = My.Computer.FileSystem.ReadAllText(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\TelleVo\Configuration.dat")
            ConfigString = DecryptString(ConfigString, MasterPassPhrase)
            SetupCrossRefs = JsonConvert.DeserializeObject(Of List(Of SetupCrossRef))(ConfigString)

        Catch ex As Exception
            'There was an error loading the configuration file
        End Try

        'this is a list of setups that were checked
        Dim CheckedFiles As List(Of String)
        CheckedFiles = CheckedNames(TreeViewList.Nodes)

        WriteToDebugListBox("Files Checked: " & CheckedFiles.Count.ToString)

        'Read each selected file and based on the CrossReference table, Move the setup file to the appropriate folder.
        '--------------------------------------------------------------------------------------------------------------
        Dim FileNameCount As Integer
        ' With nothing ticked, the progress bar and summary are skipped and the ticks are left as
        ' they are.
        If CheckedFiles.Count = 0 Then
            MessageBox.Show("No Files Checked to Import", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ProgressBar1.Visible = True                 'Show progress bar
            ProgressBar1.Style = ProgressBarStyle.Marquee
            Try
                'Each fileName is a file that needs to be copied.
                For Each fileName In CheckedFiles
                    Dim MoveFileSucceed As Boolean = False      'If the file selected was moved set this to true

                    If Path.GetExtension(fileName).ToUpper = ".STO" Then
                        ' Prefix match ignoring case. A file can match several cross references.
                        ' Example: "AMG-GT4 race.sto" matching two entries whose folders both
                        ' exist counts 2.
                        For Each CrossRef As SetupCrossRef In SetupCrossRefs
                            'Check for moves that start with the car abbreviation, for example "AMG-GT4"
                            If fileName.ToUpper.StartsWith(CrossRef.CarAbbreviation.ToUpper) Then
                                'Move the setup file to the CarSetupFolderPath.  This could be multiple folders.  Example NASCAR might be; *NASCAR*, NASCAR Spec, NASCAR Trucks etc.
                                'If any of the files moves succeed then we consider it successful move.
                                If MoveSetupFileToiRacingSetupFolder(fileName, CrossRef.CarSetupFolder) = True Then
                                    ' Counted per successful copy, which is why the total can
                                    ' exceed the number of files ticked.
                                    FileNameCount += 1
                                    MoveFileSucceed = True
                                End If
                            End If
                        Next
                    ElseIf Path.GetExtension(fileName).ToUpper = ".RPY" Then
                        If MoveFileToOtherFolder(fileName, My.Settings.MyReplayFolder) = True Then
                            FileNameCount += 1
                            MoveFileSucceed = True
                        End If

                    ElseIf Path.GetExtension(fileName).ToUpper = ".LD" Or Path.GetExtension(fileName).ToUpper = ".LDX" Or Path.GetExtension(fileName).ToUpper = ".IBT" Then
                        If MoveFileToOtherFolder(fileName, My.Settings.MyTelemetryFolder) = True Then
                            FileNameCount += 1
                            MoveFileSucceed = True
                        End If
                    ElseIf Path.GetExtension(fileName).ToUpper = ".STINT" Then
                        'Stint Analyzer support
                        If MoveFileToOtherFolder(fileName, My.Settings.MyStintAnalyzerFolder) = True Then
                            FileNameCount += 1
                            MoveFileSucceed = True
                        End If
                    End If

                    ' Covers both failed copies and extensions with no branch above.
                    If MoveFileSucceed = False Then
                        WriteToDebugListBox("***ERROR*** File: " & fileName & " failed to import.")

                        If ImportErrorExists = False Then
                            ' The heading is added only before the first failed file; later
                            ' failures append just the name.
                            CombinedImportError = CombinedImportError & vbNewLine & vbNewLine & "Setups that failed to import:" & vbNewLine & fileName & vbNewLine
                        Else
                            CombinedImportError = CombinedImportError & fileName & vbNewLine
                        End If
                        ImportErrorExists = True
                    End If
                    ' The loop runs on the UI thread, so repainting here keeps the window drawn
                    ' during long copies.
                    Me.Refresh()
                Next

                'Catch and report any errors
            Catch ex As Exception
                MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

            ProgressBar1.Visible = False            'Clear Progress Bar
            MessageBox.Show("Total numbers of setups imported into iRacing: " & FileNameCount.ToString & vbNewLine & vbNewLine & "This number might not match the number extracted because some setups get placed in multiple folders (ie NASCAR)." & vbNewLine & vbNewLine & vbNewLine & "Also if you don't own the car and no setup folder exists the setup is skipped." & CombinedImportError, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Clearing the ticks after each run means a second click does not copy the same files
            ' again.
            CheckUncheckTreeNode(TreeViewList.Nodes, False)

        End If

    End Sub
    ''' <summary>
    ''' Copies rather than moves, because the same temp file may be sent to several car folders by
    ''' later cross references. Returns False when the folder name is blank or the folder does not
    ''' exist under MySetupFolder.
    ''' </summary>
    Private Function MoveSetupFileToiRacingSetupFolder(File As String, SetupFolderPath As String)
        WriteToDebugListBox("Move Setup File to iRacing Setup Folder: " & SetupFolderPath & "\" & File)
        'A setup file can exist in multiple Setup Folders.  Example NASCAR that is spread through many folders.
        'It will return true if the setup gets imported into the folder.
        'Versus a file is placed in only a Replay or Telemetry Folder.

        'Setup folder path is the folder under the (C:\Users\Your_Name\Documents\iRacing\setups\) Folder it could be 'acura' for example.
        If SetupFolderPath = "" Then
            ' A cross reference with no folder name counts as not imported.
            Return False
        End If

        'Move File
        Try
            'Check if the location exists
            If Directory.Exists(My.Settings.MySetupFolder & "\" & SetupFolderPath) Then
                'Copy the setup file into the folder
                My.Computer.FileSystem.CopyFile(TempFolder & "\" & File, My.Settings.MySetupFolder & "\" & SetupFolderPath & "\" & Path.GetFileName(File), FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
            Else
                'Does not exist, nothing imported
                Return False
            End If
        Catch ex As Exception
            'Catch and report any errors
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Copies one file from TempFolder into a folder taken from My.Settings. A blank folder setting
    ''' or a folder that does not exist returns False.
    ''' </summary>
    Private Function MoveFileToOtherFolder(File As String, OtherFolderPath As String)
        WriteToDebugListBox("Move File to Other Folder: " & OtherFolderPath & "\" & File)
        'OtherFolder can be Replays, Telemetry or StintAnalyzer Folder

        If OtherFolderPath = "" Then
            Return False
        End If

        'Move File
        Try
            'Check if the location exists
            If Directory.Exists(OtherFolderPath) Then
                'Attempt to copy file over
                My.Computer.FileSystem.CopyFile(TempFolder & "\" & File, OtherFolderPath & "\" & Path.GetFileName(File), FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)

            Else
                'Does not exist, nothing imported
                Return False
            End If
        Catch ex As Exception
            'Catch and report any errors
            MessageBox.Show("Error Occured, Please contact support with a screenshot of the error. " & MethodBase.GetCurrentMethod.ToString & " " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True

    End Function
#End Region

    ''' <summary>
    ''' Reloads the cross references, asks for a pack, then rebuilds TempFolder and the tree from
    ''' it.
    ''' </summary>
    Private Sub OpenZentelorDatapack()

        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        WriteToDebugListBox("Open Zentelor Datapack")

        Dim ConfigString As String

        'First get the cross references from the configuration file
        '-----------------------------------------------------------------------------------------------------------
        Try

            ConfigString = My.Computer.FileSystem.ReadAllText(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\TelleVo\Configuration.dat")
            ConfigString = DecryptString(ConfigString, MasterPassPhrase)
            ' On failure the cross references already in memory are kept.
            SetupCrossRefs = JsonConvert.DeserializeObject(Of List(Of SetupCrossRef))(ConfigString)

        Catch ex As Exception
            'Error Loading Configuration File
        End Try


        'This zip folder
        Dim str As String
        OpenFileDialog1.Filter = "All Zentelor Datapack Types|*.zip|All Files|*.*"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.RestoreDirectory = True

        ' The last folder a pack was opened from wins. Otherwise Downloads is tried, then
        ' Documents.
        If My.Settings.MyDefaultFolder = "" Then
            Try
                OpenFileDialog1.InitialDirectory = GetDownloadsFolder()
            Catch ex As Exception
                OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Try
        Else
            OpenFileDialog1.InitialDirectory = My.Settings.MyDefaultFolder
        End If

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            str = OpenFileDialog1.FileName
        Else
            Exit Sub
        End If

        ' Saved right after a successful pick, so the next dialog opens in the same folder.
        My.Settings.MyDefaultFolder = Path.GetDirectoryName(OpenFileDialog1.FileName)
        My.Settings.Save()

        WriteToDebugListBox("File: " & OpenFileDialog1.FileName & " selected")

        'Clear TreeViewList
        TreeViewList.Nodes.Clear()

        ' A non-zip pick leaves the tree empty and TempFolder untouched.
        If Path.GetExtension(OpenFileDialog1.FileName).ToUpper = ".ZIP" Then

            ProgressBar1.Visible = True                 'Show progress bar
            ProgressBar1.Style = ProgressBarStyle.Marquee

            'Clear Lists
            SetupList = New List(Of String)
            ReplayList = New List(Of String)
            TelemetryList = New List(Of String)
            StintAnalyzerList = New List(Of String)

            'TempFolder contains the temporary folder where we unzip the datapack files
            'First delete the temp folder if it already exists
            Try
                ' The old contents must be removed before extracting, or files from the previous
                ' pack would be listed again. The import stops if that fails.
                Directory.Delete(TempFolder, True)
            Catch ex As Exception
                MessageBox.Show("Error trying to delete temporary folder.  Please contact support. " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            'Now create the new Temp folder
            Try
                Directory.CreateDirectory(TempFolder)
            Catch ex As Exception
                MessageBox.Show("Error trying to create temporary folder.  Please contact support. " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' The lists were reset above, so a pack with no known files shows an empty tree.
            ImportZipFile(str)
        Else

        End If

        ProgressBar1.Visible = False            'Clear Progress Bar
    End Sub

    Private Sub OpenZentelorDataPackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenZentelorDataPackToolStripMenuItem.Click

        OpenZentelorDatapack()

    End Sub

#Region "Checked Changed"
    ''' <summary>
    ''' Ticking a node ticks or clears its whole subtree. The flag keeps the child changes made in
    ''' CheckTreeViewNode from starting their own cascades.
    ''' </summary>
    Private Sub TreeViewList_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles TreeViewList.AfterCheck

        ' The code only executes if the user caused the checked state to change.
        If Not IsCheckBoxRunning Then
            ' Avoid recursion (checking children fires this event again below).
            IsCheckBoxRunning = True

            ' Check or uncheck all children based on the parent's new value.
            CheckTreeViewNode(e.Node, e.Node.Checked)
            ' Reset after the cascade; if it stayed True, later user clicks would not cascade.
            IsCheckBoxRunning = False
        End If

    End Sub

    Private Sub CheckTreeViewNode(node As TreeNode, isChecked As Boolean)

        ' Check or uncheck all children based on the parent's value.
        For Each childNode As TreeNode In node.Nodes
            childNode.Checked = isChecked
            If childNode.Nodes.Count > 0 Then

                ' If the current child node has child nodes, call the
                ' CheckTreeViewNode routine recursively.
                CheckTreeViewNode(childNode, isChecked)
            End If
        Next

    End Sub
#End Region

    Private Sub FrmMain_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+M hides the main form while the login form is shown, and shows it again once that
        ' call returns.
        If (e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.M) Then
            Me.Hide()
            FrmLogin.OpenFrmLogin()
            Me.Show()
        End If
    End Sub


#Region "Form Resize"
    ''' <summary>
    ''' Paints the four border strips white on the borderless form.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.FillRectangle(Brushes.White, TopForm(Me))
        e.Graphics.FillRectangle(Brushes.White, LeftForm(Me))
        e.Graphics.FillRectangle(Brushes.White, RightForm(Me))
        e.Graphics.FillRectangle(Brushes.White, BottomForm(Me))
    End Sub


    ''' <summary>
    ''' The base handler runs first, then for message 132 the result is replaced by an edge or
    ''' corner code for the region under the cursor. This lets the borderless form be resized from
    ''' its edges.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        MyBase.WndProc(m)

        If m.Msg = 132 Then

            Dim pos As Point = Me.PointToClient(Cursor.Position)

            ' Corners are hit within 5 pixels of the corner point either way. They are tested
            ' before the edges, so where regions overlap the corner code wins.
            If TopLeftForm(Me).X >= pos.X - 5 And TopLeftForm(Me).X <= pos.X + 5 And TopLeftForm(Me).Y >= pos.Y - 5 And TopLeftForm(Me).Y <= pos.Y + 5 Then
                ' A press while maximized drops back to Normal so the resize acts on the restored
                ' size.
                If IsMouseDown Then Me.WindowState = FormWindowState.Normal
                m.Result = CType(HTTOPLEFT, IntPtr)

            ElseIf TopRightForm(Me).X >= pos.X - 5 And TopRightForm(Me).X <= pos.X + 5 And TopRightForm(Me).Y >= pos.Y - 5 And TopRightForm(Me).Y <= pos.Y + 5 Then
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

    Private Sub TitlePanel_MouseDown(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True
        ' The start position is kept so MouseMove can ignore events where the pointer has not
        ' moved.
        SaveCurrentScreenPos = Me.PointToScreen(e.Location)
    End Sub

    Private Sub TitlePanel_MouseMove(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseMove
        If IsMouseDown Then
            Dim pos As Point = Me.PointToScreen(e.Location)
            ' Without the position check, a plain click on the title of a maximized window would
            ' restore it.
            If Me.WindowState = FormWindowState.Maximized And SaveCurrentScreenPos <> pos Then
                Me.WindowState = FormWindowState.Normal
            ElseIf Me.WindowState = FormWindowState.Normal And SaveCurrentScreenPos <> pos Then
                Me.Location = New Point(pos.X - OffSet.X, pos.Y - OffSet.Y)
            End If
            SaveCurrentScreenPos = pos

        End If

    End Sub

    Private Sub TitlePanel_MouseUp(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub TitlePanel_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TitlePanel.MouseDoubleClick

        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal

        ElseIf Me.WindowState = FormWindowState.Normal Then

            Dim RectBound As Rectangle
            Dim MaxSize As Size

            RectBound = Screen.FromHandle(Me.Handle).WorkingArea
            'Gets the size of the work area
            MaxSize = Screen.FromHandle(Me.Handle).WorkingArea.Size

            ' Maximized size is limited to the working area of the current screen, so the
            ' maximized window leaves the taskbar visible.
            Me.MaximizedBounds = New Rectangle(0, 0, RectBound.Width, RectBound.Height)
            Me.MaximumSize = MaxSize
            Me.WindowState = FormWindowState.Maximized

        End If

    End Sub
    ''' <summary>
    ''' Unlike the title panel, the icon drag has no no-move check, so any move while pressed
    ''' restores a maximized window.
    ''' </summary>
    Private Sub PicIcon_MouseDown(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDown
        OffSet.X = e.X
        OffSet.Y = e.Y
        IsMouseDown = True

    End Sub

    Private Sub PicIcon_MouseMove(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseMove
        If IsMouseDown Then
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If

            Dim pos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(pos.X - OffSet.X, pos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub PicIcon_MouseUp(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub PicIcon_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicIcon.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then
                Dim RectBound As Rectangle
                Dim MaxSize As Size

                RectBound = Screen.FromHandle(Me.Handle).WorkingArea
                'Gets the size of the work area
                MaxSize = Screen.FromHandle(Me.Handle).WorkingArea.Size

                Me.MaximizedBounds = New Rectangle(0, 0, RectBound.Width, RectBound.Height)
                Me.MaximumSize = MaxSize
                Me.WindowState = FormWindowState.Maximized
            End If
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

            Dim pos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(pos.X - OffSet.X, pos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub LblTitle_MouseUp(sender As Object, e As MouseEventArgs)
        IsMouseDown = False
    End Sub

    Private Sub LblTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then
                Dim RectBound As Rectangle
                Dim MaxSize As Size

                RectBound = Screen.FromHandle(Me.Handle).WorkingArea
                'Gets the size of the work area
                MaxSize = Screen.FromHandle(Me.Handle).WorkingArea.Size

                Me.MaximizedBounds = New Rectangle(0, 0, RectBound.Width, RectBound.Height)
                Me.MaximumSize = MaxSize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If
    End Sub

    Private Sub PicMax_Click(sender As Object, e As EventArgs) Handles PicMax.Click
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        ElseIf Me.WindowState = FormWindowState.Normal Or Me.WindowState = FormWindowState.Minimized Then
            Dim RectBound As Rectangle
            Dim MaxSize As Size

            RectBound = Screen.FromHandle(Me.Handle).WorkingArea
            'Gets the size of the work area
            MaxSize = Screen.FromHandle(Me.Handle).WorkingArea.Size

            Me.MaximizedBounds = New Rectangle(0, 0, RectBound.Width, RectBound.Height)
            Me.MaximumSize = MaxSize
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

            Dim pos As Point = Me.PointToScreen(e.Location)
            Me.Location = New Point(pos.X - OffSet.X, pos.Y - OffSet.Y)
        End If
    End Sub

    Private Sub PicTitle_MouseUp(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseUp
        IsMouseDown = False
    End Sub

    Private Sub PicTitle_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicTitle.MouseDoubleClick
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            If Me.WindowState = FormWindowState.Normal Then
                Dim RectBound As Rectangle
                Dim MaxSize As Size

                RectBound = Screen.FromHandle(Me.Handle).WorkingArea
                'Gets the size of the work area
                MaxSize = Screen.FromHandle(Me.Handle).WorkingArea.Size

                Me.MaximizedBounds = New Rectangle(0, 0, RectBound.Width, RectBound.Height)
                Me.MaximumSize = MaxSize
                Me.WindowState = FormWindowState.Maximized
            End If
        End If

    End Sub

    Private Sub UserConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UserConfigurationToolStripMenuItem.Click
        FrmUserConfiguration.OpenFrmUserConfiguration()

    End Sub

    Private Sub LoadNewConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadNewConfigurationToolStripMenuItem.Click
        'Update Configuration file
        'Configuration.dat location; C:\Users\USER\Documents\TelleVo
        'open dialog to Documents

        Dim str As String
        OpenFileDialog1.Filter = "Zentelor Config File|Configuration.dat"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.RestoreDirectory = True

        If My.Settings.MyDefaultFolder = "" Then
            Try
                OpenFileDialog1.InitialDirectory = GetDownloadsFolder()
            Catch ex As Exception
                OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Try
        Else
            OpenFileDialog1.InitialDirectory = My.Settings.MyDefaultFolder
        End If

        ' Keeps reopening the dialog until a valid file is copied in or the user cancels.
        Do
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                str = OpenFileDialog1.FileName
            Else
                Exit Sub
            End If

            ' Copying the active configuration onto itself is refused and the dialog opens again.
            If Path.GetFullPath(str) = Path.GetFullPath(My.Settings.MyTelleVoFolder & "\Configuration.dat") Then
                MessageBox.Show("To and From File and location can not be the same", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If System.IO.File.Exists(str) Then
                    ' The file must decrypt and parse before it may overwrite the active
                    ' configuration; an invalid one is refused and the dialog opens again.
                    Dim NewSetupCrossRefs As List(Of SetupCrossRef) = Nothing
                    Try
                        NewSetupCrossRefs = JsonConvert.DeserializeObject(Of List(Of SetupCrossRef))(DecryptString(My.Computer.FileSystem.ReadAllText(str), MasterPassPhrase))
                    Catch ex As Exception
                    End Try
                    If NewSetupCrossRefs Is Nothing Then
                        MessageBox.Show("The Configuration.dat file is invalid", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Continue Do
                    End If
                    ' Overwrites the active configuration, then reloads it so the new cross
                    ' references apply at once.
                    My.Computer.FileSystem.CopyFile(str, My.Settings.MyTelleVoFolder & "\Configuration.dat",
                                FileIO.UIOption.OnlyErrorDialogs,
                                FileIO.UICancelOption.DoNothing)
                    'ReLoad Configuration file
                    LoadConfigurationFile()
                    MessageBox.Show("New Configuration File Installed.", "Configuration Updated", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Do
                End If
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Bounds, size and state are saved for LoadWindowPosition at next start, and then the temp
    ''' folder is removed. Delete errors are ignored on close.
    ''' </summary>
    Private Sub FrmMain_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Save Form Position Size and State
        My.Settings.FrmMainPosition = Me.DesktopBounds
        My.Settings.FrmMainSize = Me.Size
        My.Settings.FrmMainState = Me.WindowState
        My.Settings.Save()

        'TempFolder contains the temporary folder where we unzip the datapack files
        'Delete the temp folder if it exists
        Try
            Directory.Delete(TempFolder, True)
        Catch ex As Exception
            'Ignore
        End Try

    End Sub

    Private Sub BtnOpenZentelorDataPack_Click(sender As Object, e As EventArgs) Handles BtnOpenZentelorDataPack.Click
        OpenZentelorDatapack()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ' Adds a entry into the Debug form and if the form is closed it reopens it.
    Private Sub WriteToDebugListBox(Message As String)
        ' Does nothing unless UserDebug is set. The debug form is reopened if the user closed it,
        ' so messages are not lost.
        If My.Settings.UserDebug Then
            If Application.OpenForms().OfType(Of FrmDebug).Any Then
                'FrmDebug is already open
            Else
                'FrmDebug is closed then reopen it
                FrmDebug.Show()
            End If

            FrmDebug.DebugListBox.Items.Add(Message)
        End If
    End Sub

    Private Sub DownloadsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadsToolStripMenuItem.Click
        ' Process.Start with a web address opens it in the shell's default browser.
        Dim pi As New ProcessStartInfo("https://www.zentelor.example/downloads")
        Process.Start(pi)

    End Sub

    Private Sub DownloadNewConfigurationFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadNewConfigurationFileToolStripMenuItem.Click
        ' The dialog is modal, so the reload runs only after it closes and picks up any file it
        ' saved.
        FrmDownloadNewConfig.ShowDialog()
        LoadConfigurationFile()
    End Sub
End Class
