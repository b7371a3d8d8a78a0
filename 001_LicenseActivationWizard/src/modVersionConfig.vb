''' <summary>
''' Fills the shared VerConfig structure at startup and also sets the default registry path and the
''' language ID. SetVerConfig picks the language ID, checks it and loads the language table before
''' it looks up the display name, then reads the program version. Any exception goes to ErrorHandler
''' and leaves the fields after the failing step unset.
''' </summary>
Module modVersionConfig
    Public VerConfig As stVerConfig
    Public Structure stVerConfig
        Public ProductName As String
        Public DisplayName As String
        Public ProgramVersion As stVersion
        Public Company As String
        Public LicenseActivationUpgradeButtonOnAboutForm As Boolean

        Public LicenseActivationEmailMsgToEmail As String
        Public LicenseActivationEmailMsgToName As String
        Public LicenseActivationEmailMsgCcEmail As String
        Public LicenseActivationEmailMsgCcName As String
    End Structure

    Public Sub SetVerConfig()


        Try
            With VerConfig

                DEFAULT_REG_PATH = GetDefaultRegistryPath(-1, -1, "", False)

                ProgramOptions.LangaugeID = GetLanguageId()
                EnsureLanguageIdSupported()

                LoadLanguageTable()

                .ProductName = "SERVOsoft"
                .DisplayName = GetMsg(1520, .ProductName, "", eGetMsgForceCase.None, -1, False)
                .Company = "RenlaNex"


                GetProgramVersion(.ProgramVersion, "")


            End With


        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

End Module
