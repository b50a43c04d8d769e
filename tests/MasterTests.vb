''' <summary>
''' The master login, and the master configuration that stands behind it: these tests open the
''' editor as a successful login does and never set the master credentials.
''' </summary>
Public Class MasterTests
    Implements IDisposable

    ''' <summary>
    ''' This is the active cross-reference file that the master configuration loads and saves.
    ''' </summary>
    Private ReadOnly Active As String = Path.Combine(TelleVoFolder, "Configuration.dat")

    Public Sub New()
        CloseAll()
        FreshDocuments()
        Settings().MySetupFolder = SetupFolder
        ' porsche992cup is created under the setup folder, so adding PORSCHE passes the check that
        ' the folder exists.
        Directory.CreateDirectory(Path.Combine(SetupFolder, "porsche992cup"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>Types into the login window, then clicks Login, or Cancel.</summary>
    Private Function Login(UserName As String, Password As String, Optional RememberMe As Boolean = False, Optional Cancel As Boolean = False) As Answer
        ' Each Login answer fills all three fields before clicking. The login window stays open
        ' after a refusal, so several Login answers can follow each other in one Drive.
        Return OnForm(Of Global.TelleVo.FrmLogin)(Sub(Shown)
                                                      Shown.TxtUserName.Text = UserName
                                                      Shown.TxtPassword.Text = Password
                                                      Shown.ChkRememberMe.Checked = RememberMe
                                                      If Cancel Then Shown.BtnCancel.PerformClick() Else Shown.BtnLogin.PerformClick()
                                                  End Sub)
    End Function

    <Fact>
    Public Sub AWrongOrBlankLoginIsRefused()
        ' The login stays open after a refusal, for another try.
        Assert.Equal({"Invalid Username/Password", "Invalid Username/Password"},
                     Drive(Sub() Forms().FrmLogin.OpenFrmLogin(), Login("someone", "wrong"), Box("OK"), Login("", ""), Box("OK"), Login("", "", Cancel:=True)))
        ' Neither refusal may open the master configuration.
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(Shown) TypeOf Shown Is Global.TelleVo.FrmMasterConfig)
    End Sub

    <Fact>
    Public Sub RememberMeStoresThePairEncrypted()
        ' Cancel is clicked rather than Login, so the stored pair comes from ticking Remember me,
        ' not from a successful login.
        Drive(Sub() Forms().FrmLogin.OpenFrmLogin(), Login("someone", "secret", RememberMe:=True, Cancel:=True))

        Assert.True(Settings().RememberUserAndPassword)
        ' The stored name differs from the typed one, yet decrypting with MyPassPhrase gives back
        ' both typed values.
        Assert.NotEqual("someone", Settings().MyUserName)
        Assert.Equal("someone", DecryptString(Settings().MyUserName, MyPassPhrase))
        Assert.Equal("secret", DecryptString(Settings().MyPassword, MyPassPhrase))
    End Sub

    Private Function Grid(Shown As Global.TelleVo.FrmMasterConfig) As List(Of String)
        ' Each row's UniqueKey reads "abbreviation - folder", so the grid is compared by that key
        ' alone.
        Return Shown.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(Row) CStr(Row.Cells("UniqueKey").Value)).ToList()
    End Function

    Private Function AddCar(Abbreviation As String, Folder As String) As Answer
        Return OnForm(Of Global.TelleVo.FrmAddNewCar)(Sub(Shown)
                                                          Shown.TxtCarAbbreviation.Text = Abbreviation
                                                          Shown.TxtSetupFolder.Text = Folder
                                                          Shown.BtnSave.PerformClick()
                                                      End Sub)
    End Function

    <Fact>
    Public Sub TheMasterConfigurationAddsDeletesAndSavesCars()
        ' This collects the grid as it was first shown, before any change.
        Dim Shown As New List(Of String)
        Drive(Sub() Forms().FrmMasterConfig.OpenFrmMasterConfig(),
              OnForm(Of Global.TelleVo.FrmMasterConfig)(Sub(Master)
                                                            Shown.AddRange(Grid(Master))
                                                            Master.BtnAddNewCar.PerformClick()
                                                        End Sub),
              AddCar("PORSCHE", "porsche992cup"),
              OnForm(Of Global.TelleVo.FrmMasterConfig)(Sub(Master)
                                                            Assert.Contains("PORSCHE - porsche992cup", Grid(Master))
                                                            ' The row is looked up by its key, so the selection
                                                            ' does not depend on row order.
                                                            Dim Camaro = Grid(Master).IndexOf("NASCAR - stockcars camaro")
                                                            ' ClearSelection goes first, so only the camaro row
                                                            ' is selected when Delete runs.
                                                            Master.DataGridView1.ClearSelection()
                                                            Master.DataGridView1.Rows(Camaro).Selected = True
                                                            Master.DeleteCarToolStripMenuItem.PerformClick()
                                                            Assert.DoesNotContain("NASCAR - stockcars camaro", Grid(Master))
                                                            Master.BtnSave.PerformClick()
                                                        End Sub))

        ' Four rows were shown on opening, one per car in the Configuration.dat that
        ' FreshDocuments wrote.
        Assert.Equal(4, Shown.Count)
        Dim Saved = ReadConfiguration(Active)
        Assert.Contains("""UniqueKey"":""PORSCHE - porsche992cup""", Saved)
        Assert.DoesNotContain("stockcars camaro", Saved)
        ' The mustang entry shares NASCAR with the deleted row, yet it must survive: the delete
        ' goes by row, not by abbreviation.
        Assert.Contains("stockcars mustang", Saved)
    End Sub

    <Fact>
    Public Sub WithoutAConfigurationFileTheMasterStartsFromAnEmptyList()
        ' Without the file the grid starts empty. Cancel with no changes asks nothing, so no box
        ' is recorded.
        File.Delete(Active)

        Assert.Empty(Drive(Sub() Forms().FrmMasterConfig.OpenFrmMasterConfig(),
                           OnForm(Of Global.TelleVo.FrmMasterConfig)(Sub(Master) Master.BtnCancel.PerformClick())))
        ' Saving from the empty list must write a new Configuration.dat holding the added car.
        Drive(Sub() Forms().FrmMasterConfig.OpenFrmMasterConfig(),
              OnForm(Of Global.TelleVo.FrmMasterConfig)(Sub(Master) Master.BtnAddNewCar.PerformClick()),
              AddCar("PORSCHE", "porsche992cup"),
              OnForm(Of Global.TelleVo.FrmMasterConfig)(Sub(Master) Master.BtnSave.PerformClick()))

        Assert.Contains("""UniqueKey"":""PORSCHE - porsche992cup""", ReadConfiguration(Active))
    End Sub

    <Fact>
    Public Sub ClosingWithUnsavedChangesAsksFirst()
        Dim Before = File.ReadAllText(Active)

        ' The first Cancel is answered No, which keeps the window open for a second Cancel; that
        ' one is answered Yes and closes it. Both boxes must carry the same question, and the file
        ' must be left unchanged.
        Dim Asked = Drive(Sub() Forms().FrmMasterConfig.OpenFrmMasterConfig(),
                          OnForm(Of Global.TelleVo.FrmMasterConfig)(Sub(Master) Master.BtnAddNewCar.PerformClick()),
                          AddCar("PORSCHE", "porsche992cup"),
                          OnForm(Of Global.TelleVo.FrmMasterConfig)(Sub(Master) Master.BtnCancel.PerformClick()),
                          Box("No"),
                          OnForm(Of Global.TelleVo.FrmMasterConfig)(Sub(Master) Master.BtnCancel.PerformClick()),
                          Box("Yes"))

        Assert.Equal({"Are you sure you want to exit without saving changes?", "Are you sure you want to exit without saving changes?"}, Asked)
        Assert.Equal(Before, File.ReadAllText(Active))
    End Sub

    <Fact>
    Public Sub AddNewCarRefusesBlankMissingAndTakenFoldersButEditDoesNotClashWithItself()
        ' The list is that of Configuration.dat without the FERRARI entry, so every folder in it
        ' exists under the setup folder.
        Dim Cars = New List(Of SetupCrossRef) From {
            New SetupCrossRef With {.CarAbbreviation = "AMG-GT4", .CarSetupFolder = "mercedesamggt4", .UniqueKey = "AMG-GT4 - mercedesamggt4"},
            New SetupCrossRef With {.CarAbbreviation = "NASCAR", .CarSetupFolder = "stockcars camaro", .UniqueKey = "NASCAR - stockcars camaro"},
            New SetupCrossRef With {.CarAbbreviation = "NASCAR", .CarSetupFolder = "stockcars mustang", .UniqueKey = "NASCAR - stockcars mustang"}}

        ' The answers are given in the order the checks are expected to run: blank abbreviation,
        ' blank folder, a folder missing under the setup folder, then a folder already used by
        ' another car. A final Cancel closes the form.
        Dim Refusals = Drive(Sub() Forms().FrmAddNewCar.OpenFrmAddNewCar(Cars, Nothing, "Add"),
                             AddCar("", "porsche992cup"), Box("OK"),
                             AddCar("PORSCHE", ""), Box("OK"),
                             AddCar("PORSCHE", "no such folder"), Box("OK"),
                             AddCar("PORSCHE", "mercedesamggt4"), Box("OK"),
                             OnForm(Of Global.TelleVo.FrmAddNewCar)(Sub(Shown) Shown.BtnCancel.PerformClick()))

        Assert.Equal({"Invalid Car Abbreviation. Can not be blank.",
                      "Car Setup Folder can not be blank.",
                      "Car Setup Folder does not exist.",
                      "This Setup Folder has already been setup under car abbrev AMG-GT4. Either Delete the duplicate or change the Setup Folder."}, Refusals)

        Dim Edited As SetupCrossRef = Nothing
        ' Editing Cars(0) with its own values must not clash with itself. No box is shown, and the
        ' returned entry's key is rebuilt from the two fields.
        Assert.Empty(Drive(Sub() Edited = Forms().FrmAddNewCar.OpenFrmAddNewCar(Cars, Cars(0), "Edit"), AddCar("AMG-GT4", "mercedesamggt4")))
        Assert.Equal("AMG-GT4 - mercedesamggt4", Edited.UniqueKey)

        ' The editor hands over a copy of the row, and another entry shares its abbreviation.
        Dim Camaro As New SetupCrossRef With {.CarAbbreviation = "NASCAR", .CarSetupFolder = "stockcars camaro", .UniqueKey = "NASCAR - stockcars camaro"}
        ' Camaro is a separate object with the same values as Cars(1). Editing it to mustang's
        ' folder must still clash with Cars(2), naming NASCAR.
        Assert.Equal({"This Setup Folder has already been setup under car abbrev NASCAR. Either Delete the duplicate or change the Setup Folder."},
                     Drive(Sub() Forms().FrmAddNewCar.OpenFrmAddNewCar(Cars, Camaro, "Edit"), AddCar("NASCAR", "stockcars mustang"), Box("OK"),
                           OnForm(Of Global.TelleVo.FrmAddNewCar)(Sub(Shown) Shown.BtnCancel.PerformClick())))
    End Sub
End Class
