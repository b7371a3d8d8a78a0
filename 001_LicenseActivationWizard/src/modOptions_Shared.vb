''' <summary>
''' These constants hold bare file names with no folder part. A folder must be joined on before any
''' of these files is opened.
''' </summary>
Module modOptions_Shared
    'Folder Manager
    Public Const PROGRAM_OPTIONS_GENERAL_FILENAME As String = "ProgramOptionsGeneral.xml"
    Public Const PROGRAM_OPTIONS_ADMIN_FILENAME As String = "ProgramOptionsAdmin.xml"
    Public Const PROGRAM_OPTIONS_RECENT_LIST_FILENAME As String = "ProgramOptionsRecentList.xml"
    Public Const ADMIN_USER_SETTINGS_FILENAME As String = "AdminOverrideSettings.xml"
    Public Const PROGRAM_OPTIONS_PRINT_FILENAME As String = "ProgramOptionsPrint.xml"
End Module
