' Tests of the request page: building the request and sending it out by clipboard, by file or by
' web form. GoToRequestPage fills the contact page and presses Next, but the page it reaches
' depends on the containers; an existing licence on the dongle leads to the new-or-upgrade page
' first. Each test checks the request text, the LicenseRequest.WibuCmRaC file written into the
' licence folder, and, for the dongle case, the log lines read by WaitForStubLog.
Imports Microsoft.Win32

Public Class RequestTests

    ''' <summary>
    ''' This is not always the request page; the test that uses LOCAL_DONGLE first lands on the
    ''' new-or-upgrade page.
    ''' </summary>
    Private Function GoToRequestPage(bDgl As Boolean) As frmLicenseActivationWizard
        Dim frm As frmLicenseActivationWizard = StartWizard()
        GoToContactPage(frm, bDgl)
        FillContact(frm)
        ClickNext(frm)
        Return frm
    End Function

    Private Function RequestCode() As String
        Return File.ReadAllText(ProgramFolders.LicenseLocation & "LicenseRequest.WibuCmRaC")
    End Function

    <Fact>
    Public Sub ActRequestMakesTheContainerFromTheTemplateAndGoesToTheClipboard()
        ' The containers file path is kept so the container added by the request can be checked
        ' afterwards.
        Dim sContainers As String = UseContainers()
        Using frm As frmLicenseActivationWizard = GoToRequestPage(False)
            Assert.Same(frm.tpgCreateLicenseRequest, frm.tabMain.SelectedTab)
            Assert.Contains(GetMsg(1531), DialogsShownDuring(Sub() frm.btnCopyToClipboard.PerformClick()).Single())
            ' Copying also adds an Activation container with mask 32767 to the containers file.
            Assert.Contains("kind=""Activation"" mask=""32767""", File.ReadAllText(sContainers))
            Assert.Contains("Container: activation container 32767-", RequestCode())
            Dim sText As String = Clipboard.GetText()
            ' ACT puts the machine name in brackets; the DGL request uses the dongle's mask-serial
            ' instead.
            Dim sSubject As String = "TRIAL License Activation Request [" & GetWindowsMachineName() & "]"
            Assert.StartsWith(GetMsg(1529) & " activation@vendor.example" & vbCrLf & GetMsg(1547) & " " & vbCrLf & vbCrLf & GetMsg(1548) & " ", sText)
            Assert.Contains(sSubject & vbCrLf & vbCrLf & vbCrLf & "----------------------------------------" & vbCrLf, sText)
            Assert.Contains("<FeatureSetId>004</FeatureSetId>", sText)
            Assert.Contains("<FirstName>Ann</FirstName>", sText)
            Assert.Contains("<Country>Germany</Country>", sText)
            Assert.Contains("<ActivationRequestCodeAll>", sText)
            ' Only DGL requests carry a DglSerial element.
            Assert.DoesNotContain("<DglSerial>", sText)
        End Using
    End Sub

    <Fact>
    Public Sub DongleRequestIsSavedToAFileWhoseFolderIsOpened()
        UseContainers(SECOND_LOCAL_DONGLE)
        ' The log is deleted so that WaitForStubLog returns only the lines written by this test.
        File.Delete(StubLog)
        Using frm As frmLicenseActivationWizard = GoToRequestPage(True)
            Assert.Same(frm.tpgCreateLicenseRequest, frm.tabMain.SelectedTab)
            Dim sFile As String = ProgramFolders.LicenseLocation & "Request\LicenseRequest.txt"
            ' The file is deleted so that its content must come from this click.
            File.Delete(sFile)
            Assert.Contains(GetMsg(1505) & vbCrLf & vbCrLf & sFile, DialogsShownDuring(Sub() frm.btnSaveToFile.PerformClick()).Single())
            Dim sText As String = File.ReadAllText(sFile)
            Assert.Contains("PRO License Activation Request [3-1234568]", sText)
            Assert.Contains("<DglSerial>3-1234568</DglSerial>", sText)
            Assert.Contains("Container: dongle 3-1234568 (local)", RequestCode())
            ' The folder opened is logged with forward slashes.
            Assert.Equal({"Explorer.exe: " & (ProgramFolders.LicenseLocation & "Request").Replace("\", "/")}, WaitForStubLog())
        End Using
    End Sub

    <Fact>
    Public Sub WebFormIsFilledInWithTheRequestsLineBreaksIntact()
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\EdgeUpdate\Clients\{F3017226-FE2A-4295-8BDF-00C3A9A7E4C5}").SetValue("pv", "120.0.0.0")
        UseContainers()
        Using frm As frmLicenseActivationWizard = GoToRequestPage(False)
            ' sWaitFor keeps collecting until the page text contains the request field.
            Dim sPage As String = DialogsShownDuring(Sub() frm.btnWebFormEmail.PerformClick(), sWaitFor:="license_request:").Single()
            For Each sField As String In {"sender_name: Ann Lee", "sender_email: ann.lee@example.com", "cc_email: " & vbCrLf, "business: Example Ltd",
                                          "license_description: SERVOsoft v4 ACT TRIAL License Activation Request [",
                                          "license_request: " & vbCrLf & "<FeatureSet>TRIAL</FeatureSet>" & vbCrLf & vbCrLf & "<FeatureSetId>004</FeatureSetId>" & vbCrLf,
                                          "https://www.licensing-vendor.example/servosoft/license_request.php"}
                Assert.Contains(sField, sPage)
            Next
            ' Line breaks reach the form as CRLF, never as a literal backslash-n.
            Assert.DoesNotContain("\n", sPage)
        End Using
    End Sub

    <Fact>
    Public Sub ExistingLicenceOnTheDongleIsOfferedAndTheRequestNamesIt()
        UseContainers(LOCAL_DONGLE)
        Using frm As frmLicenseActivationWizard = GoToRequestPage(True)
            Assert.Same(frm.tpgNewOrUpgrade, frm.tabMain.SelectedTab)
            Assert.True(frm.rbExistingLicense.Checked)
            ' The item text is "SN", the mask-serial, then the entry's second data item.
            Assert.Equal({"SN 3-1234567    PRO licence"}, frm.cbExistingLicenses.Items.Cast(Of String).ToArray())
            ClickNext(frm)
            Assert.Same(frm.tpgCreateLicenseRequest, frm.tabMain.SelectedTab)
            DialogsShownDuring(Sub() frm.btnCopyToClipboard.PerformClick())
            Assert.Contains("License Activation Request [3-1234567]", Clipboard.GetText())
            Assert.Contains("Container: dongle 3-1234567 (local)", RequestCode())
        End Using
    End Sub

End Class
