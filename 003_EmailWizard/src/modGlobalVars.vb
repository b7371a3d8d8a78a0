Module modGlobalVars

    ''' <summary>
    ''' Value-type container of folder paths: copying it into a local and editing that copy leaves
    ''' the global unchanged.
    ''' </summary>
    Structure stProgramFolders
        Dim AppLocation As String
        Dim AppDataCommon As String
        Dim MyDocuments As String
        Dim LanguageLocation As String
        Dim TempLocation As String
        Dim ErrorLogsLocation As String
        Dim UserConfigMyDocs As String
        ''' <summary>
        ''' The option file paths are nested here rather than kept as separate globals.
        ''' </summary>
        Dim ProgramOptions As stProgramOptionFolders
    End Structure

    Structure stProgramOptionFolders
        Dim GeneralPathAndFilename As String
    End Structure

    Structure stProgramOptions
        ''' <summary>
        ''' SetVerConfig fills this from GetLanguageId before the language table is loaded.
        ''' </summary>
        Dim LangaugeID As Long
    End Structure

    'Folders are set in modFolders.ConfigureFolders
    Public ProgramFolders As stProgramFolders  'Global Vars because these folders can change with a program option

    Public ProgramOptions As stProgramOptions

    Public SendEmailConfig As EmailWizard.modEmailWizard_Shared.stSendEmailConfig
End Module
