Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Management
Imports System.Windows.Forms.LinkLabel
Imports LicenseActivationWizard.modGlobalVars
Imports LicenseActivationWizard.modLanguage
Imports Syncfusion.Windows.Forms
Imports WibuCmNET
Imports WupiNet

Partial Public Class frmLicenseActivationWizard
    Inherits System.Windows.Forms.Form

    Private Sub btnOpenLicenseFolder_Click(sender As Object, e As EventArgs) Handles btnOpenLicenseFolder.Click
        Try
            ' The folder path is wrapped in quotes so Explorer gets it as one argument even when
            ' it contains spaces. Any failure is passed to ErrorHandler rather than raised.
            Call Shell("Explorer.exe """ + ProgramFolders.LicenseLocation + """", vbNormalFocus)
        Catch ex As Exception
            Call ErrorHandler("", vbOKOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the routing in btnNext_Click, so Back returns to the page the user actually came
    ''' from rather than simply the previous tab.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        '-----------------------------------------------------------------------
        'Purpose: Responds to the Previous button click event - sets focus to the prior tab
        '-----------------------------------------------------------------------
        Try
            With tabMain
                ' On the welcome page, Previous does not move at all: it calls LaunchSERVOsoft, and
                ' the button state is not recomputed. SetPrevNextEnabledCloseFinishVisible enables
                ' this button there only when not upgrading and the configured executable exists.
                If .SelectedIndex = .TabPages.IndexOf(tpgWelcome) Then
                    Call LaunchSERVOsoft()
                Else
                    If .SelectedIndex = .TabPages.IndexOf(tpgLicenseType) Then
                        .SelectedIndex = .TabPages.IndexOf(tpgWelcome)
                    ElseIf .SelectedIndex = .TabPages.IndexOf(tpgFeatureSet) Then
                        .SelectedIndex = .TabPages.IndexOf(tpgLicenseType)
                    ElseIf .SelectedIndex = .TabPages.IndexOf(tpgContactInfo) Then
                        ' Repeats the test from the forward path. Example: a standard version
                        ' whose tag passes FeatureSetCanHaveNWLicenseType was routed through
                        ' tpgLicenseLocation, so Back from contact info returns there. Any other
                        ' choice returns to tpgFeatureSet.
                        If rbStandardVersions.Checked Then
                            If FeatureSetCanHaveNWLicenseType(GetComboSelectedItemTag(cbStandardVersionFeatureSet, "0")) Then
                                .SelectedIndex = .TabPages.IndexOf(tpgLicenseLocation)
                            Else
                                .SelectedIndex = .TabPages.IndexOf(tpgFeatureSet)
                            End If
                        Else
                            .SelectedIndex = .TabPages.IndexOf(tpgFeatureSet)
                        End If
                    ElseIf rbCreateLicenseRequest.Checked And .SelectedIndex = .TabPages.IndexOf(tpgCreateLicenseRequest) Then
                        If bExistingLicenses Then
                            .SelectedIndex = .TabPages.IndexOf(tpgNewOrUpgrade)
                        Else
                            .SelectedIndex = .TabPages.IndexOf(tpgContactInfo)
                        End If
                    ElseIf rbActivateLicense.Checked And .SelectedIndex = .TabPages.IndexOf(tpgActivateLicense) Then
                        .SelectedIndex = .TabPages.IndexOf(tpgSelectAction)
                    Else
                        'Move to previous tab
                        .SelectedIndex -= 1
                    End If

                    ' Runs after every real move so the button states match the newly selected
                    ' page.
                    Call SetPrevNextEnabledCloseFinishVisible()
                End If
            End With
        Catch ex As Exception
            Call ErrorHandler("", vbOKOnly, True, True)
        End Try
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Try
            With tabMain
                If rbCreateLicenseRequest.Checked Then
                    If .SelectedIndex = .TabPages.IndexOf(tpgWelcome) Then
                        .SelectedIndex = .TabPages.IndexOf(tpgLicenseType)
                    ElseIf .SelectedIndex = .TabPages.IndexOf(tpgLicenseType) Then
                        ' Called every time the user leaves the license type page, before the firm
                        ' code is chosen.
                        Call SupportEndingforWin32bitAndWin7()

                        If rbLicenseTypeACT.Checked Then
                            ' If neither license type option is checked, WibuFirmCode keeps its
                            ' previous value.
                            WibuFirmCode = 5000116UI
                        ElseIf rbLicenseTypeDGL.Checked Then
                            WibuFirmCode = 101600UI
                            rbStandardVersions.Checked = True
                        End If

                        ' Called on every pass through this step, so going back and switching
                        ' license type reloads the following pages.
                        Call LoadFeatureSetSerialAndContactInfo()

                        .SelectedIndex = .TabPages.IndexOf(tpgFeatureSet)

                    ElseIf .SelectedIndex = .TabPages.IndexOf(tpgFeatureSet) Then
                        Dim sFeatureSetID As String

                        sFeatureSetID = GetSelectedFeatureSetId()

                        ' Checks run in order: first that a real feature set is chosen (message
                        ' 1587), then that the serial number fits it (messages 1585 and 1586).
                        ' Only when both pass does the wizard move on.
                        If sFeatureSetID = Nothing OrElse sFeatureSetID = "" OrElse sFeatureSetID = CStr(FEATURE_SET_ID_NONE) OrElse sFeatureSetID = CStr(FEATURE_SET_ID_SEPARATOR) Then
                            MsgBox(GetMsg(1587, "", "", eGetMsgForceCase.None, -1, False), vbCritical, VerConfig.DisplayName)
                        ElseIf Not SerialNumberOkGivenFeatureSet(txtSerialNumber.Text, sFeatureSetID) Then
                            MsgBox(GetMsg(1585, "", "", eGetMsgForceCase.None, -1, False) & vbNewLine & vbNewLine & GetMsg(1586, "", "", eGetMsgForceCase.None, -1, False), vbCritical, VerConfig.DisplayName)
                        Else
                            Dim bUsingNewProduct As Boolean
                            Dim sSelectedProduct As String
                            Dim semResponse As MsgBoxResult

                            bUsingNewProduct = False
                            sSelectedProduct = GetSelectedFeatureSetText()

                            ' The product code is derived from the firm code chosen on the license
                            ' type page, so it follows whichever type the user selected last.
                            WibuProductCode = GetWibuProductCode(GetProductIdGivenFirmCode(WibuFirmCode))

                            ' A feature set that fails FeatureSetPermittedForV4 needs explicit
                            ' confirmation. The warning names the selected product, and for
                            ' manufacturer versions it adds message 1162 and the manufacturer
                            ' combo text.
                            If Not FeatureSetPermittedForV4(sFeatureSetID) Then
                                Dim sManufacturerSoftware As String

                                sManufacturerSoftware = ""

                                If rbManufacturerVersions.Checked Then
                                    sManufacturerSoftware = " " & GetMsg(1162, "", "", eGetMsgForceCase.None, -1, False) & " " & cbManufacturerVersionFeatureSet.Text
                                End If

                                Dim sMsg As String = GetMsg(1512, sSelectedProduct, CStr(4), eGetMsgForceCase.None, -1, False) & vbNewLine & vbNewLine _
                                        & GetMsg(1513, sManufacturerSoftware, "", eGetMsgForceCase.None, -1, False) & vbNewLine & vbNewLine

                                If bUsingNewProduct Then
                                    sMsg &= GetMsg(1514, CStr(3), CStr(4), CType(sSelectedProduct, eGetMsgForceCase), -1, False) & vbNewLine & vbNewLine
                                End If

                                sMsg &= GetMsg(1108, "", "", eGetMsgForceCase.None, -1, False)

                                semResponse = MsgBox(sMsg, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, Text)

                                ' No and Cancel both leave the user on the feature set page. The
                                ' early exit skips the button refresh, but the Finally block still
                                ' restores the cursor.
                                If semResponse <> MsgBoxResult.Yes Then
                                    Exit Sub
                                End If
                            End If

                            ' Sets the message recipients from the chosen feature set before
                            ' leaving the page, so later pages see the current choice.
                            Call SetVerConfigLicenseActivationMsgToAndMsgCc(sFeatureSetID)

                            If rbStandardVersions.Checked Then
                                If FeatureSetCanHaveNWLicenseType(GetComboSelectedItemTag(cbStandardVersionFeatureSet, "0")) Then
                                    ' On entry the location check runs with False and its result
                                    ' is ignored. On leaving the page, the call with True decides
                                    ' whether Next advances.
                                    Call IsLicenseLocationValid(False)
                                    .SelectedIndex = .TabPages.IndexOf(tpgLicenseLocation)
                                Else
                                    .SelectedIndex = .TabPages.IndexOf(tpgContactInfo)
                                End If
                            Else
                                .SelectedIndex = .TabPages.IndexOf(tpgContactInfo)
                            End If
                        End If
                    ElseIf .SelectedIndex = .TabPages.IndexOf(tpgLicenseLocation) Then
                        If IsLicenseLocationValid(True) Then .SelectedIndex = .TabPages.IndexOf(tpgContactInfo)
                    ElseIf .SelectedIndex = .TabPages.IndexOf(tpgContactInfo) Then
                        If InputsOk() Then
                            Dim sWrongEmail As String

                            sWrongEmail = ""

                            ' An email that UsingAcceptedEmail rejects does not block the wizard;
                            ' it only highlights the note on the request page in yellow. Setting
                            ' BackColor to Nothing gives Color.Empty, which clears that highlight.
                            If Not UsingAcceptedEmail(txtEmail.Text, sWrongEmail) Then
                                lblCreateLicenseRequestNote.BackColor = Color.Yellow
                            Else
                                lblCreateLicenseRequestNote.BackColor = Nothing
                            End If

                            ' The wait cursor lasts only for the rest of this handler, because the
                            ' Finally block resets it to the default.
                            Cursor = Cursors.WaitCursor

                            ' The final enabled state is set by
                            ' SetPrevNextEnabledCloseFinishVisible at the end of the handler,
                            ' based on the page reached.
                            btnPrev.Enabled = False
                            btnNext.Enabled = False

                            ' The product's licences already at the licence location (on the
                            ' dongle found, or in the activation containers reached) are listed
                            ' for the new-or-upgrade page, in the order of ExistingLicense.
                            Call GetListOfProductCodeEntriesForAFirmCode(WibuFirmCode, WibuProductCode, ExistingLicense, thisCmAccessOption, If(IsCmStickFirmCode(WibuFirmCode), thisCmDglCurrentBoxInfo, Nothing))
                            bExistingLicenses = ExistingLicense IsNot Nothing
                            cbExistingLicenses.Items.Clear()
                            If bExistingLicenses Then
                                For Each stLicense As stExistingLicense In ExistingLicense
                                    cbExistingLicenses.Items.Add(stLicense.ProductName)
                                Next
                                cbExistingLicenses.SelectedIndex = 0
                                ' Preselects the existing-license option so tpgNewOrUpgrade opens
                                ' with a choice already made.
                                rbExistingLicense.Checked = True
                                .SelectedIndex = .TabPages.IndexOf(tpgNewOrUpgrade)
                            Else
                                .SelectedIndex = .TabPages.IndexOf(tpgCreateLicenseRequest)
                            End If
                        Else
                            MsgBox(GetMsg(1549, "", "", eGetMsgForceCase.None, -1, False), vbExclamation, VerConfig.DisplayName)
                        End If
                    ' Pages without their own rule advance by one, but only while they sit before
                    ' tpgCreateLicenseRequest, so Next never moves past the request page.
                    ElseIf .SelectedIndex < .TabPages.IndexOf(tpgCreateLicenseRequest) Then
                        'Move to next tab
                        .SelectedIndex += 1
                    End If
                ElseIf .SelectedIndex = .TabPages.IndexOf(tpgSelectAction) Then
                    .SelectedIndex = .TabPages.IndexOf(tpgActivateLicense)
                End If

            End With

            Call SetPrevNextEnabledCloseFinishVisible()
        Catch ex As Exception
            Call ErrorHandler("", vbOKOnly, True, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' bFinishVisible defaults to False, so every call here shows Close and hides Finish. In
    ''' ContactInfoOnly mode the page is ignored: only Close and Finish are shown, with text-only
    ''' captions from messages 1000 and 1001 at a fixed height of 30.
    ''' </summary>
    Private Sub SetPrevNextEnabledCloseFinishVisible(Optional bFinishVisible As Boolean = False)
        Try
            If WizardConfig.Mode = eLicenseActivationWizardMode.ContactInfoOnly Then
                ' Makes a new Bitmap from the icon resource on every call; the one it replaces
                ' and the icon's own bitmap are disposed.
                Dim imgReplaced As Image = picContactInfo.Image
                Using bmpIcon As Bitmap = My.Resources.UserContactInfo_64x64.ToBitmap()
                    picContactInfo.Image = New Bitmap(bmpIcon)
                End Using
                If imgReplaced IsNot Nothing Then imgReplaced.Dispose()

                btnPrev.Visible = False
                btnNext.Visible = False
                btnClose.Visible = True
                btnFinish.Visible = True
                btnFinish.Image = Nothing
                btnClose.Image = Nothing
                btnFinish.Height = 30
                btnClose.Height = 30
                btnFinish.Text = GetMsg(1000, "", "", eGetMsgForceCase.None, -1, False)
                btnClose.Text = GetMsg(1001, "", "", eGetMsgForceCase.None, -1, False)
            Else
                With tabMain
                    Select Case .SelectedIndex
                        Case .TabPages.IndexOf(tpgWelcome)
                            btnPrev.Enabled = (Not WizardConfig.bUpgradeLicense) AndAlso FileExists(WizardConfig.SERVOsoftExePathAndFilename)
                            btnNext.Enabled = True
                        ' The last page of each path disables Next, because btnNext_Click has no
                        ' step that leaves these pages.
                        Case .TabPages.IndexOf(tpgCreateLicenseRequest), .TabPages.IndexOf(tpgActivateLicense)
                            btnPrev.Enabled = True
                            btnNext.Enabled = False
                        Case Else
                            btnPrev.Enabled = True
                            btnNext.Enabled = True
                    End Select

                    btnClose.Visible = Not bFinishVisible
                    btnFinish.Visible = bFinishVisible
                End With

                ' Runs only outside ContactInfoOnly mode, after the buttons are set, so the title
                ' tracks the current page.
                Call SetFormTitle()

            End If
        Catch ex As Exception
            Call ErrorHandler("", vbOKOnly, True, True)
        End Try
    End Sub

End Class
