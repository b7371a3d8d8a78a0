Imports System.Reflection
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the wizard as its start does, in this process: the start once, then the settings file read
''' as the start reads its command line, then the main form shown.
''' </summary>
Friend Module Harness

    Public ReadOnly TestFolder As String = Path.Combine(Path.GetTempPath(), "LicenseActivationWizardTests")
    Public ReadOnly StubLog As String = Path.Combine(TestFolder, "stubs.log")
    Public ReadOnly StubBin As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "bin"))

    Private ReadOnly App As New Global.LicenseActivationWizard.My.MyApplication

    Private Sub CallStart(sName As String, args As Object())
        GetType(Global.LicenseActivationWizard.My.MyApplication).GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(App, args)
    End Sub

    ''' <summary>
    ''' The start (MyApplication.ProgramStartup), run once: it loads the language table, which a
    ''' second load in one process would refuse. The stand-ins of stubs/bin log to StubLog.
    ''' </summary>
    Public Sub EnsureStarted()
        If VerConfig.DisplayName = "" Then
            Directory.CreateDirectory(TestFolder)
            Environment.SetEnvironmentVariable("STUB_BIN_LOG", StubLog)
            Environment.SetEnvironmentVariable("PATH", StubBin & ":" & Environment.GetEnvironmentVariable("PATH"))
            CallStart("ProgramStartup", Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Writes sSettings (WizardConfig elements; Nothing: no settings file) as the settings file,
    ''' reads it as the start does and shows a new wizard. With bForgetSaved the details saved by
    ''' earlier wizards are removed first.
    ''' </summary>
    Public Function StartWizard(Optional sSettings As String = Nothing, Optional bForgetSaved As Boolean = True) As frmLicenseActivationWizard
        EnsureStarted()
        If bForgetSaved Then Registry.CurrentUser.DeleteSubKeyTree(DEFAULT_REG_PATH, False)
        Dim sFile As String = Path.Combine(TestFolder, "settings.xml")
        File.Delete(sFile)
        If sSettings IsNot Nothing Then File.WriteAllText(sFile, sSettings)
        CallStart("GetWizardConfigFromSettingsFile", {sFile})
        ProgramOptions.LangaugeID = 1033
        Dim frm As New frmLicenseActivationWizard
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' Containers for the licence runtime stand-in (see stubs/containers.example.xml): a dongle here
    ' with a licence of the product (its second data item describes it), a dongle here with the
    ' firm code but no licence yet, a dongle on a LAN server with a licence and one without, an
    ' activation container on a named server.
    Public Const LOCAL_DONGLE As String = "<Container kind='Dongle' mask='3' serial='1234567'><Entry firmCode='101600' productCode='203' featureMap='1'><Data>Customer 4711</Data><Data>PRO licence</Data></Entry></Container>"
    Public Const SECOND_LOCAL_DONGLE As String = "<Container kind='Dongle' mask='3' serial='1234568'><Firm code='101600' /></Container>"
    Public Const LAN_DONGLE As String = "<Container kind='Dongle' mask='3' serial='2345678' server='LICSRV01'><Entry firmCode='101600' productCode='203' featureMap='1' quantity='5' /></Container>"
    Public Const LAN_DONGLE_WITHOUT_LICENCE As String = "<Container kind='Dongle' mask='3' serial='2345679' server='LICSRV01' />"
    Public Const ACT_SERVER_CONTAINER As String = "<Container kind='Activation' mask='130' serial='1000321' server='ACTSRV01' productName='ACT network licence'><Entry firmCode='5000116' productCode='103' featureMap='1' quantity='3' /></Container>"

    ''' <summary>
    ''' Makes the licence runtime stand-in serve exactly these containers (a new containers file)
    ''' and puts the template files shipped beside the exe into the licence folder.
    ''' </summary>
    Public Function UseContainers(ParamArray containers As String()) As String
        EnsureStarted()
        Dim sFile As String = Path.Combine(TestFolder, "containers.xml")
        File.WriteAllText(sFile, "<Containers>" & String.Join("", containers) & "</Containers>")
        Environment.SetEnvironmentVariable("CODEMETER_CONTAINERS", sFile)
        For Each sTemplate As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "License"), "*.wbb")
            File.Copy(sTemplate, ProgramFolders.LicenseLocation & Path.GetFileName(sTemplate), True)
        Next
        Return sFile
    End Function

    ''' <summary>Next, with the dialogs it opens answered and returned.</summary>
    Public Function ClickNext(frm As frmLicenseActivationWizard, Optional answer As DialogResult = DialogResult.None) As List(Of String)
        Return DialogsShownDuring(Sub() frm.btnNext.PerformClick(), answer)
    End Function

    ''' <summary>From the welcome page through the licence type (DGL or ACT) to the feature sets.</summary>
    Public Sub GoToFeatureSets(frm As frmLicenseActivationWizard, bDgl As Boolean)
        ClickNext(frm)
        If bDgl Then frm.rbLicenseTypeDGL.Checked = True Else frm.rbLicenseTypeACT.Checked = True
        ClickNext(frm)
    End Sub

    ''' <summary>On to the contact page with an ACT trial, or a DGL PRO on the dongle of this machine.</summary>
    Public Sub GoToContactPage(frm As frmLicenseActivationWizard, bDgl As Boolean)
        GoToFeatureSets(frm, bDgl)
        If bDgl Then
            ChooseFeatureSet(frm, frm.rbStandardVersions, frm.cbStandardVersionFeatureSet, "001")
            ClickNext(frm)
        Else
            ChooseFeatureSet(frm, frm.rbTrialVersions, frm.cbTrialVersionFeatureSet, "004")
        End If
        ClickNext(frm)
    End Sub

    ''' <summary>Selects the feature set (its radio button and its combo's item with that tag).</summary>
    Public Sub ChooseFeatureSet(frm As frmLicenseActivationWizard, rb As RadioButton, cb As ComboBox, sFeatureSetId As String)
        rb.Checked = True
        SetComboSelectedItemGivenTag(cb, sFeatureSetId)
    End Sub

    ''' <summary>Fills every contact field; the country is Germany (276).</summary>
    Public Sub FillContact(frm As frmLicenseActivationWizard, Optional sEmail As String = "ann.lee@example.com")
        frm.cbSalutation.Text = "Ms."
        frm.txtFirstName.Text = "Ann"
        frm.txtLastName.Text = "Lee"
        frm.txtTitle.Text = "Engineer"
        frm.cbRole.SelectedIndex = 0
        frm.txtCompany.Text = "Example Ltd"
        frm.txtWebSite.Text = "www.example.com"
        frm.txtEmail.Text = sEmail
        frm.txtPhone.Text = "+1 555 0100"
        frm.txtAddress.Text = "1 Main Street"
        frm.txtCityStateProvince.Text = "Springfield"
        frm.txtZipPostalCode.Text = "12345"
        SetComboSelectedItemGivenTag(frm.cbCountry, "276")
    End Sub

    ''' <summary>The lines the stand-ins of stubs/bin wrote to StubLog, once there are any (5 s at most).</summary>
    Public Function WaitForStubLog() As String()
        For i As Integer = 1 To 50
            If File.Exists(StubLog) AndAlso File.ReadAllText(StubLog).EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return If(File.Exists(StubLog), File.ReadAllLines(StubLog), {})
    End Function

    ''' <summary>Calls one of the wizard's own private routines.</summary>
    Public Function CallForm(frm As frmLicenseActivationWizard, sName As String, ParamArray args As Object()) As Object
        Return GetType(frmLicenseActivationWizard).GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Function

End Module
