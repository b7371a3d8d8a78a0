Imports Microsoft.VisualBasic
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

    ''' <summary>
    ''' Startup order matters: DEFAULT_REG_PATH is set before LoadOptions reads registry values
    ''' under it, and the language table is loaded before GetMsg is called for DisplayName.
    ''' </summary>
    Public Sub SetVerConfig()
        Try
            With VerConfig
                DEFAULT_REG_PATH = GetDefaultRegistryPath(-1, -1, "", False)
                Call LoadOptions()
                ' Runs after LoadOptions, which has just filled ProgramOptions.LangaugeID.
                Call EnsureLanguageIdSupported()
                Call LoadLanguageTable()

                .ProductName = "SERVOsoft"
                .DisplayName = GetMsg(1227, "SERVOsoft", "", eGetMsgForceCase.None, -1, False)

                .Company = "RenlaNex"
                Call GetProgramVersion(.ProgramVersion, "")
            End With
        Catch ex As Exception
            ' Any failure goes to ErrorHandler, and fields assigned before the failure keep their
            ' values, so VerConfig may be only partly filled.
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Requires DEFAULT_REG_PATH to be set first, which SetVerConfig does before calling this.
    ''' </summary>
    Public Sub LoadOptions()
        Try
            With ProgramOptions
                .LangaugeID = GetLanguageId()
                ' The last argument differs between the two reads, 0 here and 1 for CmDglNwSearch;
                ' the result is converted to Boolean on assignment, so any nonzero value means
                ' True.
                .CmActNwSearchEnabled = ReadRegistry(Microsoft.Win32.RegistryHive.CurrentUser, DEFAULT_REG_PATH, "CmActNwSearch", 0)
                .CmDglNwSearchEnabled = ReadRegistry(Microsoft.Win32.RegistryHive.CurrentUser, DEFAULT_REG_PATH, "CmDglNwSearch", 1)
            End With
        Catch ex As Exception
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Persists only the two network-search flags.
    ''' </summary>
    Public Sub SaveOptions()
        Try
            With ProgramOptions
                ' VB converts True to -1, so Math.Abs(CInt(True)) writes 1 and False writes 0, the
                ' same 0/1 form that LoadOptions reads back.
                Call WriteRegistry(Microsoft.Win32.RegistryHive.CurrentUser, DEFAULT_REG_PATH, "CmActNwSearch", Math.Abs(CInt(.CmActNwSearchEnabled)), False)
                Call WriteRegistry(Microsoft.Win32.RegistryHive.CurrentUser, DEFAULT_REG_PATH, "CmDglNwSearch", Math.Abs(CInt(.CmDglNwSearchEnabled)), False)
            End With
        Catch ex As Exception
            Call ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

End Module
