Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Management
Imports System.Windows.Forms
Imports Syncfusion
Imports CodeMeter

Partial Public Class frmLicenseActivationWizard
    Inherits System.Windows.Forms.Form

    'used for level-1 (temporally) activation

#Region "  -------------  Form Level Vars and Methods  -------------  "

    ''' <summary>
    ''' Checks the licence location chosen on the feature-set page and reports the result to the
    ''' user. A problem is shown either in a message box (bDisplayMsgBox True) or as red text in
    ''' lblActServerNameFound or lblDglSnFound. As side effects it sets thisCmDglCurrentBoxInfo,
    ''' thisCmAccessOption and WibuFirmCode, and on a network dongle also WibuProductCode and
    ''' ExistingLicense. If an exception occurs, ErrorHandler runs and the function returns its
    ''' default of False.
    ''' </summary>
    Private Function IsLicenseLocationValid(ByVal bDisplayMsgBox As Boolean) As Boolean
        Try
            Dim bValid As Boolean = False
            Dim message As String = ""
            Dim ErrorColour As System.Drawing.Color = Drawing.Color.Red
            Dim SuccessColour As System.Drawing.Color = Drawing.Color.Green
            ' Both result labels are cleared and hidden first, so a result from an earlier check
            ' never stays on screen next to the new one.
            lblActServerNameFound.Visible = False
            lblActServerNameFound.Text = ""
            lblActServerNameFound.ForeColor = Color.White
            lblActServerNameFound.BackColor = Color.Transparent
            lblDglSnFound.Visible = False
            lblDglSnFound.Text = ""
            lblDglSnFound.ForeColor = Color.White
            lblDglSnFound.BackColor = Color.Transparent
            ' Access state is reset to a blank box and local access on every call, so a failed
            ' check cannot keep the box or LAN option found by a previous successful check.
            thisCmDglCurrentBoxInfo = New CmBoxInfo()
            thisCmAccessOption = CmAccessOption.Local
            Dim CMStickList() As CmBoxInfo = Nothing
            If rbLicenseTypeACT.Checked Then
                WibuFirmCode = 5000116
                ' Index 1 is the second item that SetLanguage adds to cbActLocation, the "location
                ' is different" choice; index 0 means the local machine and is accepted below
                ' without any connection test.
                If cbActLocation.SelectedIndex = 1 Then
                    ' The wait cursor covers the network connection attempt; the Finally block
                    ' restores the cursor even if the check throws.
                    Cursor = Cursors.WaitCursor
                    thisCmAccessOption = CmAccessOption.Lan
                    If CanConnectToCodeMeterSubSystemGivenServerName(txtActServerName.Text) Then
                        bValid = True
                    End If
                    Cursor = DefaultCursor
                    If bValid Then
                        With lblActServerNameFound
                            .Text = GetMsg(1249, "", "", eGetMsgForceCase.None, -1, False) & ": " & txtActServerName.Text & " (" & GetMsg(3737, "", "", eGetMsgForceCase.None, -1, False) & ")"
                            .BackColor = SuccessColour
                        End With
                    Else
                        ' The server name is passed into message 1250, and nothing is shown if
                        ' that lookup returns an empty string.
                        message = GetMsg(1250, txtActServerName.Text, "", eGetMsgForceCase.None, -1, False)
                        If message <> "" Then
                            If bDisplayMsgBox Then
                                MsgBox(message, vbCritical, VerConfig.DisplayName)
                            Else
                                With lblActServerNameFound
                                    .Text = message
                                    .BackColor = ErrorColour
                                End With
                            End If
                        End If
                    End If
                    ' The label is shown only for the network-server choice; when the local choice
                    ' is made it stays hidden.
                    lblActServerNameFound.Visible = True
                Else
                    bValid = True
                End If

            ElseIf rbLicenseTypeDGL.Checked Then
                Cursor = Cursors.WaitCursor
                ' As with cbActLocation, index 1 of cbDglLocation is the second item added in
                ' SetLanguage, meaning the dongle is searched for over the network by serial
                ' number.
                If cbDglLocation.SelectedIndex = 1 Then
                    ' The masked box still holds its padding character while any position is
                    ' unfilled, so an incomplete serial is rejected before any network search.
                    If mebNetworkSearchDglSN.Text.Contains(mebNetworkSearchDglSN.PaddingCharacter) Then
                        Cursor = DefaultCursor
                        message = GetMsg(1519, lblNetworkSearchDglSN.Text & " " & mebNetworkSearchDglSN.Text, "", eGetMsgForceCase.None, -1, False)
                    Else
                        ' The network search is filtered by the typed serial, but the returned
                        ' list is still matched exactly below before a box is accepted.
                        If IsCmStickConnected(0, 0, CmAccessOption.Lan, CMStickList, mebNetworkSearchDglSN.Text) Then
                            Cursor = DefaultCursor
                            WibuFirmCode = 101600
                            For Ctr As Integer = 0 To CMStickList.Count - 1
                                Dim CMStick As CmBoxInfo = CMStickList(Ctr)
                                Dim ComboSN As String
                                ' Builds the same "BoxMask-SerialNumber" form the masked box uses,
                                ' e.g. mask 3 and serial 1234567 give "3-1234567", which must
                                ' equal the typed text exactly.
                                ComboSN = CMStick.BoxMask.ToString & "-" & CMStick.SerialNumber.ToString
                                If ComboSN = mebNetworkSearchDglSN.Text Then
                                    thisCmDglCurrentBoxInfo = CMStickList(Ctr)
                                    thisCmAccessOption = CmAccessOption.Lan  'use Net
                                    WibuProductCode = GetWibuProductCode(GetProductIdGivenFirmCode(WibuFirmCode))
                                    ' Reads the existing product-code entries for this firm code
                                    ' from the matched box over the LAN; ExistingLicense is then
                                    ' tested to decide whether the box already holds a licence.
                                    Call GetListOfProductCodeEntriesForAFirmCode(WibuFirmCode, WibuProductCode, ExistingLicense, thisCmAccessOption, thisCmDglCurrentBoxInfo)
                                    If ExistingLicense Is Nothing Then
                                        message = lblNetworkSearchDglSN.Text & " " & mebNetworkSearchDglSN.Text & " found" & vbCrLf & vbCrLf &
                                                "However, there is no license for FC:" & WibuFirmCode & " that exists on the DGL." & vbCrLf & vbCrLf &
                                                "The very first license request must be made using a local USB port."
                                        ' Setting bDisplayMsgBox to True makes this message always
                                        ' appear as a message box, even when the caller asked for
                                        ' label output.
                                        bDisplayMsgBox = True
                                        Exit For
                                    Else
                                        bValid = True
                                    End If
                                    ' Only the first stick whose combined serial matches is used.
                                    ' If none matches, bValid stays False and message stays empty,
                                    ' so only the generic failure text below is shown.
                                    Exit For
                                End If
                                CMStick = Nothing
                            Next
                        Else
                            Cursor = DefaultCursor
                            ' The search found nothing on the LAN for the typed serial; the label
                            ' caption and the serial are put in front of message 1210.
                            message = lblNetworkSearchDglSN.Text & " " & mebNetworkSearchDglSN.Text & " " & GetMsg(1210, "", "", eGetMsgForceCase.None, -1, False)
                        End If
                    End If
                Else
                    ' The local search passes an empty serial filter, so every dongle attached to
                    ' this machine is returned.
                    If IsCmStickConnected(0, 0, CmAccessOption.Local, CMStickList, "") Then
                        Cursor = DefaultCursor
                        ' More than one local dongle is not accepted. Each one is listed as
                        ' "BoxMask-SerialNumber" between messages 1556 and 1557, with the count
                        ' passed into 1556, and bValid stays False.
                        If CMStickList.Count > 1 Then
                            Dim sMsg As String = ""
                            For Ctr As Integer = 0 To CMStickList.Count - 1
                                sMsg = sMsg & " •  " & CMStickList(Ctr).BoxMask.ToString & "-" & CMStickList(Ctr).SerialNumber.ToString & vbCrLf
                            Next
                            message = GetMsg(1556, CStr(CMStickList.Count), "", eGetMsgForceCase.None, -1, False) & vbCrLf & vbCrLf & sMsg & vbCrLf & GetMsg(1557, "", "", eGetMsgForceCase.None, -1, False)
                        Else
                            WibuFirmCode = 101600
                            ' With exactly one local dongle, that dongle becomes the current box
                            ' and access stays Local from the reset at the top.
                            thisCmDglCurrentBoxInfo = CMStickList(0)
                            bValid = True
                        End If
                    Else
                        ' No dongle is attached locally.
                        message = GetMsg(1553, "", "", eGetMsgForceCase.None, -1, False)
                    End If
                End If
                If message <> "" Then
                    If bDisplayMsgBox Then
                        MsgBox(message, vbCritical, VerConfig.DisplayName)
                    Else
                        With lblDglSnFound
                            .Text = message
                            .BackColor = ErrorColour
                        End With
                    End If
                End If
                ' The green success text needs both a valid result and a non-empty list, because
                ' it reads the mask and serial of thisCmDglCurrentBoxInfo. When bValid is False,
                ' the label gets message 1063 on red unless it already shows the specific message.
                If bValid AndAlso CMStickList IsNot Nothing AndAlso CMStickList.Count > 0 Then
                    With lblDglSnFound
                        .Text = GetMsg(1249, "", "", eGetMsgForceCase.None, -1, False) & ": " & thisCmDglCurrentBoxInfo.BoxMask.ToString & "-" & thisCmDglCurrentBoxInfo.SerialNumber.ToString
                        ' The suffix shows whether the box was reached over the LAN (message 3737)
                        ' or locally (message 3738), matching the suffix used for the server case.
                        If thisCmAccessOption = CmAccessOption.Lan Then
                            .Text = .Text & " (" & GetMsg(3737, "", "", eGetMsgForceCase.None, -1, False) & ")"
                        Else
                            .Text = .Text & " (" & GetMsg(3738, "", "", eGetMsgForceCase.None, -1, False) & ")"
                        End If
                        .BackColor = SuccessColour
                    End With
                ElseIf bDisplayMsgBox OrElse message = "" Then
                    With lblDglSnFound
                        .Text = GetMsg(1063, "", "", eGetMsgForceCase.None, -1, False)
                        .BackColor = ErrorColour
                    End With
                End If
                lblDglSnFound.Visible = True
            End If

            ' Both the ACT and DGL branches end here. If neither radio button is checked, the
            ' result is False and both labels stay hidden.
            IsLicenseLocationValid = bValid
            Exit Function

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
            Me.Cursor = Me.DefaultCursor
        End Try
    End Function

    ''' <summary>
    ''' Determine if the current FeatureSet can have a network License (Server or Dongle)
    ''' </summary>
    ''' <remarks>Not necessary, but no problem checking that the viewer does not have this option.</remarks>
    Private Function FeatureSetCanHaveNWLicenseType(ByVal FeatureSet As String) As Boolean
        Try
            Select Case FeatureSet
                Case "002"  'safety matrix
                    Return True
                Case "001"  'servo
                    Return True
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Checks every required contact field without stopping at the first failure, so one call marks
    ''' all empty fields yellow and resets the filled ones to white. A field that holds only spaces
    ''' counts as filled, since only an exact empty string fails. The result starts as True and is
    ''' cleared by any failing field.
    ''' </summary>
    Private Function InputsOk() As Boolean
        Try
            InputsOk = True
            If cbSalutation.Text = "" Then
                cbSalutation.BackColor = Color.Yellow
                InputsOk = False
            Else
                cbSalutation.BackColor = Color.White
            End If
            If txtFirstName.Text = "" Then
                txtFirstName.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtFirstName.BackColor = Color.White
            End If
            If txtLastName.Text = "" Then
                txtLastName.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtLastName.BackColor = Color.White
            End If
            If txtTitle.Text = "" Then
                txtTitle.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtTitle.BackColor = Color.White
            End If
            If cbRole.Text = "" Then
                cbRole.BackColor = Color.Yellow
                InputsOk = False
            Else
                cbRole.BackColor = Color.White
            End If
            If txtCompany.Text = "" Then
                txtCompany.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtCompany.BackColor = Color.White
            End If
            If txtWebSite.Text = "" Then
                txtWebSite.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtWebSite.BackColor = Color.White
            End If
            ' The email must be non-empty and must also pass IsValidEmailFormat; either failure
            ' marks the field yellow.
            If txtEmail.Text = "" OrElse Not IsValidEmailFormat(txtEmail.Text) Then
                txtEmail.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtEmail.BackColor = Color.White
            End If
            If txtPhone.Text = "" Then
                txtPhone.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtPhone.BackColor = Color.White
            End If
            If txtAddress.Text = "" Then
                txtAddress.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtAddress.BackColor = Color.White
            End If
            If txtCityStateProvince.Text = "" Then
                txtCityStateProvince.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtCityStateProvince.BackColor = Color.White
            End If
            If txtZipPostalCode.Text = "" Then
                txtZipPostalCode.BackColor = Color.Yellow
                InputsOk = False
            Else
                txtZipPostalCode.BackColor = Color.White
            End If
            If cbCountry.Text = "" Then
                cbCountry.BackColor = Color.Yellow
                InputsOk = False
            Else
                cbCountry.BackColor = Color.White
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Function

    ''' <summary>
    ''' Rejects free-mail domains and generic mailbox names. On rejection it returns False and puts
    ''' the matched fragment in strUnacceptedEmail; on acceptance that argument is left untouched.
    ''' </summary>
    Private Function UsingAcceptedEmail(ByVal strEmail As String, ByRef strUnacceptedEmail As String) As Boolean
        Try
            Dim lstEmail As New List(Of String)
            lstEmail.Add("@gmail")
            lstEmail.Add("@yahoo")
            lstEmail.Add("@hotmail")
            For Each sItem As String In lstEmail
                If strEmail.ToLower.Contains(sItem) Then
                    strUnacceptedEmail = sItem
                    Return False
                End If
            Next
            Dim lstEmails As New List(Of String)
            lstEmails.Add("info@")
            lstEmails.Add("office@")
            lstEmails.Add("sales@")
            lstEmails.Add("admin@")
            lstEmails.Add("mail@")
            lstEmails.Add("email@")
            lstEmails.Add("contact@")
            lstEmails.Add("support@")
            lstEmails.Add("mailbox@")
            lstEmails.Add("webmaster@")
            lstEmails.Add("webmail@")
            For Each sItem As String In lstEmails
                If strEmail.ToLower.StartsWith(sItem) Then
                    strUnacceptedEmail = sItem
                    Return False
                End If
            Next
            Return True

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Function

    ''' <summary>
    ''' Close and Finish share this handler. bFinishButtonClosedForm is True only when the sender's
    ''' name equals btnFinish's name, so closing through Close, or in any other way that bypasses
    ''' this handler, leaves it False.
    ''' </summary>
    Private Sub btnCloseFinish_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click, btnFinish.Click
        Try
            Dim btn As Button = DirectCast(sender, Button)
            ' bFinishButtonClosedForm is set before Me.Close so that FormClosing handlers can
            ' already see which button was used.
            bFinishButtonClosedForm = btn.Name = btnFinish.Name
            Me.Close()

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on both Validated and LostFocus, so it can run twice when focus leaves the box. The
    ''' text is trimmed and has CR-LF pairs removed; e.g. " AB12" + CrLf + "34 " becomes "AB1234".
    ''' The navigation buttons are then refreshed.
    ''' </summary>
    Private Sub txtSerialNumber_Validated(sender As System.Object, e As System.EventArgs) Handles txtSerialNumber.Validated, txtSerialNumber.LostFocus
        Try
            If bInit Then
                ' bInit is cleared while the text is rewritten, so any handler guarded by bInit
                ' ignores these edits, and it is restored before the refresh click.
                bInit = False
                txtSerialNumber.Text = Trim(txtSerialNumber.Text)
                txtSerialNumber.Text = Replace(txtSerialNumber.Text, vbCrLf, "")
                bInit = True
                btnUpdate.PerformClick()
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Any edit to these contact fields refreshes the navigation buttons through btnUpdate.
    ''' txtEmail and txtSerialNumber are not in this list, and edits made while bInit is False
    ''' (during load) are ignored.
    ''' </summary>
    Private Sub txtInputs_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCompany.TextChanged, txtFirstName.TextChanged, txtLastName.TextChanged, txtTitle.TextChanged, txtWebSite.TextChanged, txtPhone.TextChanged, txtAddress.TextChanged, txtCityStateProvince.TextChanged, txtZipPostalCode.TextChanged, cbCountry.TextChanged, cbSalutation.TextChanged, cbRole.TextChanged
        Try
            If bInit Then
                btnUpdate.PerformClick()
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' btnUpdate is the single refresh point for the Prev/Next enabled state and the Close/Finish
    ''' visibility; the text handlers trigger it through PerformClick.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdate.Click
        Try
            Call SetPrevNextEnabledCloseFinishVisible(False)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

#End Region

#Region "  -------------  Form Load  -------------  "

    ''' <summary>
    ''' bInit stays False for the whole setup, so control events raised while controls are filled do
    ''' not trigger refreshes or language reloads; it is set True only as the last step.
    ''' </summary>
    Private Sub frmLicenseActivation_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            bInit = False
            bFinishButtonClosedForm = False
            Call SetLanguage()
            ' The button is moved out of view instead of being hidden; Button.PerformClick does
            ' nothing on a control that cannot be selected, so it must stay visible for the
            ' refresh calls to work.
            btnUpdate.Left = -2 * btnUpdate.Width  'so that user can not 'Alt+U' accidentally
            SetFormTitle()

            rbNewLicense.Checked = True
            ' The licence type starts as configured by WizardConfig.LicenseTypeIsDGL.
            rbLicenseTypeDGL.Checked = WizardConfig.LicenseTypeIsDGL
            btnCreateEmail.Visible = False
            lblCreateEmail.Visible = False

            ' In contact-info-only mode the stored feature set, serial and contact data are loaded
            ' and the wizard opens straight on the contact page; otherwise it opens on the welcome
            ' page.
            If WizardConfig.Mode = eLicenseActivationWizardMode.ContactInfoOnly Then
                LoadFeatureSetSerialAndContactInfo()
                tabMain.SelectedIndex = tabMain.TabPages.IndexOf(tpgContactInfo)
            Else
                tabMain.SelectedIndex = tabMain.TabPages.IndexOf(tpgWelcome)
            End If

            SetPrevNextEnabledCloseFinishVisible(False)
            iNumActivationTries = 0
            TabControlHideTabs(tabMain)
            ' The form is sized so that its client area equals the panel's current size: the
            ' border and caption sizes are added to the panel size. E.g. a 600x400 panel with a
            ' 616x439 form around a 600x400 client gives 616x439. Docking is switched to Fill only
            ' afterwards, so the panel size read here is the designed size.
            Dim sz As Point = CType(tlpMain.Size, Point)
            sz.Y = sz.Y + (Me.Size.Height - Me.ClientRectangle.Height)
            sz.X = sz.X + (Me.Size.Width - Me.ClientRectangle.Width)
            Me.Size = CType(sz, Size)
            tlpMain.Dock = DockStyle.Fill
            Call CenterToParent()
            bInit = True
            Exit Sub

        Catch ex As Exception
            ErrorHandler("Program error!", vbCritical, True, True)
            ' A failure during load is treated as fatal: it is reported with a critical icon and
            ' the program is ended.
            EndProgramAbruptly()
        End Try
    End Sub

    ''' <summary>
    ''' Contact-info-only mode uses message 1588 with the product name and a contact icon. Other
    ''' modes use the display name, and once the selected page is past the feature-set page and both
    ''' Wibu codes are non-zero, they add the codes; e.g. firm 101600 with product 7 gives "
    ''' [101600:7]".
    ''' </summary>
    Private Sub SetFormTitle()
        Try
            If WizardConfig.Mode = eLicenseActivationWizardMode.ContactInfoOnly Then
                Me.Text = GetMsg(1588, VerConfig.ProductName, "", eGetMsgForceCase.None, -1, False)
                Me.Icon = My.Resources.UserContactInfo
            Else
                Me.Text = VerConfig.DisplayName
                If tabMain.SelectedIndex > tabMain.TabPages.IndexOf(tpgFeatureSet) Then
                    If WibuFirmCode <> 0 AndAlso WibuProductCode <> 0 Then
                        Me.Text &= "  [" & WibuFirmCode & ":" & WibuProductCode & "]"
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' LocalizeForm runs first and the explicit assignments after it override its texts for
    ''' controls whose captions need formatted arguments. Both location combos are rebuilt with
    ''' index 0 selected, and their panels are reset, so switching language also resets the location
    ''' choice to the local machine.
    ''' </summary>
    Private Sub SetLanguage()
        Try
            LocalizeForm(Me, ToolTip1)
            ' The flag stops cbLanguage_SelectedIndexChanged from reacting while this method
            ' refills the language combo; the Finally block clears it even if localising fails.
            bLoadingLangList = True
            LoadLanguageListInCombo(cbLanguage, CInt(ProgramOptions.LangaugeID))
            lblWelcomeMsg.Text = GetMsg(1564, "SERVOsoft", "", eGetMsgForceCase.None, -1, False)   'Welcome to the online {0} Activation page
            ' Both radio captions come from the same message 1596, filled with the licence-control
            ' text for product id "01" or "02".
            rbLicenseTypeACT.Text = GetMsg(1596, GetLicenseControlTextGivenProductId("01", False), "", eGetMsgForceCase.None, -1, False)
            rbLicenseTypeDGL.Text = GetMsg(1596, GetLicenseControlTextGivenProductId("02", False), "", eGetMsgForceCase.None, -1, False)
            lblLicenseTypeACT.Text = GetMsg(1597, " •  ", "", eGetMsgForceCase.None, -1, False)
            lblLicenseTypeDGL.Text = GetMsg(1598, " •  ", "", eGetMsgForceCase.None, -1, False)
            lblWebFormEmail.Text = GetMsg(1515, "", "", eGetMsgForceCase.None, -1, False) & " " & GetMsg(2731, "", "", eGetMsgForceCase.None, -1, False) & "." 'then complete the required web-form Or Email.
            With cbActLocation
                With .Items
                    .Clear()
                    .Add(GetMsg(3738, "", "", eGetMsgForceCase.None, -1, False))
                    .Add(GetMsg(1517, GetMsg(1507, "", "", eGetMsgForceCase.None, -1, False), "", eGetMsgForceCase.None, -1, False))            'Click on this choice if the location {0} is different.
                End With
                .SelectedIndex = 0
            End With
            ' Only the ACT location panel starts visible; the server-name, dongle-location and
            ' network-serial panels start hidden.
            tlpActLocation.Visible = True
            tlpActServerName.Visible = False
            With cbDglLocation
                With .Items
                    .Clear()
                    .Add(GetMsg(1516, "", "", eGetMsgForceCase.None, -1, False))     'Dongle is installed on my local machine
                    .Add(GetMsg(1517, GetMsg(1518, "", "", eGetMsgForceCase.None, -1, False), "", eGetMsgForceCase.None, -1, False))    'Using local-machine-search, the Dongle was not found on this machine. Click on this choice if the location {0} is different.
                End With
                .SelectedIndex = 0
            End With
            tlpDglLocation.Visible = False
            tlpNetworkSearchDglSN.Visible = False
            lblOneOrMoreLicensesExist.Text = GetMsg(1559, "SERVOsoft", "", eGetMsgForceCase.None, -1, False)  'Below is a list of the current licenses for your {0} product.
            Exit Sub

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
            bLoadingLangList = False
        End Try
    End Sub

    ''' <summary>
    ''' The new language ID is read from the selected item's tag, with "0" used when there is none,
    ''' stored in ProgramOptions, and the whole form is localised again. The handler does nothing
    ''' during load or while SetLanguage refills the combo.
    ''' </summary>
    Private Sub cbLanguage_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbLanguage.SelectedIndexChanged
        Try
            If bInit AndAlso Not bLoadingLangList AndAlso cbLanguage.SelectedIndex >= 0 Then
                ProgramOptions.LangaugeID = CLng(GetComboSelectedItemTag(cbLanguage, "0"))
                SetLanguage()
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

#End Region

End Class
