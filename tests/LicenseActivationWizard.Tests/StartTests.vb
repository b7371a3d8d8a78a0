''' <summary>
''' Tests of how the wizard opens and closes: the welcome page and language change, Previous with
''' and without a main program, contact-only mode, and shortening of tab titles. The settings passed
''' to StartWizard select the mode and the main program path. Tests that check saved details start
''' the later wizards with False, so they see what the earlier ones kept.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Points the main program setting at MainProgram.exe in StubBin.
    ''' </summary>
    Private ReadOnly MainProgram As String = "<SERVOsoftExePathAndFilename>" & Path.Combine(StubBin, "MainProgram.exe") & "</SERVOsoftExePathAndFilename>"

    <Fact>
    Public Sub WelcomePageOpensAndAnotherLanguageRelabelsTheWizard()
        Using frm As frmLicenseActivationWizard = StartWizard()
            Assert.Same(frm.tpgWelcome, frm.tabMain.SelectedTab)
            Assert.Equal(8, frm.cbLanguage.Items.Count)
            Dim sEnglish As String() = {frm.lblWelcomeTitle.Text, frm.rbLicenseTypeACT.Text, frm.lblContactInfoTitle.Text}
            ' Choosing tag 1031 changes ProgramOptions.LangaugeID at once and relabels the open
            ' form.
            SetComboSelectedItemGivenTag(frm.cbLanguage, "1031")
            Assert.Equal(1031, ProgramOptions.LangaugeID)
            Assert.Equal({GetMsg(1554), GetMsg(1596, GetLicenseControlTextGivenProductId("01", False)), GetMsg(1578)},
                         {frm.lblWelcomeTitle.Text, frm.rbLicenseTypeACT.Text, frm.lblContactInfoTitle.Text})
            ' The texts must really change, not just match GetMsg.
            Assert.NotEqual(sEnglish(0), frm.lblWelcomeTitle.Text)
            Assert.NotEqual(sEnglish(2), frm.lblContactInfoTitle.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PreviousStartsTheMainProgramAndClosesTheWizard()
        File.Delete(StubLog)
        ' No Using block, because Previous disposes the form itself.
        Dim frm As frmLicenseActivationWizard = StartWizard(MainProgram)
        Assert.True(frm.btnPrev.Enabled)
        frm.btnPrev.PerformClick()
        Assert.True(frm.IsDisposed)
        ' The log line shows an empty argument list.
        Assert.Equal({"MainProgram.exe started: "}, WaitForStubLog())
    End Sub

    <Fact>
    Public Sub PreviousIsDisabledWithoutTheMainProgramOrWhenUpgrading()
        ' No settings, a missing exe, and the upgrade flag each disable Previous.
        For Each sSettings As String In {Nothing, MainProgram.Replace("MainProgram.exe", "Missing.exe"), MainProgram & "<bUpgradeLicense>1</bUpgradeLicense>"}
            Using frm As frmLicenseActivationWizard = StartWizard(sSettings)
                Assert.False(frm.btnPrev.Enabled)
                Assert.True(frm.btnNext.Enabled)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub ContactDetailsOnlyOpensOnTheContactPageFinishSavesCloseDiscards()
        ' Mode 1 opens straight on the contact page.
        Using frm As frmLicenseActivationWizard = StartWizard("<Mode>1</Mode>")
            Assert.Same(frm.tpgContactInfo, frm.tabMain.SelectedTab)
            Assert.Equal({True, True, False, False}, {frm.btnFinish.Visible, frm.btnClose.Visible, frm.btnNext.Visible, frm.btnPrev.Visible})
            FillContact(frm)
            frm.btnFinish.PerformClick()
        End Using
        Using frm As frmLicenseActivationWizard = StartWizard("<Mode>1</Mode>", False)
            Assert.Equal({"Ann", "276"}, {frm.txtFirstName.Text, GetComboSelectedItemTag(frm.cbCountry)})
            frm.txtFirstName.Text = "Bea"
            ' Close discards the change, so "Ann" saved by Finish remains.
            frm.btnClose.PerformClick()
        End Using
        Using frm As frmLicenseActivationWizard = StartWizard("<Mode>1</Mode>", False)
            Assert.Equal("Ann", frm.txtFirstName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TooLongTabTitleIsShortenedOnceAndKeepsItsTooltip()
        ' A width of 80 is too narrow for the title, which forces it to be shortened.
        Dim tabs As New Syncfusion.Windows.Forms.Tools.TabControlAdv With {.ItemSize = New Size(80, 20)}
        Dim tpg As New Syncfusion.Windows.Forms.Tools.TabPageAdv With {.Text = "Licence location and network"}
        tabs.Controls.Add(tpg)
        DecreaseTabFontSizeForLongerText(tabs, True)
        Dim sShortened As String = tpg.Text
        ' A second call must not shorten the text again; the tooltip keeps the full title.
        DecreaseTabFontSizeForLongerText(tabs, True)
        Assert.Equal({sShortened, "Licence location and network"}, {tpg.Text, tpg.ToolTipText})
        Assert.EndsWith("..", sShortened)
        tabs.Dispose()
    End Sub

End Class
