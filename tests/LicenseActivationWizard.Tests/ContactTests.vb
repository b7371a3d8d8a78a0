' Tests of the contact page and of how contact details are kept between runs. Each test builds a
' fresh wizard with StartWizard, which removes the details saved under DEFAULT_REG_PATH unless it
' is passed False; the saved-details test depends on that, because its second wizard must read
' what the first one wrote. Next is pressed through ClickNext, which returns the text of every
' dialog it opened. A test passes when that list and the selected tab are as expected.
Imports Microsoft.Win32

Public Class ContactTests

    <Fact>
    Public Sub ContactPageRefusesToGoOnWhileAFieldIsEmpty()
        ' An empty containers list, so the ACT trial path runs without any dongle present.
        UseContainers()
        Using frm As frmLicenseActivationWizard = StartWizard()
            GoToContactPage(frm, False)
            Assert.Same(frm.tpgContactInfo, frm.tabMain.SelectedTab)
            FillContact(frm)
            ' All fields are filled first and then one is cleared, so the phone field is the only
            ' reason Next can refuse.
            frm.txtPhone.Text = ""
            ' Exactly one dialog is expected: the display name, a colon, then message 1549.
            Assert.Equal({VerConfig.DisplayName & ": " & GetMsg(1549)}, ClickNext(frm))
            Assert.Same(frm.tpgContactInfo, frm.tabMain.SelectedTab)
            ' Only the empty field is marked yellow; a filled field keeps its white background.
            Assert.Equal({Color.Yellow, Color.White}, {frm.txtPhone.BackColor, frm.txtFirstName.BackColor})
        End Using
    End Sub

    <Fact>
    Public Sub FreeMailAddressGoesOnWithTheRequestNoteHighlighted()
        UseContainers()
        Using frm As frmLicenseActivationWizard = StartWizard()
            GoToContactPage(frm, False)
            FillContact(frm, "ann.lee@gmail.com")
            ' An empty list means no dialog opened, so the address is accepted and not blocked.
            Assert.Empty(ClickNext(frm))
            Assert.Same(frm.tpgCreateLicenseRequest, frm.tabMain.SelectedTab)
            ' The address is flagged only by highlighting the note on the request page.
            Assert.Equal(Color.Yellow, frm.lblCreateLicenseRequestNote.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub DetailsSavedOnClosingAreFilledInAtTheNextStart()
        UseContainers()
        Using frm As frmLicenseActivationWizard = StartWizard()
            GoToFeatureSets(frm, False)
            ' The feature set and serial number are chosen before Close so they are saved along
            ' with the contact details.
            ChooseFeatureSet(frm, frm.rbStandardVersions, frm.cbStandardVersionFeatureSet, "003")
            frm.txtSerialNumber.Text = "S-42"
            ClickNext(frm)
            FillContact(frm)
            ' Close, not Finish, in this mode still keeps the details; StartTests shows that in
            ' contact-only mode Close discards an edit.
            frm.btnClose.PerformClick()
        End Using
        ' False keeps the registry key that the first wizard wrote.
        Using frm As frmLicenseActivationWizard = StartWizard(Nothing, False)
            GoToFeatureSets(frm, False)
            Assert.True(frm.rbStandardVersions.Checked)
            Assert.Equal({"003", "S-42", "Ann", "ann.lee@example.com", "276"},
                         {GetComboSelectedItemTag(frm.cbStandardVersionFeatureSet), frm.txtSerialNumber.Text, frm.txtFirstName.Text, frm.txtEmail.Text, GetComboSelectedItemTag(frm.cbCountry)})
        End Using
    End Sub

    <Fact>
    Public Sub EmailChecks()
        Using frm As frmLicenseActivationWizard = StartWizard()
            ' Each tuple holds an address, the expected result and the fragment expected back. The
            ' input "Info@" comes back as "info@", in lower case.
            For Each s In {("ann@gmail.com", False, "@gmail"), ("Info@example.com", False, "info@"), ("ann.lee@example.com", True, "")}
                ' Reflection writes a ByRef argument back into the array it was given, so the
                ' array is kept in a variable to read the fragment afterwards.
                Dim args As Object() = {s.Item1, ""}
                Assert.Equal(s.Item2, CallForm(frm, "UsingAcceptedEmail", args))
                ' The second argument is empty when the address is accepted.
                Assert.Equal(s.Item3, args(1))
            Next
        End Using
        Assert.True(IsValidEmailFormat("ann.lee@example.com"))
        Assert.False(IsValidEmailFormat("ann.lee@example"))
        Assert.False(IsValidEmailFormat("ann lee.example.com"))
    End Sub

    <Fact>
    Public Sub SavedDetailsCopyWithNestedSectionsAndZeroValues()
        EnsureStarted()
        ' False means no exception if the key is already gone.
        Registry.CurrentUser.DeleteSubKeyTree(DEFAULT_REG_PATH, False)
        WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "From\Contact\Phone\", "Count", 0)
        WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "From\Contact\Phone\", "Count", 7, True)
        CopyRegistrySection(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "From\", DEFAULT_REG_PATH & "To\")
        Using rk As RegistryKey = Registry.CurrentUser.OpenSubKey(DEFAULT_REG_PATH & "To\Contact\Phone")
            ' With ?. a missing To key yields Nothing, so the assertion fails instead of throwing.
            ' The copy must keep the nested Contact\Phone path and the zero value as a DWord.
            Assert.Equal({"0", RegistryValueKind.DWord.ToString}, {CStr(rk?.GetValue("Count")), rk?.GetValueKind("Count").ToString})
        End Using
    End Sub

End Class
