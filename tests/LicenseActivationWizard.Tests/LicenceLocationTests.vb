''' <summary>
''' Tests of the licence location page for ACT and DGL. GoToLicenceLocation opens it with standard
''' feature set 001. UseContainers is called again while the page is open, so that the next Next or
''' Test press sees the new set of containers. Each test checks the dialog text or the found-label
''' text and colour, and whether the wizard moves on to the contact page.
''' </summary>
Public Class LicenceLocationTests

    ''' <summary>
    ''' Asserts the page before returning, so a later failure cannot come from arriving on a
    ''' different page. The caller disposes the form.
    ''' </summary>
    Private Function GoToLicenceLocation(bDgl As Boolean) As frmLicenseActivationWizard
        Dim frm As frmLicenseActivationWizard = StartWizard()
        GoToFeatureSets(frm, bDgl)
        ChooseFeatureSet(frm, frm.rbStandardVersions, frm.cbStandardVersionFeatureSet, "001")
        ClickNext(frm)
        Assert.Same(frm.tpgLicenseLocation, frm.tabMain.SelectedTab)
        Return frm
    End Function

    <Fact>
    Public Sub ActOnThisMachineOrOnANamedServerThatIsFound()
        UseContainers(ACT_SERVER_CONTAINER)
        Using frm As frmLicenseActivationWizard = GoToLicenceLocation(False)
            ' The default location on this machine goes on without asking for a server name.
            Assert.Empty(ClickNext(frm))
            Assert.Same(frm.tpgContactInfo, frm.tabMain.SelectedTab)
            frm.btnPrev.PerformClick()
            frm.cbActLocation.SelectedIndex = 1
            frm.txtActServerName.Text = "NOSUCHSRV"
            ' An unknown server name gives message 1250 with that name, and the page stays open.
            Assert.Equal({VerConfig.DisplayName & ": " & GetMsg(1250, "NOSUCHSRV")}, ClickNext(frm))
            Assert.Same(frm.tpgLicenseLocation, frm.tabMain.SelectedTab)
            frm.txtActServerName.Text = "ACTSRV01"
            frm.btnLicenseLocationTestAct.PerformClick()
            ' The Test button fills the label with message 1249, the server name and message 3737,
            ' and turns it green.
            Assert.Equal(GetMsg(1249) & ": ACTSRV01 (" & GetMsg(3737) & ")", frm.lblActServerNameFound.Text)
            Assert.Equal(Color.Green, frm.lblActServerNameFound.BackColor)
            Assert.Empty(ClickNext(frm))
            Assert.Same(frm.tpgContactInfo, frm.tabMain.SelectedTab)
        End Using
    End Sub

    <Fact>
    Public Sub DglOnThisMachineTakesOnlyASingleDongle()
        UseContainers(LOCAL_DONGLE)
        Using frm As frmLicenseActivationWizard = GoToLicenceLocation(True)
            ' The label is already filled on arrival, using the mask-serial form "3-1234567" and
            ' message 3738.
            Assert.Equal(GetMsg(1249) & ": 3-1234567 (" & GetMsg(3738) & ")", frm.lblDglSnFound.Text)
            Assert.Equal(Color.Green, frm.lblDglSnFound.BackColor)
            UseContainers()
            ' With no dongle left, Next re-reads the containers and refuses with message 1553.
            Assert.Equal({VerConfig.DisplayName & ": " & GetMsg(1553)}, ClickNext(frm))
            UseContainers(LOCAL_DONGLE, SECOND_LOCAL_DONGLE)
            ' With two local dongles, message 1556 gives the count and then one bullet line per
            ' mask-serial, followed by message 1557.
            Assert.Equal({VerConfig.DisplayName & ": " & GetMsg(1556, "2") & vbCrLf & vbCrLf & " •  3-1234567" & vbCrLf & " •  3-1234568" & vbCrLf & vbCrLf & GetMsg(1557)}, ClickNext(frm))
            frm.btnLicenseLocationTestDgl.PerformClick()
            ' The Test button puts the same text in the label and turns it red.
            Assert.Equal({GetMsg(1556, "2") & vbCrLf & vbCrLf & " •  3-1234567" & vbCrLf & " •  3-1234568" & vbCrLf & vbCrLf & GetMsg(1557), Color.Red.Name}, {frm.lblDglSnFound.Text, frm.lblDglSnFound.BackColor.Name})
            Assert.Same(frm.tpgLicenseLocation, frm.tabMain.SelectedTab)
            UseContainers(LOCAL_DONGLE)
            Assert.Empty(ClickNext(frm))
            Assert.Same(frm.tpgContactInfo, frm.tabMain.SelectedTab)
        End Using
    End Sub

    <Fact>
    Public Sub DglSearchedOnTheLanBySerialNumber()
        UseContainers(LAN_DONGLE, LAN_DONGLE_WITHOUT_LICENCE)
        Using frm As frmLicenseActivationWizard = GoToLicenceLocation(True)
            frm.cbDglLocation.SelectedIndex = 1
            ' The field's caption plus a space begins the serial-number messages.
            Dim sCaption As String = frm.lblNetworkSearchDglSN.Text & " "
            frm.mebNetworkSearchDglSN.Text = "3-23"
            ' An incomplete masked entry is reported with the mask's remaining places shown as #.
            Assert.Equal({VerConfig.DisplayName & ": " & GetMsg(1519, sCaption & "3-23#####")}, ClickNext(frm))
            frm.mebNetworkSearchDglSN.Text = "3-9999999"
            Assert.Equal({VerConfig.DisplayName & ": " & sCaption & "3-9999999 " & GetMsg(1210)}, ClickNext(frm))
            frm.mebNetworkSearchDglSN.Text = "3-2345679"
            ' A LAN dongle without the licence is refused.
            Assert.EndsWith("The very first license request must be made using a local USB port.", ClickNext(frm).Single())
            Assert.Same(frm.tpgLicenseLocation, frm.tabMain.SelectedTab)
            frm.mebNetworkSearchDglSN.Text = "3-2345678"
            frm.btnLicenseLocationTestDgl.PerformClick()
            ' A LAN dongle found by its serial shows message 3737, as the ACT server does.
            Assert.Equal(GetMsg(1249) & ": 3-2345678 (" & GetMsg(3737) & ")", frm.lblDglSnFound.Text)
            Assert.Empty(ClickNext(frm))
            Assert.Same(frm.tpgContactInfo, frm.tabMain.SelectedTab)
        End Using
    End Sub

End Class
