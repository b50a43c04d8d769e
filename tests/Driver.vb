
<Assembly: CollectionBehavior(DisableTestParallelization:=True, MaxParallelThreads:=1)>

''' <summary>
''' What the tests share: the Documents folder that the README's test command points HOME at, the
''' program's default forms and settings, a Configuration.dat made with the program's own
''' EncryptString, and a driver that answers the modal forms a handler opens.
''' </summary>
Friend Module Driver

    Friend ReadOnly Documents As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    Friend ReadOnly TelleVoFolder As String = Path.Combine(Documents, "TelleVo")
    Friend ReadOnly SetupFolder As String = Path.Combine(Documents, "iRacing", "setups")

    ' Read before any test saves the settings: after a Save, Mono reads a string setting that had
    ' not been read yet as "", and the start's If My.Settings.UpdateSettings would then throw.
    Private ReadOnly UpdateSettingsAtStart As String = Settings().UpdateSettings

    Friend Function Forms() As Global.TelleVo.My.MyProject.MyForms
        Return Global.TelleVo.My.MyProject.Forms
    End Function

    Friend Function Settings() As Global.TelleVo.My.MySettings
        Return Global.TelleVo.My.MySettings.Default
    End Function

    ''' <summary>A cross-reference list as the vendor hands it out: JSON encrypted with MasterPassPhrase.</summary>
    Friend Function ConfigurationText(ParamArray Cars() As String) As String
        Dim Json = "[" & String.Join(",", Cars.Select(Function(Car)
                                                          Dim Parts = Car.Split("|"c)
                                                          Return "{""CarAbbreviation"":""" & Parts(0) & """,""CarSetupFolder"":""" & Parts(1) & """,""UniqueKey"":""" & Parts(0) & " - " & Parts(1) & """}"
                                                      End Function)) & "]"
        Return EncryptString(Json, MasterPassPhrase)
    End Function

    Friend Function ReadConfiguration(File As String) As String
        Return DecryptString(IO.File.ReadAllText(File).Trim(), MasterPassPhrase)
    End Function

    ''' <summary>
    ''' A fresh start: the simulator's folders under Documents, a Configuration.dat with two NASCAR
    ''' folders, one AMG-GT4 folder and a FERRARI folder that does not exist, and the folder settings
    ''' blank so the start fills them.
    ''' </summary>
    Friend Sub FreshDocuments()
        For Each Folder In {"iRacing", "StintAnalyzer", "TelleVo"}
            If Directory.Exists(Path.Combine(Documents, Folder)) Then Directory.Delete(Path.Combine(Documents, Folder), True)
        Next
        For Each Folder In {"iRacing/setups/mercedesamggt4", "iRacing/setups/stockcars camaro", "iRacing/setups/stockcars mustang", "iRacing/replay", "iRacing/Telemetry", "StintAnalyzer", "TelleVo"}
            Directory.CreateDirectory(Path.Combine(Documents, Folder))
        Next
        File.WriteAllText(Path.Combine(TelleVoFolder, "Configuration.dat"),
                          ConfigurationText("AMG-GT4|mercedesamggt4", "NASCAR|stockcars camaro", "NASCAR|stockcars mustang", "FERRARI|ferrari296gt3"))
        With Settings()
            .MySetupFolder = ""
            .MyReplayFolder = ""
            .MyTelemetryFolder = ""
            .MyStintAnalyzerFolder = ""
            .MyTelleVoFolder = ""
            .UserDebug = False
        End With
    End Sub

    ''' <summary>Closes what a test left open and drops every default form, so the next test starts anew.</summary>
    Friend Sub CloseAll()
        For Each StillOpen In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            StillOpen.Close()
        Next
        For Each DefaultForm In GetType(Global.TelleVo.My.MyProject.MyForms).GetProperties()
            DefaultForm.SetValue(Forms(), Nothing)
        Next
    End Sub

    ''' <summary>Shows the main form as the program starts it, with a fresh Documents folder.</summary>
    Friend Function StartMain() As Global.TelleVo.FrmMain
        CloseAll()
        FreshDocuments()
        Dim Main = Forms().FrmMain
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>A zip under Documents holding the given "name=content" entries.</summary>
    Friend Function MakePack(Name As String, ParamArray Entries() As String) As String
        Dim Pack = Path.Combine(Documents, Name)
        If File.Exists(Pack) Then File.Delete(Pack)
        Using Archive = ZipFile.Open(Pack, ZipArchiveMode.Create)
            For Each Entry In Entries
                Dim Parts = Entry.Split("="c)
                Dim Item = Archive.CreateEntry(Parts(0))
                Using Writer As New StreamWriter(Item.Open())
                    Writer.Write(Parts(1))
                End Using
            Next
        End Using
        Return Pack
    End Function

    Friend Function PrivateField(Owner As Object, Name As String) As Object
        Return Owner.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Owner)
    End Function

#Region "Answering modal forms"

    ''' <summary>One answer: which open form it is for, and what a user does there.</summary>
    Friend Class Answer
        Public Matches As Func(Of Form, Boolean)
        Public Act As Action(Of Form)
    End Class

    ''' <summary>A message box: its text is recorded and the button with this text is clicked.</summary>
    Friend Function Box(ButtonText As String) As Answer
        Return New Answer With {
            .Matches = Function(Shown) Shown.GetType().Name = "MessageBoxForm",
            .Act = Sub(Shown)
                       Messages.Add(CStr(PrivateField(Shown, "msgbox_text")))
                       ClickButton(Shown, ButtonText)
                   End Sub}
    End Function

    ''' <summary>One of the program's own forms, once it is the one on top.</summary>
    Friend Function OnForm(Of T As Form)(Act As Action(Of T)) As Answer
        Return New Answer With {.Matches = Function(Shown) TypeOf Shown Is T, .Act = Sub(Shown) Act(DirectCast(Shown, T))}
    End Function

    ''' <summary>The form Mono shows for the file and folder dialogs.</summary>
    Private Function IsCommonDialog(Shown As Form) As Boolean
        Return Shown.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm"
    End Function

    ''' <summary>An open-file dialog: the path is typed into its file name box and Open is clicked.</summary>
    Friend Function PickFile(Dialog As FileDialog, FileName As String) As Answer
        Return New Answer With {
            .Matches = AddressOf IsCommonDialog,
            .Act = Sub(Shown)
                       Dim Fields = GetType(FileDialog)
                       DirectCast(Fields.GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), ComboBox).Text = FileName
                       DirectCast(Fields.GetField(If(FileName Is Nothing, "cancelButton", "openSaveButton"), BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), Button).PerformClick()
                   End Sub}
    End Function

    ''' <summary>The folder picker: OK on the folder it opened at.</summary>
    Friend Function PickFolder() As Answer
        Return New Answer With {.Matches = AddressOf IsCommonDialog, .Act = Sub(Shown) ClickButton(Shown, "OK")}
    End Function

    Friend Messages As New List(Of String)

    ''' <summary>
    ''' Runs Run on this thread. While it waits in a modal form, each answer in turn is given to the
    ''' form on top once it matches. Returns the texts of the message boxes answered.
    ''' </summary>
    Friend Function Drive(Run As Action, ParamArray Answers() As Answer) As List(Of String)
        Messages = New List(Of String)
        Dim NextAnswer = 0
        Dim Started = DateTime.Now
        Dim SeenOnTop As New HashSet(Of String)
        Dim Pending = False
        Dim Failures As New List(Of Exception)
        Using Tick As New Timer With {.Interval = 50}
            AddHandler Tick.Tick, Sub()
                                      Dim Top = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(Shown) Shown.Visible)
                                      If Top Is Nothing Then Return
                                      SeenOnTop.Add(Top.GetType().FullName)
                                      If Not Pending AndAlso NextAnswer < Answers.Length AndAlso Answers(NextAnswer).Matches(Top) Then
                                          ' Given from the message queue, not from this tick, so that a form it opens
                                          ' can be answered by the next tick.
                                          Dim Given = Answers(NextAnswer)
                                          NextAnswer += 1
                                          Pending = True
                                          Top.BeginInvoke(Sub()
                                                              Pending = False
                                                              Try
                                                                  Given.Act(Top)
                                                              Catch Failure As Exception
                                                                  Failures.Add(Failure)
                                                                  Top.Close()
                                                              End Try
                                                          End Sub)
                                      ElseIf (DateTime.Now - Started).TotalSeconds > 20 AndAlso Top.Modal Then
                                          Top.Close()
                                      End If
                                  End Sub
            Tick.Start()
            Run()
            Dim Waited = DateTime.Now
            While NextAnswer < Answers.Length AndAlso (DateTime.Now - Waited).TotalSeconds < 5
                Application.DoEvents()
            End While
        End Using
        If Failures.Any() Then Throw New Exception("an answer failed", Failures(0))
        Assert.True(NextAnswer = Answers.Length, "answered " & NextAnswer & " of " & Answers.Length & "; messages: " & String.Join(" / ", Messages) & "; forms: " & String.Join(", ", SeenOnTop))
        Return Messages
    End Function

    Friend Sub ClickButton(Shown As Control, ButtonText As String)
        Dim Found = AllControls(Shown).OfType(Of Button).First(Function(Candidate) Candidate.Text.Replace("&", "") = ButtonText)
        Found.PerformClick()
    End Sub

    Friend Function AllControls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(Child) {Child}.Concat(AllControls(Child)))
    End Function

#End Region

End Module
