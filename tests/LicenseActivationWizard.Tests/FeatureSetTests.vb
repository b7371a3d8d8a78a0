''' <summary>
''' Tests of the feature set page: which lists are offered for ACT and DGL, which page Next leads to
''' for each feature set, and when Next refuses. Most tests reach the page with GoToFeatureSets and
''' then select a radio button and a combo item by tag with ChooseFeatureSet. Refusals are checked
''' as the single dialog text returned by ClickNext, with the tab left unchanged.
''' </summary>
Public Class FeatureSetTests

    ''' <summary>
    ''' GetItemText applies the combo's display member, so items bound from a DataTable read as
    ''' their names rather than as row objects.
    ''' </summary>
    Private Function Items(cb As ComboBox) As String()
        Return cb.Items.Cast(Of Object).Select(Function(x) cb.GetItemText(x)).ToArray()
    End Function

    <Fact>
    Public Sub ActOffersEveryFeatureSetList()
        Using frm As frmLicenseActivationWizard = StartWizard()
            GoToFeatureSets(frm, False)
            Assert.Same(frm.tpgFeatureSet, frm.tabMain.SelectedTab)
            ' On ACT the trial list is the one selected at first.
            Assert.True(frm.rbTrialVersions.Checked)
            Assert.Equal({"TRIAL"}, Items(frm.cbTrialVersionFeatureSet))
            Assert.Equal({"EDUCATION"}, Items(frm.cbEducationVersionFeatureSet))
            Assert.Equal({"LITE", "ADVANCED", "PRO"}, Items(frm.cbStandardVersionFeatureSet))
            Assert.Equal({"CONTOSO", "LITWARE", "QUADAVIA", "QUADAVIA PRO", "CALVODOR", "FABRIKAM", "MELVANEX", "GARVEREX", "TAILSPIN", "VALROLOR", "NORTHWIND", "ALNOMEX"},
                         Items(frm.cbManufacturerVersionFeatureSet))
            Assert.True(frm.rbEducationVersions.Visible AndAlso frm.rbManufacturerVersions.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DglForcesTheStandardVersions()
        Using frm As frmLicenseActivationWizard = StartWizard()
            ' DGL hides the other three radio buttons and leaves only two entries in the standard
            ' list.
            GoToFeatureSets(frm, True)
            Assert.True(frm.rbStandardVersions.Checked)
            Assert.Equal({False, False, False}, {frm.rbTrialVersions.Visible, frm.rbEducationVersions.Visible, frm.rbManufacturerVersions.Visible})
            Assert.Equal({"ADVANCED", "PRO"}, Items(frm.cbStandardVersionFeatureSet))
        End Using
    End Sub

    <Fact>
    Public Sub SavedTrialComesBackCheckedButADongleStillNeedsAStandardVersion()
        Using frm As frmLicenseActivationWizard = StartWizard()
            GoToFeatureSets(frm, False)
            ' The trial feature set is saved on Close for the next two wizards, which keep the
            ' saved details.
            ChooseFeatureSet(frm, frm.rbTrialVersions, frm.cbTrialVersionFeatureSet, "004")
            frm.btnClose.PerformClick()
        End Using
        Using frm As frmLicenseActivationWizard = StartWizard(Nothing, False)
            GoToFeatureSets(frm, False)
            Assert.True(frm.rbTrialVersions.Checked)
        End Using
        Using frm As frmLicenseActivationWizard = StartWizard(Nothing, False)
            GoToFeatureSets(frm, True)
            ' DGL overrides the saved trial choice, so the standard list has no item selected and
            ' Next gives the same message 1587 as NoFeatureSetStops.
            Assert.True(frm.rbStandardVersions.Checked)
            Assert.Equal({VerConfig.DisplayName & ": " & GetMsg(1587)}, ClickNext(frm))
        End Using
    End Sub

    <Fact>
    Public Sub AdvancedAndProGoToTheLicenceLocationTheOthersToTheContactPage()
        Using frm As frmLicenseActivationWizard = StartWizard()
            GoToFeatureSets(frm, False)
            ' Tuples: radio button, combo, feature set id and the page that Next should open.
            For Each c In {(frm.rbStandardVersions, frm.cbStandardVersionFeatureSet, "002", frm.tpgLicenseLocation),
                           (frm.rbStandardVersions, frm.cbStandardVersionFeatureSet, "001", frm.tpgLicenseLocation),
                           (frm.rbStandardVersions, frm.cbStandardVersionFeatureSet, "003", frm.tpgContactInfo),
                           (frm.rbTrialVersions, frm.cbTrialVersionFeatureSet, "004", frm.tpgContactInfo),
                           (frm.rbEducationVersions, frm.cbEducationVersionFeatureSet, "007", frm.tpgContactInfo),
                           (frm.rbManufacturerVersions, frm.cbManufacturerVersionFeatureSet, "107", frm.tpgContactInfo)}
                ChooseFeatureSet(frm, c.Item1, c.Item2, c.Item3)
                Assert.Empty(ClickNext(frm))
                Assert.Same(c.Item4, frm.tabMain.SelectedTab)
                ' Previous returns to the feature set page, so each case starts from the same
                ' page.
                frm.btnPrev.PerformClick()
                Assert.Same(frm.tpgFeatureSet, frm.tabMain.SelectedTab)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub NoFeatureSetStops()
        Using frm As frmLicenseActivationWizard = StartWizard()
            GoToFeatureSets(frm, False)
            ' The radio button is checked but no combo item is chosen.
            frm.rbStandardVersions.Checked = True
            Assert.Equal({VerConfig.DisplayName & ": " & GetMsg(1587)}, ClickNext(frm))
            Assert.Same(frm.tpgFeatureSet, frm.tabMain.SelectedTab)
        End Using
    End Sub

    <Fact>
    Public Sub SerialNumberThatBreaksItsFeatureSetsRuleStops()
        Using frm As frmLicenseActivationWizard = StartWizard()
            GoToFeatureSets(frm, False)
            ChooseFeatureSet(frm, frm.rbManufacturerVersions, frm.cbManufacturerVersionFeatureSet, "106")
            ' Feature set 106 shows the serial number box, which the ACT trial path leaves out of
            ' its check.
            Assert.True(frm.txtSerialNumber.Visible)
            frm.txtSerialNumber.Text = "12345"
            ' Messages 1585 and 1586 appear in one dialog, separated by two newlines.
            Assert.Equal({VerConfig.DisplayName & ": " & GetMsg(1585) & vbNewLine & vbNewLine & GetMsg(1586)}, ClickNext(frm))
            Assert.Same(frm.tpgFeatureSet, frm.tabMain.SelectedTab)
        End Using
    End Sub

    <Fact>
    Public Sub FeatureSetNotPermittedForThisVersionGoesOnOnlyWithYes()
        Using frm As frmLicenseActivationWizard = StartWizard()
            GoToFeatureSets(frm, False)
            ' No list offers such a feature set; one is added to the manufacturer list.
            Dim tbl As New DataTable
            AddToTableList(tbl, "117", GetFeatureSetNameGivenId("117"))
            ' Id is bound as the tag that ChooseFeatureSet matches, and Name as the shown text.
            LoadComboBoxListFromDataTable(tbl, "Id", "Name", frm.cbManufacturerVersionFeatureSet)
            ChooseFeatureSet(frm, frm.rbManufacturerVersions, frm.cbManufacturerVersionFeatureSet, "117")
            ' No and Cancel both keep the feature set page open; only Yes moves on to the contact
            ' page.
            For Each answer As DialogResult In {DialogResult.No, DialogResult.Cancel, DialogResult.Yes}
                Dim shown As List(Of String) = ClickNext(frm, answer)
                ' The same single question appears each time, so each answer is tested from the
                ' same state.
                Assert.Contains(GetMsg(1512, "AVANS EDU", "4"), shown.Single())
                Assert.Same(If(answer = DialogResult.Yes, frm.tpgContactInfo, frm.tpgFeatureSet), frm.tabMain.SelectedTab)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SerialNumberRules()
        ' An empty serial passes for 001 but fails for 119, so whether a serial is needed depends
        ' on the feature set.
        Assert.True(SerialNumberOkGivenFeatureSet("", "001"))
        ' The lower-case serial is accepted for 106, so that comparison ignores case.
        Assert.True(SerialNumberOkGivenFeatureSet(LCase(SELDELIO_PV_SERIAL), "106"))
        Assert.False(SerialNumberOkGivenFeatureSet(QUADAVIA_PV_SERIAL, "106"))
        Assert.False(SerialNumberOkGivenFeatureSet("", "119"))
        ' For 120, a second group that is too short and a different prefix are both rejected.
        Assert.False(SerialNumberOkGivenFeatureSet(QUADAVIA_PRO_SERIAL_PREFIX & "-1234-12345-12345", "120"))
        Assert.False(SerialNumberOkGivenFeatureSet("XXPRO-12345-12345-12345", "120"))
    End Sub

End Class
