Imports Microsoft.VisualBasic
Module modGlobalVars
    ''' <summary>
    ''' Process-wide shared state: LoadOptions fills ProgramOptions and SaveOptions writes part of
    ''' it back.
    ''' </summary>
    Public ProgramFolders As stProgramFolders
    Public ProgramOptions As stProgramOptions

    Public Structure stProgramOptionFolders
        Public GeneralPathAndFilename As String
    End Structure

    Public Structure stProgramFolders
        Public AppLocation As String
        Public AppDataCommon As String
        Public MyDocuments As String
        Public LanguageLocation As String
        Public TempLocation As String
        Public ErrorLogsLocation As String
        Public UserConfigMyDocs As String
        Public ProgramOptions As stProgramOptionFolders
    End Structure

    Public Structure stProgramOptions
        ''' <summary>
        ''' Set by LoadOptions from GetLanguageId, but SaveOptions never writes it.
        ''' </summary>
        Public LangaugeID As Long
        ''' <summary>
        ''' Both flags are stored in the CurrentUser registry as 0 or 1, read by LoadOptions and
        ''' written by SaveOptions.
        ''' </summary>
        Public CmActNwSearchEnabled As Boolean
        Public CmDglNwSearchEnabled As Boolean
    End Structure

End Module
