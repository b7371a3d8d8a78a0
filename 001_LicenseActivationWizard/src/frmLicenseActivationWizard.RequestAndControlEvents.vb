Imports System.Net.Sockets
Imports System.Threading
Imports WibuCmNET
Imports WibuHip.WibuCmNet
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports System.Security.Cryptography
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Drawing

Partial Public Class frmLicenseActivationWizard
    Inherits System.Windows.Forms.Form

#Region "Private Member"

    ''' <summary>
    ''' Gate for the layout and location handlers: while False, CheckedChanged and
    ''' SelectedIndexChanged events fired during setup leave visibility and radio choices untouched.
    ''' </summary>
    Private bInit As Boolean = False

    ''' <summary>
    ''' SelectedIndex of cbActLocation and cbDglLocation is compared directly with these values, so
    ''' item 0 of each combo is treated as local and item 1 as network.
    ''' </summary>
    Private Enum eLicenseLocation As Integer
        Local = 0
        Network = 1
    End Enum

#End Region

    ''' <summary>
    ''' Builds the request body, saves it, then delivers it by one route: bWebFormEmail takes
    ''' precedence, then bEmail, then bSaveToFile, and the clipboard is used when all three are
    ''' False. Returns False when the body is empty, the first save fails, the e-mail wizard reports
    ''' 123 or an exception is caught; the Finally block resets the cursor on every exit.
    ''' </summary>
    Private Function CreateLicenseActivationRequest(ByVal bWebFormEmail As Boolean, ByVal bSaveToFile As Boolean, ByVal bEmail As Boolean) As Boolean
        Dim CmDglBoxMask As UShort
        Dim CmDglSerialNumber As UInteger
        Try
            Dim strProductId As String = GetProductIdGivenWibuProductCode(CStr(modWibuCmStick_Shared.WibuProductCode))
            ' The program name inside the body is built with the VM and terminal-session flags
            ' both False; the subject below is built later with the flags GetMessageBody actually
            ' returns.
            Dim strProgramName As String = GetProductNameGivenProductId(strProductId, VerConfig.ProgramVersion.Major, False, False) & " " & GetSelectedFeatureSetText()

            Me.Cursor = Cursors.WaitCursor

            Dim bCmActVM As Boolean = False
            Dim bTerminalServerSession As Boolean = False
            Dim strWindowsMachineName As String = ""
            Dim bLicenseLocationNetwork As Boolean = False
            ' GetMessageBody fills the ByRef flags, the machine name and the dongle box mask and
            ' serial, so the subject can only be assembled after this call. An empty body means
            ' the request code could not be produced, and the method stops before anything is
            ' saved.
            Dim strBody As String = GetMessageBody(strProgramName, bCmActVM, bTerminalServerSession, bLicenseLocationNetwork, strWindowsMachineName, CmDglBoxMask, CmDglSerialNumber)
            If strBody = "" Then
                Return False
            End If

            Dim strSubjectId As String = ""
            ' A non-zero box mask means a dongle was read, so the subject carries it: mask 3 and
            ' serial 1234567 give " [3-1234567]". Otherwise the machine name is used, which is the
            ' typed server name when a network ACT location was chosen.
            If CmDglBoxMask <> 0 Then
                strSubjectId = " [" & CStr(CmDglBoxMask) & "-" & CStr(CmDglSerialNumber) & "]"
            Else
                strSubjectId = " [" & strWindowsMachineName & "]"
            End If

            Dim strSubject As String = GetProductNameGivenProductId(strProductId, VerConfig.ProgramVersion.Major, bCmActVM, bTerminalServerSession) & " " & GetSelectedFeatureSetText() & " License Activation Request" & strSubjectId

            ' This copy is the one attached by the e-mail route; the save-to-file route writes a
            ' second, header-prefixed copy in the Request subfolder.
            Dim strPathAndFilename As String = ProgramFolders.LicenseLocation & "LicenseRequest.txt"
            If Not SaveTextFile(strPathAndFilename, strBody, True, False) Then
                Return False
            End If

            ' Reset before any dialog opens, so the wait cursor is not shown while the web form or
            ' the e-mail wizard is up.
            Me.Cursor = Cursors.Default

            If bWebFormEmail Then
                If IsWebView2Installed() Then
                    Dim strName As String = txtFirstName.Text & " " & txtLastName.Text
                    Dim strEmail As String = txtEmail.Text
                    Dim strCcEmail As String = ""
                    If VerConfig.LicenseActivationEmailMsgCcEmail <> "" Then
                        strCcEmail = VerConfig.LicenseActivationEmailMsgCcEmail
                    End If
                    Dim strCompany As String = txtCompany.Text
                    ' The web form receives one line break at the start and each CR/LF pair as one
                    ' line break; frmWebView2 escapes them for the page script.
                    Dim strMessage As String = vbLf & strBody.Replace(vbCrLf, vbLf)

                    Dim frm As New frmWebView2
                    frm.Init(strName, strEmail, strCcEmail, strCompany, strSubject, strMessage)
                    ' Modal, so the method continues only after the web form is closed.
                    frm.ShowDialog(Me)
                Else
                    ' When the WebView2 runtime is missing only this message is shown; execution
                    ' then continues to the navigation update and the method returns True.
                    MsgBox(GetMsg(2733, "", "", eGetMsgForceCase.None, -1, False), MsgBoxStyle.Critical, Text)
                End If
            Else
                If bEmail Then
                    Dim stEmailConfig As stSendEmailConfig
                    ' Defaults are set first; only the recipients, subject, body and the saved
                    ' request file as attachment are filled in, and NoWizard is used as the form
                    ' config.
                    EmailWizard_InitStructure(stEmailConfig)
                    stEmailConfig.FormConfig = eSendEmailFormConfig.NoWizard
                    stEmailConfig.To1Email = VerConfig.LicenseActivationEmailMsgToEmail
                    stEmailConfig.To1Name = VerConfig.LicenseActivationEmailMsgToName
                    stEmailConfig.Cc1Email = VerConfig.LicenseActivationEmailMsgCcEmail
                    stEmailConfig.Cc1Name = VerConfig.LicenseActivationEmailMsgCcName
                    stEmailConfig.Subject = strSubject
                    stEmailConfig.Body = strBody
                    stEmailConfig.Attach1PathAndFilename = strPathAndFilename
                    stEmailConfig.Attach1Name = GetFilenameGivenPathAndFilename(strPathAndFilename)
                    stEmailConfig.ErrorMsg = ""

                    Dim iResult As Integer = 0
                    LaunchEmailWizard(stEmailConfig, ProgramFolders.TempLocation, iResult)
                    ' A result of 123 is the only outcome treated as a failure here; any other
                    ' value counts as success.
                    If iResult = EMAIL_WIZARD_EXIT_CODE_FAILED_TO_LAUNCH_EMAIL_CLIENT Then
                        MsgBox(GetMsg(1542, "", "", eGetMsgForceCase.None, -1, False) & vbCrLf & vbCrLf &
                               GetMsg(1543, "", "", eGetMsgForceCase.None, -1, False),
                               MsgBoxStyle.Critical,
                               Text)
                        Return False
                    End If
                Else
                    ' For file and clipboard delivery the user sends the request themselves, so
                    ' To, Cc and Subject lines go above a dashed separator. The labels are fetched
                    ' with the fixed language id 1033 instead of the -1 used for on-screen
                    ' messages, so the header reads the same whatever the interface language.
                    strBody = GetMsg(1529, "", "", eGetMsgForceCase.None, LANGUAGE_ID_EN_US_ENGLISH, False) & " " & VerConfig.LicenseActivationEmailMsgToEmail & vbCrLf &
                              GetMsg(1547, "", "", eGetMsgForceCase.None, LANGUAGE_ID_EN_US_ENGLISH, False) & " " & VerConfig.LicenseActivationEmailMsgCcEmail & vbCrLf & vbCrLf &
                              GetMsg(1548, "", "", eGetMsgForceCase.None, LANGUAGE_ID_EN_US_ENGLISH, False) & " " & strSubject & vbCrLf & vbCrLf & vbCrLf &
                              "----------------------------------------" & vbCrLf & vbCrLf & vbCrLf &
                              strBody

                    If bSaveToFile Then
                        ' strPathAndFilename is reassigned here, so the summary message and
                        ' OpenFolder below refer to the Request subfolder copy, not the first
                        ' save.
                        strPathAndFilename = ProgramFolders.LicenseLocation & "Request\" & "LicenseRequest.txt"
                        SaveTextFile(strPathAndFilename, strBody, True, False)
                    Else
                        CopyStringToClipboard(strBody, False)
                    End If
                End If
            End If

            ' Reached by every delivery route that did not return early, including the web form
            ' route.
            SetPrevNextEnabledCloseFinishVisible(True)

            ' The web form route has its own interface, so this summary is built only for the
            ' e-mail, file and clipboard routes.
            If Not bWebFormEmail Then
                Dim strMsg As String = ""
                If bEmail Then
                    strMsg = GetMsg(1530, "", "", eGetMsgForceCase.None, -1, False)
                ElseIf bSaveToFile Then
                    strMsg = GetMsg(1505, "", "", eGetMsgForceCase.None, -1, False) & vbCrLf & vbCrLf & strPathAndFilename
                    OpenFolder(GetFolderPathGivenPathAndFilename(strPathAndFilename))
                Else
                    strMsg = GetMsg(1531, "", "", eGetMsgForceCase.None, -1, False)
                End If
                strMsg &= vbCrLf & vbCrLf
                strMsg &= GetMsg(1532, VerConfig.Company, "", eGetMsgForceCase.None, -1, False)
                strMsg &= vbCrLf & vbCrLf
                ' With a Cc address, "Email " is followed by a line break and the To and Cc lines
                ' are each indented five spaces so they line up; with no Cc the To address stays
                ' on the same line as "Email ".
                strMsg &= "Email "
                If VerConfig.LicenseActivationEmailMsgCcEmail <> "" Then
                    strMsg = strMsg & vbCrLf & Space(5)
                End If
                strMsg = strMsg & "To: " & VerConfig.LicenseActivationEmailMsgToEmail
                If VerConfig.LicenseActivationEmailMsgCcEmail <> "" Then
                    strMsg &= vbCrLf
                    strMsg = strMsg & Space(5) & "Cc: " & VerConfig.LicenseActivationEmailMsgCcEmail
                End If
                strMsg &= vbCrLf & vbCrLf
                strMsg &= GetMsg(1541, "", "", eGetMsgForceCase.None, -1, False)
                MsgBox(strMsg, MsgBoxStyle.Question, VerConfig.DisplayName)
            End If

            Return True

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function


#Region " Version Numbers "

    ''' <summary>
    ''' Returns the request body, or an empty string when the context file cannot be created or read
    ''' or an exception is caught, because every part is appended only after the file is read.
    ''' bLicenseLocationNetwork comes from thisCmAccessOption. bCmActVM is reset and handed to
    ''' CreateRemoteContextFile, and bTerminalServerSession is set by the remote-session check. The
    ''' box mask and serial are written only for dongle firm codes, so the caller's zeros stay zero
    ''' for CmAct.
    ''' </summary>
    Private Function GetMessageBody(ByVal strProgramName As String, ByRef bCmActVM As Boolean, ByRef bTerminalServerSession As Boolean, ByRef bLicenseLocationNetwork As Boolean, Optional ByRef WindowsMachineName As String = "", Optional ByRef CmDglBoxMask_ As UShort = 0, Optional ByRef CmDglSerialNumber_ As UInteger = 0) As String
        Dim strBody As String = ""
        Try
            Dim strRequestPathAndFilename As String = GetWibuLicenseRequestPathAndFilename()

            ' stLicense keeps its default value unless the existing-licence option is checked. The
            ' combo's selected index is used directly as an index into ExistingLicense, so both
            ' lists must be in the same order.
            Dim stLicense As stExistingLicense
            If rbExistingLicense.Checked Then
                stLicense = ExistingLicense(cbExistingLicenses.SelectedIndex)
            End If

            bCmActVM = False
            bTerminalServerSession = False
            ' Network status comes from the current access option, not from the location combos on
            ' this form.
            bLicenseLocationNetwork = (thisCmAccessOption = CodeMeter.CmAccessOption.Lan)

            Dim strNetworkMachineName As String = ""
            Dim bNetworkMachineName As Boolean = False
            ' Only a CmAct firm code with a standard feature set that allows a network licence
            ' type and the Network location selected uses the typed server name; every other case
            ' reports the local Windows machine name.
            If IsCmActFirmCode(modWibuCmStick_Shared.WibuFirmCode) AndAlso rbStandardVersions.Checked Then
                Dim strFeatureSetId As String = GetComboSelectedItemTag(cbStandardVersionFeatureSet, "0")
                If FeatureSetCanHaveNWLicenseType(strFeatureSetId) AndAlso cbActLocation.SelectedIndex = eLicenseLocation.Network Then
                    strNetworkMachineName = txtActServerName.Text
                    WindowsMachineName = strNetworkMachineName
                    bNetworkMachineName = True
                End If
            End If
            If Not bNetworkMachineName Then
                WindowsMachineName = GetWindowsMachineName()
            End If

            ' CodeMeter writes the remote context to the request file, and that file's text
            ' becomes the ActivationRequestCode payload below.
            If CreateRemoteContextFile(strRequestPathAndFilename, modWibuCmStick_Shared.WibuFirmCode, stLicense, bCmActVM, thisCmAccessOption, thisCmDglCurrentBoxInfo, strNetworkMachineName) Then
                Dim strRequestCode As String = ""
                If OpenTextFile(strRequestPathAndFilename, strRequestCode, False) Then

                    If IsCmStickFirmCode(modWibuCmStick_Shared.WibuFirmCode) Then
                        CmDglBoxMask_ = thisCmDglCurrentBoxInfo.BoxMask
                        CmDglSerialNumber_ = thisCmDglCurrentBoxInfo.SerialNumber
                        ' The dongle serial is written as mask-serial, e.g. mask 3 and serial
                        ' 1234567 give "3-1234567".
                        Dim strDglSerial As String = CStr(CmDglBoxMask_) & "-" & CStr(CmDglSerialNumber_)
                        strBody = strBody & BuildXmlString("DglSerial", strDglSerial, False, False, False, True) & vbCrLf
                    End If

                    strBody = strBody & BuildXmlString("FeatureSet", GetSelectedFeatureSetText(), False, False, False, True) & vbCrLf &
                                        BuildXmlString("FeatureSetId", GetSelectedFeatureSetId(), False, False, False, True) & vbCrLf

                    ' The serial number element is written only when the selected feature set
                    ' requires one.
                    If FeatureSetRequiresSerialNumber(GetSelectedFeatureSetId(), False) Then
                        strBody = strBody & BuildXmlString("SerialNumber", txtSerialNumber.Text, False, False, False, True) & vbCrLf
                    End If

                    Dim strCode2 As String = ""
                    If bCmActVM Then
                        ' CInt(True) is -1 in VB, so Math.Abs turns it into 1. The element holds 1
                        ' on a VM and is left out entirely otherwise.
                        strCode2 = BuildXmlString("ActivationRequestCode2", Math.Abs(CInt(bCmActVM)), False, False, False, True) & vbCrLf
                    End If

                    Dim strCode3ProgramVersion As String = BuildXmlString("ActivationRequestCode3_ProgramVersion", VerConfig.ProgramVersion.VersionDisplay, False, False, False, True)
                    Dim strCode3UserName As String = BuildXmlString("ActivationRequestCode3_UserName", GetWindowsUserName(), False, False, False, True)
                    ' Always the local machine name, even when a server name was chosen. The
                    ' server name goes into MachineNameNetwork below, which is written only for
                    ' LAN access and is empty unless the network ACT location supplied a name.
                    Dim strCode3MachineName As String = BuildXmlString("ActivationRequestCode3_MachineName", GetWindowsMachineName(), False, False, False, True)
                    Dim strCode3Motherboard As String = BuildXmlString("ActivationRequestCode3_Motherboard", GetMotherboardSerialNumber(), False, False, False, True)
                    Dim strCode3WindowsOS As String = BuildXmlString("ActivationRequestCode3_WindowsOS", GetWindowsOS().ToString(), False, False, False, True)
                    Dim strCode3WindowsOSNumBits As String = BuildXmlString("ActivationRequestCode3_WindowsOSNumBits", GetWindowsOSNumBits(), False, False, False, True)
                    Dim strCode3MachineNameNetwork As String = ""
                    If bLicenseLocationNetwork Then
                        strCode3MachineNameNetwork = BuildXmlString("ActivationRequestCode3_MachineNameNetwork", strNetworkMachineName, False, False, False, True)
                    End If

                    Dim strCode3 As String = strCode3ProgramVersion & strCode3UserName & strCode3MachineName & strCode3Motherboard & strCode3WindowsOS & strCode3WindowsOSNumBits & strCode3MachineNameNetwork

                    Dim strRemoteSessionDescription As String = ""
                    ' A remote terminal session adds its description to Code3 and sets the flag
                    ' that changes the product name in the caller's subject.
                    If IsRemoteTerminalSession(strRemoteSessionDescription) Then
                        Dim strCode3RemoteSession As String = BuildXmlString("ActivationRequestCode3_RemoteTerminalSessionDescription", strRemoteSessionDescription, False, False, False, True)
                        strCode3 &= strCode3RemoteSession
                        bTerminalServerSession = True
                    End If

                    ' Code3 and the raw request code are wrapped, joined after Code2 and passed
                    ' through SimpleEncrypt. The CodeMeter request and the machine identifiers
                    ' therefore appear only inside ActivationRequestCodeAll, while the contact
                    ' fields stay readable.
                    Dim strCode3Xml As String = BuildXmlString("ActivationRequestCode3", strCode3, False, True, False, True) & vbCrLf
                    Dim strCodeXml As String = BuildXmlString("ActivationRequestCode", strRequestCode, False, True, False, True) & vbCrLf
                    Dim strEncrypted As String = SimpleEncrypt(strCode2 & strCode3Xml & strCodeXml)
                    Dim strCodeAll As String = BuildXmlString("ActivationRequestCodeAll", strEncrypted, False, True, True, True)

                    ' Role and country names are resolved with language id 1033, whatever the
                    ' interface language; an empty combo tag falls back to id "0".
                    Dim strRole As String = GetRoleNameGivenId(CType(CInt(GetComboSelectedItemTag(cbRole, "0")), eRoleType), LANGUAGE_ID_EN_US_ENGLISH)
                    Dim strCountry As String = GetCountryNameGivenId(CInt(GetComboSelectedItemTag(cbCountry, "0")), LANGUAGE_ID_EN_US_ENGLISH, False, False)

                    ' Element order is the dongle serial if any, then the feature set and serial
                    ' number, then the product and contact fields, with ActivationRequestCodeAll
                    ' always last.
                    strBody = strBody & BuildXmlString("ActivationProduct", "CalvaTro", False, False, False, True) & vbCrLf &
                                        BuildXmlString("ProductId", CStr(modWibuCmStick_Shared.WibuProductCode), False, False, False, True) & vbCrLf &
                                        BuildXmlString("ProgramName", strProgramName, False, False, False, True) & vbCrLf &
                                        BuildXmlString("ProgramVersion", VerConfig.ProgramVersion.VersionDisplay, False, False, False, True) & vbCrLf &
                                        BuildXmlString("LangId", CStr(ProgramOptions.LangaugeID), False, False, False, True) & vbCrLf &
                                        BuildXmlString("Salutation", cbSalutation.Text, False, False, False, True) & vbCrLf &
                                        BuildXmlString("FirstName", txtFirstName.Text, False, False, False, True) & vbCrLf &
                                        BuildXmlString("LastName", txtLastName.Text, False, False, False, True) & vbCrLf &
                                        BuildXmlString("Title", txtTitle.Text, False, False, False, True) & vbCrLf &
                                        BuildXmlString("Role", strRole, False, False, False, True) & vbCrLf &
                                        BuildXmlString("Company", txtCompany.Text, False, False, False, True) & vbCrLf &
                                        BuildXmlString("WebSite", txtWebSite.Text, False, False, True, True) & vbCrLf &
                                        BuildXmlString("Email", txtEmail.Text, False, False, True, True) & vbCrLf &
                                        BuildXmlString("Phone", txtPhone.Text, False, False, False, True) & vbCrLf &
                                        BuildXmlString("Address", txtAddress.Text, False, False, False, True) & vbCrLf &
                                        BuildXmlString("CitySateProvince", txtCityStateProvince.Text, False, False, False, True) & vbCrLf &
                                        BuildXmlString("ZipPostalCode", txtZipPostalCode.Text, False, False, False, True) & vbCrLf &
                                        BuildXmlString("Country", strCountry, False, False, False, True) & vbCrLf &
                                        BuildXmlString("CodeMeterVersion", GetCodeMeterVersion(Nothing, False).VersionDisplay, False, False, False, True) & vbCrLf &
                                        strCodeAll
                    strBody &= vbCrLf & " " & vbCrLf
                End If
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
        Return strBody
    End Function

#End Region

#Region " Form Level Control Events "

#Region " License "

    ''' <summary>
    ''' Clicking the list checks its radio button, so the chosen entry is the one GetMessageBody
    ''' uses.
    ''' </summary>
    Private Sub cbExistingLicenses_Click(sender As Object, e As EventArgs) Handles cbExistingLicenses.Click
        rbExistingLicense.Checked = True
    End Sub

#End Region

#Region " Features "

    Private Sub rbVersions_CheckedChanged(sender As Object, e As EventArgs) Handles rbStandardVersions.CheckedChanged, rbManufacturerVersions.CheckedChanged, rbTrialVersions.CheckedChanged, rbEducationVersions.CheckedChanged
        UpdateFeatureSetPageLayout()
    End Sub

    Private Sub cbFeatureSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbManufacturerVersionFeatureSet.SelectedIndexChanged, cbStandardVersionFeatureSet.SelectedIndexChanged, cbTrialVersionFeatureSet.SelectedIndexChanged, cbEducationVersionFeatureSet.SelectedIndexChanged
        UpdateFeatureSetPageLayout()
    End Sub

    ''' <summary>
    ''' Each feature-set combo is enabled only while its radio button is checked. The trial,
    ''' education and manufacturer options and the education help button are shown only for a CmAct
    ''' firm code, while the standard option is always visible.
    ''' </summary>
    Private Sub UpdateFeatureSetPageLayout()
        Try
            If bInit = False Then
                Exit Sub
            End If

            cbTrialVersionFeatureSet.Enabled = rbTrialVersions.Checked
            cbEducationVersionFeatureSet.Enabled = rbEducationVersions.Checked
            cbStandardVersionFeatureSet.Enabled = rbStandardVersions.Checked
            cbManufacturerVersionFeatureSet.Enabled = rbManufacturerVersions.Checked

            Dim bVersionVisible As Boolean = IsCmActFirmCode(modWibuCmStick_Shared.WibuFirmCode)
            rbTrialVersions.Visible = bVersionVisible
            cbTrialVersionFeatureSet.Visible = bVersionVisible

            rbEducationVersions.Visible = bVersionVisible
            cbEducationVersionFeatureSet.Visible = bVersionVisible
            btnEducationVersionHelp.Visible = bVersionVisible

            rbManufacturerVersions.Visible = bVersionVisible
            cbManufacturerVersionFeatureSet.Visible = bVersionVisible

            rbStandardVersions.Visible = True

            ' The serial-number fields appear only when the selected feature set requires a serial
            ' and the firm code is CmAct; with a dongle firm code they stay hidden even if a
            ' serial is required.
            Dim bSnVisible As Boolean = If(FeatureSetRequiresSerialNumber(GetSelectedFeatureSetId(), False) = False, False, bVersionVisible)
            lblSerialNumber.Visible = bSnVisible
            txtSerialNumber.Visible = bSnVisible
            lblSerialNumberHint.Visible = False

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub btnVersionHelp_Click(sender As Object, e As EventArgs) Handles btnEducationVersionHelp.Click, btnStandardVersionHelp.Click
        Try
            Dim btn As Button = CType(sender, Button)
            ' Half the width difference between the form and its client area stands for the side
            ' border, and the height difference minus that border stands for the title bar. Adding
            ' the panel offset here and the radio button offset below places the tip just under
            ' that button.
            Dim pt As New Point(CInt((Me.Width - Me.ClientRectangle.Width) / 2 + tlpProgramVersion.Left),
                                CInt(Me.Height - Me.ClientRectangle.Height - (Me.Width - Me.ClientRectangle.Width) / 2 + tlpProgramVersion.Top + 2))
            Dim strTitle As String = ""
            Dim strToolTip As String = ""

            If btn.Name = btnEducationVersionHelp.Name Then
                strTitle = rbEducationVersions.Text
                strToolTip = GetMsg(2734)
                pt.X = pt.X + rbEducationVersions.Left
                pt.Y = pt.Y + rbEducationVersions.Bottom
            Else
                strTitle = rbStandardVersions.Text
                strToolTip = GetMsg(1594)
                pt.X = pt.X + rbStandardVersions.Left
                pt.Y = pt.Y + rbStandardVersions.Bottom
            End If

            With ToolTip1
                .ToolTipTitle = strTitle
                ' The tip stays for 3000 ms.
                .Show(strToolTip, Me, pt, 3000)
            End With

        Catch ex As Exception
            ErrorHandler()
        End Try
    End Sub

#End Region

#Region " Job Title "

    Private Sub btnJobTitleHelp_Click(sender As Object, e As EventArgs) Handles btnJobTitleHelp.Click
        Try
            With ToolTip1
                .ToolTipTitle = GetMsg(2729, "", "", eGetMsgForceCase.None, -1, False)
                ' Same border arithmetic as the version help, placing the tip 2 pixels below the
                ' job title box.
                .Show(GetMsg(2730, "", "", eGetMsgForceCase.None, -1, False), Me, CInt(((Me.Width - Me.ClientRectangle.Width) / 2) + tlpContactInfo.Left + txtTitle.Left), CInt(Me.Height - Me.ClientRectangle.Height - ((Me.Width - Me.ClientRectangle.Width) / 2) + tlpContactInfo.Top + txtTitle.Bottom + 2), 3000)
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

#End Region

#Region " License Location "

    ''' <summary>
    ''' Clicking either label checks the matching licence-type radio button.
    ''' </summary>
    Private Sub lblLicenseTypeACT_DGL_Click(sender As Object, e As EventArgs) Handles lblLicenseTypeACT.Click, lblLicenseTypeDGL.Click
        Try
            Dim lbl As Label = CType(sender, Label)
            If lbl.Name = lblLicenseTypeACT.Name Then
                rbLicenseTypeACT.Checked = True
            Else
                rbLicenseTypeDGL.Checked = True
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Wired only to the DGL radio's event; it shows whichever location panel matches the checked
    ''' licence type.
    ''' </summary>
    Private Sub rbLicenseTypeDGL_CheckedChanged(sender As Object, e As EventArgs) Handles rbLicenseTypeDGL.CheckedChanged
        tlpActLocation.Visible = rbLicenseTypeACT.Checked
        tlpDglLocation.Visible = rbLicenseTypeDGL.Checked
    End Sub

    Private Sub mebNetworkDglSN_Enter(sender As Object, e As EventArgs) Handles mebNetworkSearchDglSN.Enter
        If bInit = False Then
            Exit Sub
        End If

        ' Typing into the network search box implies a dongle licence, so the DGL type is checked.
        rbLicenseTypeDGL.Checked = True
    End Sub

    Private Sub cbActLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbActLocation.SelectedIndexChanged
        If bInit = False Then
            Exit Sub
        End If

        ' Any ACT location choice checks the ACT type, and the server name row shows only for the
        ' Network index.
        rbLicenseTypeACT.Checked = True
        tlpActServerName.Visible = (cbActLocation.SelectedIndex = eLicenseLocation.Network)
    End Sub

    Private Sub cbDglLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDglLocation.SelectedIndexChanged
        If bInit = False Then
            Exit Sub
        End If

        ' The found-serial label is hidden first so an earlier search result is not shown for a
        ' new choice; a Local choice is checked at once.
        lblDglSnFound.Visible = False
        If cbDglLocation.SelectedIndex = eLicenseLocation.Local Then
            IsLicenseLocationValid(False)
        End If
        tlpNetworkSearchDglSN.Visible = (cbDglLocation.SelectedIndex = eLicenseLocation.Network)

    End Sub

    Private Sub btnLicenseLocationTest_Click(sender As Object, e As EventArgs) Handles btnLicenseLocationTestDgl.Click, btnLicenseLocationTestAct.Click
        IsLicenseLocationValid(False)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Registered before InitializeComponent, so errors raised while the controls are built are
    ''' also reported. The AppDomain event only reports; the runtime still ends the process after
    ''' it.
    ''' </summary>
    Public Sub New()
        AddHandler Application.ThreadException, AddressOf OnThreadException
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionEventRaised
        InitializeComponent()
    End Sub

    Private Sub OnThreadException(sender As Object, e As ThreadExceptionEventArgs)
        MsgBox(e.Exception.Message, MsgBoxStyle.Critical, "Main form: OnThreadException")
    End Sub

    Public Sub UnhandledExceptionEventRaised(sender As Object, e As UnhandledExceptionEventArgs)
        MsgBox(e.ExceptionObject.ToString(), MsgBoxStyle.Critical, "Main form: UnhandledExceptionEventRaised")
    End Sub

End Class
