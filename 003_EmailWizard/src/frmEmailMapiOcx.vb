''' <summary>
''' Runs a small wizard that helps the user send a prepared email whose recipients, subject, body
''' and attachments all come from the shared SendEmailConfig settings. On load it takes one of two
''' paths. In NoWizard mode the form stays hidden, tries the default mail client once, runs the
''' fallback error handling if that fails, and then ends the program. Otherwise it opens straight on
''' the Clipboard page, hiding and renumbering the steps for empty fields. From there each copy
''' button puts one part of the email on the Clipboard. The Previous and Next handlers move between
''' tab pages, and SetPrevNextEnabledCloseFinishVisible must run after every page change so the
''' navigation buttons match the current page.
''' </summary>
Public Class frmEmailMapiOcx

#Region "frmEmailMapiOcx"
    Private Const MAPI_ORIG As Integer = 0&
    Private Const MAPI_TO As Integer = 1&
    Private Const MAPI_CC As Integer = 2&
    Private Const MAPI_BCC As Integer = 3&
    Private Const bDEFAULT_EMAIL_CLIENT_ENABLED As Boolean = False              'No longer allow use of Default Email Client item in drop down option list.
    Public frmHelp As New Form

    ''' <summary>
    ''' F1 reaches this handler from any focused control because the form's KeyPreview is True, so
    ''' the form sees key presses before its child controls do.
    ''' </summary>
    Private Sub frmEmailMapiOcx_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If (e.KeyCode = Keys.F1) Then
                ShowHelpTopic(eHelpTopicId.Introduction, True)
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub frmEmailMapiOcx_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            LocalizeForm(Me, Nothing)

            SetHelpFile(HelpProvider1, ProgramFolders.AppLocation, ProgramOptions.LangaugeID)
            ' The caption is the display name, with ": " and the configured title added only when
            ' a title is set; for example, name "App" and title "Report" give "App: Report".
            Me.Text = VerConfig.DisplayName
            If SendEmailConfig.Title <> "" Then
                Me.Text &= ": " & SendEmailConfig.Title
            End If

            ' Exit Sub below still runs the Finally block, which ends the program in NoWizard mode
            ' whether the email was created, failed, or threw.
            If SendEmailConfig.FormConfig = modEmailWizard_Shared.eSendEmailFormConfig.NoWizard Then
                'Don't show this form.  Just create the new email and error handle.
                Me.Hide()
                If CreateNewEmailUsingDefaultClient() = False Then
                    ContinueWithAdditionalErrorHandling()
                End If
                Exit Sub
            Else
                'Set default options
                rbOtherClientUsingClipboard.Checked = True
                ' With Previous and Next hidden, the dialog opens on the Clipboard page and stays
                ' there, and only Finish remains to close it.
                btnPrev.Visible = False
                btnNext.Visible = False
                ' Finish gets its caption from the localized message table, and Close is hidden
                ' once this page is treated as the end of the form.
                btnFinish.Text = GetMsg(1077, "", "", eGetMsgForceCase.None, -1, False)
                With TabControlAdv1
                    .SelectedIndex = .TabPages.IndexOf(tpgOtherClientUsingClipboard)
                End With

                'Setup and customize the Clipboard Wizard steps based on SendEmailConfig.
                Dim iStepNum As Integer = 0
                With SendEmailConfig
                    ' iStepNum is passed ByRef and increases only for rows that stay visible, so
                    ' the shown steps are numbered without gaps; with no CC addresses and no
                    ' attachments, To is 1, Subject is 2, Body is 3, and the other two rows are
                    ' hidden.
                    ClipboardWizardShowHideRow(iStepNum, lblCopyToClipboardToRecipientsStep, (.To1Email <> "" OrElse .To2Email <> ""))
                    ClipboardWizardShowHideRow(iStepNum, lblCopyToClipboardCcRecipientsStep, (.Cc1Email <> "" OrElse .Cc2Email <> ""))
                    ClipboardWizardShowHideRow(iStepNum, lblCopyToClipboardSubjectStep, (.Subject <> ""))
                    ClipboardWizardShowHideRow(iStepNum, lblCopyToClipboardMsgBodyStep, (.Body <> ""))
                    ClipboardWizardShowHideRow(iStepNum, lblCopyToClipboardAttachmentsStep, (.Attach1PathAndFilename <> "" OrElse .Attach2PathAndFilename <> ""))
                End With

                'Good to go. Set other controls, resize the form, and show it.
                SetPrevNextEnabledCloseFinishVisible()
                ' Hiding the tab strip leaves the pages switchable only through code, so the user
                ' moves through them only as wizard steps.
                Call TabControlHideTabs(TabControlAdv1)
                ' The form is sized from tlpMain while that panel is still auto-sizing to its
                ' contents, and only then docked to fill the form; if the dock came first, its
                ' size would follow the form instead.
                Me.Size = tlpMain.Size

                tlpMain.Dock = DockStyle.Fill
                ' Centering comes after the resize so the final size is used.
                CenterToParent()
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
            ' This runs after exceptions as well as after the early Exit Sub, so NoWizard mode
            ' never leaves a hidden form running.
            If SendEmailConfig.FormConfig = modEmailWizard_Shared.eSendEmailFormConfig.NoWizard Then
                EndProgramAbruptly()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' StepNum is a running counter shared by consecutive calls, and a hidden row leaves it
    ''' unchanged. The row holding the label is shown or hidden on every call, so a row can also be
    ''' made visible again.
    ''' </summary>
    Private Sub ClipboardWizardShowHideRow(ByRef StepNum As Integer, ByRef lblStepNum As Label, bVisible As Boolean)
        Try
            If bVisible Then
                StepNum += 1
                lblStepNum.Text = StepNum & "."
            End If

            TableLayoutPanelShowHideRowGivenControl(tlpOtherClientUsingClipboardBody, lblStepNum, bVisible)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub


    ''' <summary>
    ''' On the Default Client page, a failed or throwing attempt leads to the same fallback handling
    ''' that NoWizard mode uses.
    ''' </summary>
    Private Sub btnCreateEmail_Click(sender As Object, e As EventArgs) Handles btnCreateEmail.Click
        Try
            If CreateNewEmailUsingDefaultClient() = False Then
                ContinueWithAdditionalErrorHandling()
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Every non-empty configured message is shown first. Then at most one helper opens: the folder
    ''' wins over Notepad when both are set, and nothing opens when neither is set.
    ''' </summary>
    Private Sub ContinueWithAdditionalErrorHandling()
        Try
            If SendEmailConfig.ErrorMsg <> "" Then
                DialogMsgBox(SendEmailConfig.ErrorMsg,
                             eDialogButtons.OK,
                             eDialogIcon.Information,
                             VerConfig.DisplayName, False, "", False, True, 80, False, Nothing,
                             eHelpTopicId.NO_TOPIC_ID, "", False)
            End If
            If SendEmailConfig.ErrorOpenFolder <> "" Then
                ' The folder path is wrapped in double quotes so spaces in it reach Explorer as
                ' one argument, and Wait is False so this method does not block on Explorer.
                Shell("Explorer.exe """ & SendEmailConfig.ErrorOpenFolder & """", AppWinStyle.NormalFocus, False, -1)
            ElseIf SendEmailConfig.ErrorNotepad <> "" Then
                'Open up a Notepad file with the message text.
                Dim strPathFilename As String = ProgramFolders.TempLocation & "EmailMsg.txt"
                ' Notepad is started only when the text was saved. The file always has the same
                ' name in the temp folder.
                If SaveTextFile(strPathFilename, SendEmailConfig.ErrorNotepad, True, False) Then
                    Shell("notepad """ & strPathFilename & """", AppWinStyle.NormalFocus, False, -1)
                End If
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the send call reports success. On failure it either sets a process
    ''' exit code (NoWizard mode, where the form is hidden) or shows the error code and description.
    ''' An exception also returns False, so callers still run their fallback handling.
    ''' </summary>
    Private Function CreateNewEmailUsingDefaultClient() As Boolean
        Try
            'Create email using 'Windows Configured Email Program' .(MAPI OCX default client option)
            Dim ErrorCode As Long = 0
            Dim ErrorDescription As String = ""
            With SendEmailConfig
                If SendEmailUsingMapiOCX(.To1Email, .To1Name,
                                                .To2Email, .To2Name,
                                                .Cc1Email, .Cc1Name,
                                                .Cc2Email, .Cc2Name,
                                                .Subject, .Body,
                                                .Attach1PathAndFilename, .Attach1Name,
                                                .Attach2PathAndFilename, .Attach2Name,
                                                ErrorCode, ErrorDescription) = False Then
                    If SendEmailConfig.FormConfig = modEmailWizard_Shared.eSendEmailFormConfig.NoWizard Then
                        'Add exit code for 3rd party programs
                        System.Environment.ExitCode = EMAIL_WIZARD_EXIT_CODE_FAILED_TO_LAUNCH_EMAIL_CLIENT
                    Else
                        ' The message joins two localized texts with a blank line, then adds the
                        ' code and description; code 5 with description "Denied" ends with "5:
                        ' Denied".
                        Dim Msg As String = GetMsg(1542, "", "", eGetMsgForceCase.None, -1, False) & vbNewLine & vbNewLine & GetMsg(2810, "", "", eGetMsgForceCase.None, -1, False) & " " & ErrorCode & ": " & ErrorDescription
                        DialogMsgBox(Msg, eDialogButtons.OK, eDialogIcon.Information,
                                     VerConfig.DisplayName, False, "", False, True, 80, False, Me,
                                     eHelpTopicId.NO_TOPIC_ID, "", False)
                    End If
                    Return False
                End If
            End With
            Return True
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    Private Function SendEmailUsingMapiOCX(Optional strTo1Email As String = "",
                                           Optional strTo1Name As String = "",
                                           Optional strTo2Email As String = "",
                                           Optional strTo2Name As String = "",
                                           Optional strCc1Email As String = "",
                                           Optional strCc1Name As String = "",
                                           Optional strCc2Email As String = "",
                                           Optional strCc2Name As String = "",
                                           Optional strSubject As String = "",
                                           Optional strBody As String = "",
                                           Optional Attach1PathAndFilename As String = "",
                                           Optional Attach1Name As String = "",
                                           Optional Attach2PathAndFilename As String = "",
                                           Optional Attach2Name As String = "",
                                           Optional ByRef ErrorCode As Long = 0,
                                           Optional ByRef ErrorDescription As String = "") As Boolean
        ' The Simple MAPI controls hand the message to the default mail client, which shows it to
        ' the user to review and send. Empty recipients and attachments are left out.
        Try
            Dim MAPISession As Object = CreateObject("MSMAPI.MAPISession")
            Dim MAPIMessages As Object = CreateObject("MSMAPI.MAPIMessages")
            MAPISession.DownLoadMail = False
            MAPISession.SignOn()
            MAPIMessages.SessionID = MAPISession.SessionID
            MAPIMessages.Compose()

            Dim Recipients(,) As Object = {{MAPI_TO, strTo1Email, strTo1Name}, {MAPI_TO, strTo2Email, strTo2Name},
                                           {MAPI_CC, strCc1Email, strCc1Name}, {MAPI_CC, strCc2Email, strCc2Name}}
            For i As Integer = 0 To Recipients.GetUpperBound(0)
                If Recipients(i, 1) <> "" Then
                    MAPIMessages.RecipIndex = MAPIMessages.RecipCount
                    MAPIMessages.RecipType = Recipients(i, 0)
                    MAPIMessages.RecipAddress = Recipients(i, 1)
                    MAPIMessages.RecipDisplayName = If(Recipients(i, 2) <> "", Recipients(i, 2), Recipients(i, 1))
                End If
            Next

            MAPIMessages.MsgSubject = strSubject
            MAPIMessages.MsgNoteText = strBody

            Dim Attachments(,) As String = {{Attach1PathAndFilename, Attach1Name}, {Attach2PathAndFilename, Attach2Name}}
            For i As Integer = 0 To Attachments.GetUpperBound(0)
                If Attachments(i, 0) <> "" Then
                    MAPIMessages.AttachmentIndex = MAPIMessages.AttachmentCount
                    MAPIMessages.AttachmentPosition = MAPIMessages.AttachmentIndex
                    MAPIMessages.AttachmentPathName = Attachments(i, 0)
                    MAPIMessages.AttachmentName = If(Attachments(i, 1) <> "", Attachments(i, 1), GetFilenameGivenPathAndFilename(Attachments(i, 0)))
                End If
            Next

            MAPIMessages.Send(True)
            MAPISession.SignOff()
            Return True
        Catch ex As Exception
            ErrorCode = Err.Number
            ErrorDescription = Err.Description
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The tab order is Welcome, Select Action, Default Client, Clipboard. On Welcome the index is
    ''' left unchanged. From the Clipboard page, with the clipboard option chosen, the step skips
    ''' over Default Client back to Select Action.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        Try
            With TabControlAdv1
                If .SelectedIndex <> .TabPages.IndexOf(tpgWelcome) Then

                    'If coming back from the Other Using Clipboard screen
                    'then go back to the 'Select An Action' screen because
                    'there are two screens in the hierarchy after it, but
                    'only one radio button could be selected at one time.

                    If rbOtherClientUsingClipboard.Checked = True AndAlso
                                    .SelectedIndex = .TabPages.IndexOf(tpgOtherClientUsingClipboard) Then
                        .SelectedIndex = .TabPages.IndexOf(tpgSelectAction)
                    Else
                        ' From Default Client this goes from index 2 to Select Action at index 1.
                        .SelectedIndex -= 1
                    End If
                End If
            End With
            SetPrevNextEnabledCloseFinishVisible()
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' From Select Action, the clipboard option jumps from index 1 to 3 and the default option
    ''' steps to 2. No upper bound is checked here; instead Next is disabled on both end pages.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Try
            With TabControlAdv1

                'If coming from the 'Select An Action' screen
                'then go to the Other Using Clipboard screen because
                'there are two screens in the hierarchy after it, but
                'only one radio button could be selected at one time.

                If rbOtherClientUsingClipboard.Checked = True AndAlso
                                    .SelectedIndex = .TabPages.IndexOf(tpgSelectAction) Then
                    .SelectedIndex = .TabPages.IndexOf(tpgOtherClientUsingClipboard)
                Else
                    .SelectedIndex += 1
                End If
            End With
            SetPrevNextEnabledCloseFinishVisible()
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
            ' The cursor is reset even when the page change throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Called from Load and after each page change. Welcome disables Previous, the two end pages
    ''' disable Next and swap Close for Finish, and Select Action enables both.
    ''' </summary>
    Private Sub SetPrevNextEnabledCloseFinishVisible()
        Try
            Dim bEndOfForm As Boolean = False

            With TabControlAdv1
                Select Case .SelectedIndex
                    Case Is = .TabPages.IndexOf(tpgWelcome)
                        btnPrev.Enabled = False
                        btnNext.Enabled = True
                    ' Each radio choice leads to exactly one of these pages, so both count as the
                    ' end of the form.
                    Case Is = .TabPages.IndexOf(tpgDefaultClient),
                                    .TabPages.IndexOf(tpgOtherClientUsingClipboard)
                        btnPrev.Enabled = True
                        btnNext.Enabled = False
                        bEndOfForm = True
                    Case Else
                        btnPrev.Enabled = True
                        btnNext.Enabled = True
                End Select

                btnClose.Visible = Not bEndOfForm
                btnFinish.Visible = bEndOfForm
            End With
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub btnCloseFinish_Click(sender As Object, e As EventArgs) Handles btnClose.Click,
                    btnFinish.Click
        Try
            ' One handler serves both buttons, so the sender's Name decides the result: Finish
            ' gives OK, and Close gives Cancel.
            If DirectCast(sender, Button).Name = btnFinish.Name Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
            Me.Close()
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both recipient buttons. The two addresses are joined with ";" only
    ''' between non-empty values, and names are left out. For example, an empty To1 and "b@x" in To2
    ''' give "b@x", and both filled give "a@x;b@x".
    ''' </summary>
    Private Sub btnCopyToCcClipboardToRecipients_Click(sender As Object, e As EventArgs) Handles btnCopyToClipboardCcRecipients.Click,
                    btnCopyToClipboardToRecipients.Click
        'Copy the To or CC Recipients onto the Windows Clipboard so they can be pasted into Outlook manually.
        Try
            Dim btn As Button = DirectCast(sender, Button)
            Dim strResults As String = ""

            With SendEmailConfig
                If btn.Name = btnCopyToClipboardToRecipients.Name Then
                    If .To1Email <> "" Then
                        If strResults <> "" Then strResults &= ";"
                        strResults &= .To1Email
                    End If
                    If .To2Email <> "" Then
                        If strResults <> "" Then strResults &= ";"
                        strResults &= .To2Email
                    End If
                Else
                    If .Cc1Email <> "" Then
                        If strResults <> "" Then strResults &= ";"
                        strResults &= .Cc1Email
                    End If
                    If .Cc2Email <> "" Then
                        If strResults <> "" Then strResults &= ";"
                        strResults &= .Cc2Email
                    End If
                End If

                ' The Clipboard is cleared before the check, so with no addresses it is left empty
                ' and no confirmation is shown.
                Clipboard.Clear()
                If strResults <> "" Then
                    Clipboard.SetText(strResults)
                    'Display a popup message to the user indicating the copy was successful.
                    Call DisplayCopyToClipboardMsgDone(btn.Text)
                End If
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub btnCopyToClipboardSubject_Click(sender As Object,
                                                e As EventArgs) Handles btnCopyToClipboardSubject.Click
        'Copy the Subject onto the Windows Clipboard so it can be pasted into Outlook manually.
        Try
            Dim strResults As String = SendEmailConfig.Subject
            ' Clearing first means an empty subject leaves nothing from an earlier copy on the
            ' Clipboard.
            Clipboard.Clear()
            If strResults <> "" Then
                Clipboard.SetText(strResults)
                'Display a popup message to the user indicating the copy was successful.
                DisplayCopyToClipboardMsgDone(btnCopyToClipboardSubject.Text)
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub btnCopyToClipboardMsgBody_Click(sender As Object,
                                                e As EventArgs) Handles btnCopyToClipboardMsgBody.Click
        'Copy the Body onto the Windows Clipboard so it can be pasted into Outlook manually.
        Try
            Dim strResults As String = SendEmailConfig.Body
            ' As with the subject, an empty body clears the Clipboard without a confirmation.
            Clipboard.Clear()
            If strResults <> "" Then
                Clipboard.SetText(strResults)
                'Display a popup message to the user indicating the copy was successful.
                DisplayCopyToClipboardMsgDone(btnCopyToClipboardMsgBody.Text)
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub btnCopyToClipboardAttachments_Click(sender As Object, e As EventArgs) Handles btnCopyToClipboardAttachments.Click
        'Copy the Attachments onto the Windows Clipboard so they can be pasted into Outlook manually.
        Try
            ' Attachments are collected as full paths, skipping empty entries, so zero, one or two
            ' files can be copied.
            Dim fileCollection As New Specialized.StringCollection

            With SendEmailConfig
                If .Attach1PathAndFilename <> "" Then fileCollection.Add(.Attach1PathAndFilename)
                If .Attach2PathAndFilename <> "" Then fileCollection.Add(.Attach2PathAndFilename)
            End With

            Clipboard.Clear()

            If fileCollection.Count > 0 Then
                ' A file drop list puts the files themselves on the Clipboard, the same format
                ' Explorer uses when copying files, rather than their paths as text.
                Clipboard.SetFileDropList(fileCollection)

                'Display a popup message to the user indicating the copy was successful.
                DisplayCopyToClipboardMsgDone(btnCopyToClipboardAttachments.Text)
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub


    ''' <summary>
    ''' Shows a confirmation that combines a localized lead-in, the clicked button's caption and a
    ''' second localized line, under a localized title; clicking "Subject" names "Subject" in the
    ''' message.
    ''' </summary>
    Private Sub DisplayCopyToClipboardMsgDone(strButtonText As String)
        Try
            Dim Msg As String = GetMsg(1099, "", "", eGetMsgForceCase.None, -1, False) & ": " & strButtonText & vbNewLine & vbNewLine &
                                GetMsg(17004, "", "", eGetMsgForceCase.None, -1, False)
            DialogMsgBox(Msg, eDialogButtons.OK, eDialogIcon.Success, GetMsg(2600, "", "", eGetMsgForceCase.None, -1, False),
                         False, "", False, True, 80, False, Nothing, eHelpTopicId.NO_TOPIC_ID, "", False)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

#End Region

End Class
