Module modVersionConfig
    ''' <summary>
    ''' Holds the product identity and the license-activation email recipients; SetVerConfig fills
    ''' in only the name, display name, company and version, and leaves the license fields at their
    ''' defaults.
    ''' </summary>
    Structure stVerConfig
        Dim ProductName As String
        Dim DisplayName As String
        Dim ProgramVersion As EmailWizard.stVersion
        Dim Company As String

        Dim LicenseActivationUpgradeButtonOnAboutForm As Boolean

        Dim LicenseActivationEmailMsgToEmail As String
        Dim LicenseActivationEmailMsgToName As String
        Dim LicenseActivationEmailMsgCcEmail As String
        Dim LicenseActivationEmailMsgCcName As String
    End Structure

    ''' <summary>
    ''' Single shared instance read by GetErrorHandlerProgramVersion, so SetVerConfig must run first
    ''' for that function to return a real version string.
    ''' </summary>
    Public VerConfig As stVerConfig

    Public Sub SetVerConfig()
        Try
            With VerConfig
                modRegistry.DEFAULT_REG_PATH = modVerConfigRoutines_Shared.GetDefaultRegistryPath(-1, -1, "", False)
                ' The language ID must be set and then checked before the language table loads,
                ' because GetMsg below reads from that table.
                modGlobalVars.ProgramOptions.LangaugeID = modLanguage_Shared.GetLanguageId()
                modLanguage_Shared.EnsureLanguageIdSupported()
                modLanguage.LoadLanguageTable()
                .ProductName = "SERVOsoft"
                ' ProductName is assigned first because it is passed into GetMsg for message 2600.
                .DisplayName = modLanguage.GetMsg(2600, .ProductName, "", modLanguage.eGetMsgForceCase.None, -1, False)
                .Company = "RenlaNex"

                modVersion_Shared.GetProgramVersion(.ProgramVersion, "")
            End With
            Exit Sub
        Catch ex As System.Exception
            modErrorHandler_Shared.ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub
End Module
