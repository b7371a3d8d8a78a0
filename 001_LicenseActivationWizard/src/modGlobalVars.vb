Imports CodeMeter
Imports CodeMeter.CmAccess2

''' <summary>
''' These module fields are shared by the whole program and start as structure defaults: Nothing
''' strings, False flags, zero numbers and Mode set to LicenseActivation.
''' </summary>
Module modGlobalVars
    Public ProgramFolders As stProgramFolders
    Public ProgramOptions As stProgramOptions
    Public WizardConfig As stWizardConfig
    ''' <summary>
    ''' This array is Nothing until something assigns it, so code must check for that before reading
    ''' its length or elements.
    ''' </summary>
    Public ExistingLicense() As stExistingLicense

    Public Structure stExistingLicense
        Dim ProductName As String
        Dim CmBoxEntry As CmBoxEntry2
        Dim CmBoxInfo As CmBoxInfo
    End Structure

    Public Structure stProgramFolders
        Dim AppLocation As String
        Dim AppDataCommon As String
        Dim MyDocuments As String
        Dim LanguageLocation As String
        Dim LicenseLocation As String
        Dim TempLocation As String
        Dim ErrorLogsLocation As String
        Dim UserConfigMyDocs As String
        ''' <summary>
        ''' A nested structure, so its path string starts as Nothing along with the other folder
        ''' fields until it is assigned.
        ''' </summary>
        Dim ProgramOptions As stProgramOptionFolders
    End Structure


    Public Structure stProgramOptionFolders
        Dim GeneralPathAndFilename As String
    End Structure

    Public Structure stProgramOptions
        Dim LangaugeID As Long
    End Structure

    Public Structure stWizardConfig
        Dim Mode As eLicenseActivationWizardMode
        Dim LicenseTypeIsDGL As Boolean
        Dim SERVOsoftExePathAndFilename As String
        Dim bUpgradeLicense As Boolean
    End Structure

End Module
