Module modLicenseActivationWizard_Shared
    ''' <summary>
    ''' Stored in stWizardConfig.Mode. LicenseActivation has the value 0, so a fresh WizardConfig
    ''' starts in that mode.
    ''' </summary>
    Public Enum eLicenseActivationWizardMode
        LicenseActivation
        ContactInfoOnly
    End Enum
End Module
