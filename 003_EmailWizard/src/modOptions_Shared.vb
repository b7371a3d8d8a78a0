''' <summary>
''' These are bare file names with no folder part, so callers must join them to a folder path before
''' use.
''' </summary>
Module modOptions_Shared
    Public Const PROGRAM_OPTIONS_GENERAL_FILENAME As String = "ProgramOptionsGeneral.xml"
    Public Const PROGRAM_OPTIONS_ADMIN_FILENAME As String = "ProgramOptionsAdmin.xml"
    Public Const PROGRAM_OPTIONS_RECENT_LIST_FILENAME As String = "ProgramOptionsRecentList.xml"
    Public Const ADMIN_USER_SETTINGS_FILENAME As String = "AdminOverrideSettings.xml"
    Public Const PROGRAM_OPTIONS_PRINT_FILENAME As String = "ProgramOptionsPrint.xml"
End Module
