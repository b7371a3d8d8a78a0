Imports Microsoft.Win32
Imports LicenseActivationWizard.modCountries_Shared
Imports LicenseActivationWizard.modFileAndFolderFunctions
Imports LicenseActivationWizard.modGlobalRoutines_Shared
Imports LicenseActivationWizard.modGlobalVars
Imports LicenseActivationWizard.modLicenseActivationWizard_Shared
Imports LicenseActivationWizard.modWibuCmStick
Imports LicenseActivationWizard.modWibuCmStick_Shared
Imports LicenseActivationWizard.modLanguage
Imports LicenseActivationWizard.modWibuLicense_Shared
Imports LicenseActivationWizard.modRegistry
Imports LicenseActivationWizard.modErrorHandler_Shared
Imports LicenseActivationWizard.modUserContact_Shared
Imports LicenseActivationWizard.modVersionConfig

Partial Public Class frmLicenseActivationWizard
    Inherits System.Windows.Forms.Form

    Private Sub LoadFeatureSetLists()
        'Load Trial Version Feature Set List:
        Try
            ' Read once at the start because it decides whether the standard list also gets
            ' feature set "003".
            Dim bIsCodeMeterAct As Boolean = IsCmActFirmCode(WibuFirmCode)
            Dim sStandardFeatureSetSelectedText As String
            If Not bFeatureSetListsLoaded Then
                ' The DataSource is cleared before Items.Clear, since a bound ComboBox does not
                ' allow its Items to be changed directly.
                cbTrialVersionFeatureSet.DataSource = Nothing
                cbTrialVersionFeatureSet.Items.Clear()
                Dim tblTrialVersionFeatureSetList As DataTable = New DataTable
                AddFeatureSetToTableList(tblTrialVersionFeatureSetList, "004", False)
                ' CInt("004") passes 4 here, while the standard and manufacturer lists pass -1.
                LoadComboBoxListFromDataTable(tblTrialVersionFeatureSetList, "Id", "Name",
                                                cbTrialVersionFeatureSet, CInt("004"), False, False, "", "", "")
            End If

            'Load Education Version Feature Set List:
            If Not bFeatureSetListsLoaded Then
                cbEducationVersionFeatureSet.DataSource = Nothing
                cbEducationVersionFeatureSet.Items.Clear()
                Dim tblEducationVersionFeatureSetList As DataTable = New DataTable
                AddFeatureSetToTableList(tblEducationVersionFeatureSetList, "007", False)
                LoadComboBoxListFromDataTable(tblEducationVersionFeatureSetList, "Id", "Name",
                                                cbEducationVersionFeatureSet, CInt("007"), False, False, "", "", "")
            End If

            'Load Standard Version Feature Set List:
            sStandardFeatureSetSelectedText = cbStandardVersionFeatureSet.Text
            cbStandardVersionFeatureSet.DataSource = Nothing
            cbStandardVersionFeatureSet.Items.Clear()
            Dim tblStandardVersionFeatureSetList As DataTable = New DataTable
            If bIsCodeMeterAct Then AddFeatureSetToTableList(tblStandardVersionFeatureSetList, "003", False)
            AddFeatureSetToTableList(tblStandardVersionFeatureSetList, "002", False)
            AddFeatureSetToTableList(tblStandardVersionFeatureSetList, "001", False)
            LoadComboBoxListFromDataTable(tblStandardVersionFeatureSetList, "Id", "Name",
                                                cbStandardVersionFeatureSet, -1, False, False, "", "", "")
            cbStandardVersionFeatureSet.Text = sStandardFeatureSetSelectedText

            'Load Manufacturers Version Feature Set List:
            If Not bFeatureSetListsLoaded Then
                cbManufacturerVersionFeatureSet.DataSource = Nothing
                cbManufacturerVersionFeatureSet.Items.Clear()
                Dim tblManufacturerVersionFeatureSetList As DataTable = New DataTable
                ' The rows show in the order they are added here, not in numeric order.
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "107", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "104", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "109", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "120", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "115", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "116", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "112", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "108", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "119", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "118", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "106", False)
                AddFeatureSetToTableList(tblManufacturerVersionFeatureSetList, "103", False)
                LoadComboBoxListFromDataTable(tblManufacturerVersionFeatureSetList, "Id", "Name",
                                                cbManufacturerVersionFeatureSet, -1, False, False, "", "", "")
            End If

        Catch
            ' Every method in this form catches all exceptions and sends them to ErrorHandler. A
            ' failure part way through leaves the lists that were already loaded in place and
            ' returns normally.
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
        End Try
    End Sub

    Private Sub AddFeatureSetToTableList(ByRef tbl As DataTable, ByVal FeatureSet As String, Optional ByVal bFeatureSetIncludeAdditionalPostfix As Boolean = False)
        Try
            ' The String parameter is compared with an Integer constant, so the separator row is
            ' requested by passing "-999". Ids such as "004" convert to 4 and fall through to the
            ' name lookup.
            If FeatureSet = FEATURE_SET_ID_SEPARATOR Then
                AddToTableList(tbl, CStr(FEATURE_SET_ID_SEPARATOR), "-------------------------", False)
            Else
                AddToTableList(tbl, FeatureSet, GetFeatureSetNameGivenId(FeatureSet, bFeatureSetIncludeAdditionalPostfix), False)
            End If
        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
        End Try
    End Sub

    Private Function IsTrialFeatureSet(ByVal FeatureSet As String) As Boolean
        Try
            ' Only the exact strings "004" and "005" count, so "4" or " 004" return False.
            Select Case FeatureSet
                Case "004",
                     "005"
                    Return True
                Case Else
                    Return False
            End Select
        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' The order matters. LoadFeatureSetLists must run while bFeatureSetListsLoaded is still False,
    ''' so that every list exists before the saved feature set is matched against them. The flag is
    ''' only set further down.
    ''' </summary>
    Private Sub LoadFeatureSetSerialAndContactInfo()
        Try
            'Set page layout and load feature set lists, etc:
            UpdateFeatureSetPageLayout()
            LoadFeatureSetLists()

            'Load salutation list:
            LoadSalutationsList(cbSalutation)

            'Load role list:
            LoadRolesList(cbRole, False)

            'Load Country List:
            cbCountry.MaxDropDownItems = 20
            LoadCountriesListInComboBox(cbCountry, CInt(ProgramOptions.LangaugeID), -1, True, False, False)


            'Load serial and contact info from the registry:
            Dim Key As String = DEFAULT_REG_PATH

            'Feature Set:
            If Not bFeatureSetListsLoaded Then
                ' Feature sets are stored as their id text, for example "107".
                Dim FeatureSet As String = ReadRegistry(RegistryHive.CurrentUser, Key, "ActivationFeatureSet", "")
                ' Example: "107" is numeric and greater than 0, so all four combos are searched.
                ' Only the manufacturer list holds that tag, so only rbManufacturerVersions ends
                ' up checked. "0" (what GetSelectedFeatureSetId saves when nothing was selected)
                ' and "" both fall through to the firm-code default below.
                If IsNumeric(FeatureSet) AndAlso CInt(FeatureSet) > 0 Then
                    SetComboSelectedItemGivenTag(cbTrialVersionFeatureSet, FeatureSet)
                    SetComboSelectedItemGivenTag(cbEducationVersionFeatureSet, FeatureSet)
                    SetComboSelectedItemGivenTag(cbStandardVersionFeatureSet, FeatureSet)
                    SetComboSelectedItemGivenTag(cbManufacturerVersionFeatureSet, FeatureSet)
                    rbTrialVersions.Checked = (GetComboSelectedItemTag(cbTrialVersionFeatureSet, "") = FeatureSet)
                    rbEducationVersions.Checked = (GetComboSelectedItemTag(cbEducationVersionFeatureSet, "") = FeatureSet)
                    rbStandardVersions.Checked = (GetComboSelectedItemTag(cbStandardVersionFeatureSet, "") = FeatureSet)
                    rbManufacturerVersions.Checked = (GetComboSelectedItemTag(cbManufacturerVersionFeatureSet, "") = FeatureSet)
                ElseIf IsCmActFirmCode(WibuFirmCode) Then
                    rbTrialVersions.Checked = True
                Else
                    rbStandardVersions.Checked = True
                End If
                ' This is set after the first full pass, so the registry's feature set is applied
                ' only once per form instance.
                bFeatureSetListsLoaded = True
            End If
            ' On later calls the saved feature set is not read again. The current radio choice
            ' is kept, except that a stick firm code always forces the standard group, also over
            ' the saved feature set on the first call.
            If IsCmStickFirmCode(WibuFirmCode) Then
                rbStandardVersions.Checked = True
            End If

            'Serial Number:
            txtSerialNumber.Text = ReadRegistry(RegistryHive.CurrentUser, Key, "ActivationSerial", "")

            'User's Contact Info:
            cbSalutation.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "Salutation", "")
            ' Contact fields come from a "Contact\" subkey under the same path, joined by plain
            ' concatenation. That means DEFAULT_REG_PATH has to end with a backslash. Missing
            ' values load as empty text.
            txtFirstName.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "FirstName", "")
            txtLastName.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "LastName", "")
            txtTitle.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "TitleRole", "")
            ' Role and country are stored as item tags rather than display text, so that they map
            ' back to the same entry.
            SetComboSelectedItemGivenTag(cbRole, ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "Role", ""))
            txtCompany.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "Company", "")
            txtWebSite.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "WebSite", "")
            txtEmail.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "Email", "")
            txtPhone.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "Phone", "")
            txtAddress.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "Address", "")
            txtCityStateProvince.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "CityStateProvince", "")
            txtZipPostalCode.Text = ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "ZipPostalCode", "")
            SetComboSelectedItemGivenTag(cbCountry, ReadRegistry(RegistryHive.CurrentUser, Key & "Contact\", "Country", ""))

        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The radio buttons are checked in a fixed order, and manufacturer is the fallback when none
    ''' of the first three is checked. GetSelectedFeatureSetId follows the same order, so the text
    ''' and the id always come from the same combo.
    ''' </summary>
    Private Function GetSelectedFeatureSetText() As String
        Try
            If rbTrialVersions.Checked Then
                Return cbTrialVersionFeatureSet.Text
            ElseIf rbEducationVersions.Checked Then
                Return cbEducationVersionFeatureSet.Text
            ElseIf rbStandardVersions.Checked Then
                Return cbStandardVersionFeatureSet.Text
            Else
                Return cbManufacturerVersionFeatureSet.Text
            End If

        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        Finally

        End Try
    End Function

    Private Function GetSelectedFeatureSetId() As String
        Try
            If rbTrialVersions.Checked Then
                ' "0" is returned when the combo has no selection. When that is saved and loaded
                ' again, it fails the greater-than-zero test in
                ' LoadFeatureSetSerialAndContactInfo.
                Return GetComboSelectedItemTag(cbTrialVersionFeatureSet, "0")
            ElseIf rbEducationVersions.Checked Then
                Return GetComboSelectedItemTag(cbEducationVersionFeatureSet, "0")
            ElseIf rbStandardVersions.Checked Then
                Return GetComboSelectedItemTag(cbStandardVersionFeatureSet, "0")
            Else
                Return GetComboSelectedItemTag(cbManufacturerVersionFeatureSet, "0")
            End If
        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        Finally

        End Try
    End Function

    Private Sub SaveSerialAndContactInfo()
        Try
            ' This writes the same value names that LoadFeatureSetSerialAndContactInfo reads. Any
            ' value renamed here must also be renamed there, or it will no longer be restored.
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH, "ActivationFeatureSet", GetSelectedFeatureSetId, False)

            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH, "ActivationSerial", txtSerialNumber.Text, False)

            'Write the contact info for the user in the registry (conact info subkey):
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "Salutation", cbSalutation.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "FirstName", txtFirstName.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "LastName", txtLastName.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "TitleRole", txtTitle.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "Role", GetComboSelectedItemTag(cbRole, "0"), False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "Company", txtCompany.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "WebSite", txtWebSite.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "Email", txtEmail.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "Phone", txtPhone.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "Address", txtAddress.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "CityStateProvince", txtCityStateProvince.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "ZipPostalCode", txtZipPostalCode.Text, False)
            WriteRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "Country", GetComboSelectedItemTag(cbCountry, "0"), False)

        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally

        End Try
    End Sub

    Private Sub btnActivateLicense_Click(sender As Object, e As EventArgs) Handles btnActivateLicense.Click
        Dim sLicenseUpdateFilePathAndFilename As String
        Try
            ' The update file has a fixed name inside the license folder, next to the request file
            ' built by GetWibuLicenseRequestPathAndFilename.
            sLicenseUpdateFilePathAndFilename = ProgramFolders.LicenseLocation & "License.WibuCmRaU"


            If FileExists(sLicenseUpdateFilePathAndFilename) = True Then
                ' ExecuteRemoteUpdateFile receives the update file and the current firm code and
                ' reports success as True.
                If ExecuteRemoteUpdateFile(sLicenseUpdateFilePathAndFilename, WibuFirmCode) = True Then 'WupiEngine

                    SetPrevNextEnabledCloseFinishVisible(True)   'Must set this to enable the Finish and Close buttons

                    Dim sMsg As String = GetMsg(1569, "", "", eGetMsgForceCase.None, -1, False)
                    ' For an upgrade, a second message is added and the main program is not
                    ' started.
                    If WizardConfig.bUpgradeLicense Then
                        sMsg = sMsg & vbCrLf & vbCrLf & GetMsg(1130, "", "", eGetMsgForceCase.None, -1, False)
                    End If

                    MsgBox(sMsg, vbInformation, VerConfig.DisplayName)

                    ' Exit Sub still runs the Finally block below, so
                    ' SetPrevNextEnabledCloseFinishVisible(False) runs after the True call above
                    ' on every path.
                    If WizardConfig.bUpgradeLicense = False Then LaunchSERVOsoft()
                    Exit Sub

                Else
                    'Failed try again or quit
                    If iNumActivationTries = MAX_ACTIVATION_TRIES Then
                        Close()  'Give up - just quit form
                    Else
                        iNumActivationTries += 1
                        ' This blocks the UI thread for one second before the user can retry.
                        System.Threading.Thread.Sleep(1000)  '1 second
                    End If
                End If
            Else
                ' A missing file shows its full expected path and ends the attempt without raising
                ' the retry count.
                MsgBox(GetMsg(1087, "", "", eGetMsgForceCase.None, -1, False) & ":     " & vbNewLine & vbNewLine & sLicenseUpdateFilePathAndFilename, vbCritical, VerConfig.DisplayName)
                Exit Sub
            End If

        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
            SetPrevNextEnabledCloseFinishVisible(False)
        End Try
    End Sub

    Private Sub LaunchSERVOsoft()
        Try
            ' The form is hidden first, so it is out of view while the program starts.
            Me.Hide()

            If FileExists(WizardConfig.SERVOsoftExePathAndFilename) Then
                ' The path is the file name itself, spaces and all (in quotes Mono would not find
                ' it). Close runs whether or not the file exists.
                System.Diagnostics.Process.Start(WizardConfig.SERVOsoftExePathAndFilename)
            End If

            Close()

        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally

        End Try
    End Sub

    Private Sub frmLicenseActivation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' With Or, the details are saved in every mode except ContactInfoOnly. In that mode
            ' they are saved only when bFinishButtonClosedForm is True. Closing through
            ' btnActivateLicense or the launch path also passes through this handler.
            If WizardConfig.Mode <> eLicenseActivationWizardMode.ContactInfoOnly Or bFinishButtonClosedForm Then
                'Record Serial Number and Contact Info For Later Forms:
                SaveSerialAndContactInfo()
            End If

        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally

        End Try
    End Sub

    Private Function GetWibuLicenseRequestPathAndFilename() As String
        Return ProgramFolders.LicenseLocation & "LicenseRequest.WibuCmRaC"
    End Function

    Private Sub btnCreateEmail_Click(sender As Object, e As EventArgs) Handles btnCreateEmail.Click,
                                                                                btnWebFormEmail.Click,
                                                                                btnSaveToFile.Click,
                                                                                btnCopyToClipboard.Click
        Try
            Dim bOKToSave As Boolean = False

            'Remove an existing inactive license request before creating a new one:
            Dim specifiedLicense As New stExistingLicense
            ' If an inactive license request already exists for this firm code, it has to be
            ' removed before a new one is made. If the removal returns False, no request is
            ' created.
            If InactiveLicenseRequestExists(WibuFirmCode, specifiedLicense, "") Then
                bOKToSave = RemoveExistingLicense(WibuFirmCode, specifiedLicense)
            Else
                bOKToSave = True
            End If

            If bOKToSave Then
                ' One handler serves four buttons, and the pressed one is told apart by its Name.
                ' For btnCopyToClipboard all three flags are False, which
                ' CreateLicenseActivationRequest receives as the clipboard case.
                Dim WhichButtonWasPressed As Control = DirectCast(sender, Control)
                Dim bCreatingWebFormEmail As Boolean = (WhichButtonWasPressed.Name = btnWebFormEmail.Name)
                Dim bSavingLicenseRequestToFile As Boolean = (WhichButtonWasPressed.Name = btnSaveToFile.Name)
                Dim bCreatingEmailAttachment As Boolean = (WhichButtonWasPressed.Name = btnCreateEmail.Name)

                Call CreateLicenseActivationRequest(bCreatingWebFormEmail, bSavingLicenseRequestToFile, bCreatingEmailAttachment)
            End If

        Catch
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally

        End Try
    End Sub

End Class
