''' <summary>
''' Tests the clipboard page of the wizard form within this process. JobSettings, or a test's own
''' config, is written to a fresh settings file, and StartWizard reads that file into the shared
''' SendEmailConfig before it shows frmEmailMapiOcx, so each test first fixes the settings and then
''' looks at the form. The tests check three things: step labels are numbered only for the rows
''' shown, each copy button puts its part on the clipboard, and Finish closes the form. The assembly
''' turns off parallel test runs, so one test never overlaps another's shared config or clipboard.
''' </summary>
Public Class ClipboardWizardTests

    ''' <summary>
    ''' A full wizard job with two To addresses, no Cc, a two-line body and one attachment. The
    ''' attachment is written to disk first, so its path is a real file for the file drop list.
    ''' </summary>
    Private Function JobSettings() As String
        Dim cfg As stSendEmailConfig = NewConfig()
        cfg.FormConfig = eSendEmailFormConfig.Wizard
        cfg.Title = "Support request"
        cfg.To1Email = "a@x"
        cfg.To2Email = "b@x"
        cfg.Subject = "Licence question"
        cfg.Body = "Hello," & vbCrLf & "please help."
        cfg.Attach1PathAndFilename = Path.Combine(TestFolder, "report.txt")
        Directory.CreateDirectory(TestFolder)
        File.WriteAllText(cfg.Attach1PathAndFilename, "report")
        Return WriteSettings(cfg)
    End Function

    <Fact>
    Public Sub OpensOnTheClipboardPageWithNumberedSteps()
        Using frm As frmEmailMapiOcx = StartWizard(JobSettings())
            ' The title is DisplayName, then ": ", then the job's Title.
            Assert.Equal(VerConfig.DisplayName & ": Support request", frm.Text)
            Assert.Same(frm.tpgOtherClientUsingClipboard, frm.TabControlAdv1.SelectedTab)
            ' With no Cc address, the Cc step and button are hidden and the numbering skips them:
            ' To is 1, Subject 2, Body 3 and Attachments 4.
            Assert.Equal("1.", frm.lblCopyToClipboardToRecipientsStep.Text)
            Assert.False(frm.lblCopyToClipboardCcRecipientsStep.Visible)
            Assert.False(frm.btnCopyToClipboardCcRecipients.Visible)
            Assert.Equal("2.", frm.lblCopyToClipboardSubjectStep.Text)
            Assert.Equal("3.", frm.lblCopyToClipboardMsgBodyStep.Text)
            Assert.Equal("4.", frm.lblCopyToClipboardAttachmentsStep.Text)
            Assert.True(frm.lblCopyToClipboardAttachmentsStep.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EachButtonCopiesItsPartAndConfirms()
        Using frm As frmEmailMapiOcx = StartWizard(JobSettings())
            ' To1 and To2 are joined with ";" and carry no names. The click shows exactly one
            ' dialog, and its text contains the button's own caption.
            Dim shown = DialogsShownDuring(Sub() frm.btnCopyToClipboardToRecipients.PerformClick())
            Assert.Equal("a@x;b@x", Clipboard.GetText())
            Assert.Single(shown)
            Assert.Contains(frm.btnCopyToClipboardToRecipients.Text, shown(0))

            DialogsShownDuring(Sub() frm.btnCopyToClipboardSubject.PerformClick())
            Assert.Equal("Licence question", Clipboard.GetText())
            DialogsShownDuring(Sub() frm.btnCopyToClipboardMsgBody.PerformClick())
            ' The body reaches the clipboard with its CRLF kept.
            Assert.Equal("Hello," & vbCrLf & "please help.", Clipboard.GetText())
            DialogsShownDuring(Sub() frm.btnCopyToClipboardAttachments.PerformClick())
            ' Attachments go on the clipboard as a file drop list, not as text.
            Assert.Equal({Path.Combine(TestFolder, "report.txt")}, Clipboard.GetFileDropList().Cast(Of String).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub FinishClosesWithOk()
        ' There is no Using block here because Finish itself disposes the form, as checked below.
        Dim frm As frmEmailMapiOcx = StartWizard(JobSettings())
        Assert.True(frm.btnFinish.Visible)
        frm.btnFinish.PerformClick()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub MissingSettingsFileOpensWithNoStepsAndNoError()
        Dim frm As frmEmailMapiOcx = Nothing
        ' frm is assigned inside the lambda, so any dialog raised while the form starts is
        ' counted. With the file missing, StartWizard parses an empty string, which leaves no
        ' Title for the caption and no row to number.
        Dim shown = DialogsShownDuring(Sub() frm = StartWizard(Path.Combine(TestFolder, "missing.xml")), mainFormType:=GetType(frmEmailMapiOcx))
        Using frm
            Assert.Empty(shown)
            Assert.Same(frm.tpgOtherClientUsingClipboard, frm.TabControlAdv1.SelectedTab)
            Assert.Equal(VerConfig.DisplayName, frm.Text)
            For Each lbl As Label In {frm.lblCopyToClipboardToRecipientsStep, frm.lblCopyToClipboardCcRecipientsStep, frm.lblCopyToClipboardSubjectStep, frm.lblCopyToClipboardMsgBodyStep, frm.lblCopyToClipboardAttachmentsStep}
                Assert.False(lbl.Visible)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub StepsAreNumberedWithoutGapsForTheRowsShown()
        ' Only Cc2 and Attach2 are set, so To and Subject rows are hidden and the steps run Cc 1,
        ' Attachments 2.
        Dim cfg As stSendEmailConfig = NewConfig()
        cfg.Cc2Email = "c@x"
        cfg.Attach2PathAndFilename = Path.Combine(TestFolder, "report.txt")
        Using frm As frmEmailMapiOcx = StartWizard(WriteSettings(cfg))
            Assert.False(frm.lblCopyToClipboardToRecipientsStep.Visible)
            Assert.Equal("1.", frm.lblCopyToClipboardCcRecipientsStep.Text)
            Assert.Equal("2.", frm.lblCopyToClipboardAttachmentsStep.Text)
            DialogsShownDuring(Sub() frm.btnCopyToClipboardCcRecipients.PerformClick())
            ' Cc1 is empty, so the copy holds only Cc2, with no separator.
            Assert.Equal("c@x", Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub TimedConfirmationClosesOnceAndStopsItsTimer()
        ' frmDialog is built directly here, so the start must run without StartWizard.
        EnsureStarted()
        Using f As New frmDialog
            ' The dialog must close itself with OK without a click, and its timer must be stopped
            ' afterwards.
            f.InitDialog("Support request", "Copied", eDialogButtons.OK, eDialogIcon.Information, False, "", False, True, False, 100)
            Assert.Equal(DialogResult.OK, f.ShowDialog())
            Assert.False(f.SplashTimer.Enabled)
        End Using
    End Sub

End Class
