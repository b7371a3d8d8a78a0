Option Strict On

''' <summary>
''' Holds the program-wide constants and two mutable shared values. As a VB module, its members are
''' reachable from the rest of the project without a qualifier, so renaming one affects every
''' caller.
''' </summary>
Module modGlobalVars_Shared

    ''' <summary>
    ''' Starts False and is not written anywhere in this module. IsRunningOnDevPC in
    ''' modHardwareIds_Shared returns its dev-machine answer rather than storing it here.
    ''' </summary>
    Public bRunningOnDevPC As Boolean = False

    ''' <summary>
    ''' This is a Public field rather than a Const because a Color structure cannot be a VB
    ''' constant, so any code can overwrite it at run time.
    ''' </summary>
    Public cPROGRESS_BAR_GREEN As Color = Color.FromArgb(96, 202, 96)

    Public Const MSG_ID_SaaS As String = "This product licensed as Software as a Service [SaaS]"
    Public Const MSG_ID_MAX_USERS_EXCEEDED As String = "Max users exceeded"
    Public Const MSG_ID_ACTIVE_USERS As String = "Active users"
    Public Const MSG_ID_UNABLE_TO_COPY_FOLDER As String = "Unable to copy folder"
    Public Const MSG_ID_STOP_SHOWING_THESE_ERRORS As String = "Stop showing these errors"
    Public Const MSG_ID_SERVOSOFT_CLOUD_USERS As String = "SERVOsoft Cloud Users"
    Public Const MSG_ID_NOT_NUMERIC As String = "Not Numeric"
    Public Const MSG_ID_MAPPING_FOLDERS As String = "Mapping folders"
    Public Const MSG_ID_NUMERIC_FORMAT As String = "Numeric Format"
    Public Const MSG_ID_TARGET_EXCEEDED As String = "Target Exceeded"

    Public Const PROGRAM_NAME_SERVOSOFT As String = "SERVOsoft"

    Public Const COMPANY_RENLANEX As String = "RenlaNex"

    Public Const gLICENSE_TYPE_CLOUD As String = "CLOUD"
    Public Const gCLOUD_USER_ADMIN As String = "admin"

    Public Const gGEARBOX_MOTOR_ADAPTERS_ENABLED As Boolean = False

    ''' <summary>
    ''' Separates licensed MAC addresses for OneLicenseMacExistsInLocalHardwareMacs. GetMacAddresses
    ''' joins local addresses with a literal "|", so the two must stay the same character.
    ''' </summary>
    Public Const COMMAND_LINE_SEPARATOR As String = "|"

    Public Const DEFAULT_DISPLAY_DATE_FORMAT As String = "yyyy-MM-dd"
    ''' <summary>
    ''' HH is the 24-hour clock, so these values sort correctly as text. The formal formats below
    ''' use h with tt for a 12-hour clock with an AM/PM designator.
    ''' </summary>
    Public Const DEFAULT_DISPLAY_DATE_TIME_FORMAT As String = "yyyy-MM-dd HH:mm:ss"
    Public Const DEFAULT_DISPLAY_DATE_TIME_FORMAT_NO_SECONDS As String = "yyyy-MM-dd HH:mm"

    Public Const DEFAULT_DISPLAY_DATE_FORMAL_LONG_FORMAT As String = "MMMM d, yyyy"
    Public Const DEFAULT_DISPLAY_DATE_FORMAL_FORMAT As String = "MMM d, yyyy"
    Public Const DEFAULT_DISPLAY_DATE_TIME_FORMAL_FORMAT As String = "MMM d, yyyy h:mm:ss tt"
    Public Const DEFAULT_DISPLAY_DATE_TIME_FORMAL_FORMAT_NO_SECONDS As String = "MMM d, yyyy h:mm tt"

    ''' <summary>
    ''' Underscores replace colons because Windows file names cannot contain colons. There are two
    ''' spaces between the date part and the time part.
    ''' </summary>
    Public Const DATE_TIME_FILENAME As String = "yyyy-MM-dd  HH_mm_ss"
    ''' <summary>
    ''' ffffff adds six fractional-second digits, which keeps names distinct for files created
    ''' within the same second.
    ''' </summary>
    Public Const DATE_TIME_WITH_MS_FILENAME As String = "yyyy-MM-dd  HH_mm_ss_ffffff"

    Public Const SQL_DATE_FORMAT As String = "yyyy-MM-dd"
    Public Const SQL_DATE_TIME_FORMAT As String = "yyyy-MM-dd HH:mm:ss"
    ''' <summary>
    ''' There is always at least one digit after the point: 2 gives "2.0" and 2.125 gives "2.125".
    ''' The point becomes the formatting culture's decimal separator unless an invariant culture is
    ''' passed.
    ''' </summary>
    Public Const SQL_DECIMAL_FORMAT As String = "0.0###############"                     'This format is used when decimals are to be inserted into the SQL statement
    ''' <summary>
    ''' With the same values, 2 gives "2" and 2.125 gives "2.125". Digits beyond the sixteenth
    ''' decimal place are rounded away.
    ''' </summary>
    Public Const SQL_DECIMAL_FORMAT_DECIMAL_ONLY_IF_NEEDED As String = "0.################"          'But this one shows no decimals at all if they are all 0's.

    Public Const MSG_BOX_END_SPACES As String = "     "

    ' for VDB3 Export
    Public Const DATABASE_FILE_EXT As String = "sdf"
    ' for VDB4 Export
    Public Const DATABASE_VDB4_EXT As String = "vdb4"
    ' for using Common pattern to create database wrappers based on connection type
    Public Const DATABASE_FILENAME_NO_EXT As String = "database"
    ''' <summary>
    ''' These names spell out DATABASE_FILENAME_NO_EXT and DATABASE_FILE_EXT by hand, so changing
    ''' either of those does not update them.
    ''' </summary>
    Public Const DATABASE_FILENAME As String = "database.sdf"
    Public Const DATABASE_EMPTY_FILENAME As String = "database-EMPTY.sdf"

    ''' <summary>
    ''' These are Windows locale identifiers (1033 is en-US, 2052 is zh-CN), usable with
    ''' CultureInfo's integer constructor.
    ''' </summary>
    Public Const LANG_ID_ENGLISH As Integer = 1033
    Public Const LANG_ID_GERMAN As Integer = 1031
    Public Const LANG_ID_FRENCH As Integer = 1036
    Public Const LANG_ID_ITALIAN As Integer = 1040
    Public Const LANG_ID_SPANISH As Integer = 1034
    Public Const LANG_ID_TURKISH As Integer = 1055
    Public Const LANG_ID_CHINESE As Integer = 2052
    Public Const LANG_ID_JAPANESE As Integer = 1041

    ''' <summary>
    ''' Extensions are stored without a leading dot, so a dot must be inserted when one is appended
    ''' to a base name.
    ''' </summary>
    Public Const FILE_EXT_PDF As String = "pdf"
    Public Const FILE_EXT_WORD As String = "doc"
    Public Const FILE_EXT_EXCEL As String = "xls"
    Public Const FILE_EXT_EXCEL_2007_AND_LATER As String = "xlsx"
    Public Const FILE_EXT_TEXT As String = "txt"
    Public Const FILE_EXT_CSV As String = "csv"
    Public Const FILE_EXT_ZIP As String = "zip"
    Public Const FILE_EXT_RTF As String = "rtf"
    Public Const FILE_EXT_XML As String = "xml"
    Public Const FILE_EXT_EMF As String = "emf"
    Public Const FILE_EXT_BMP As String = "bmp"
    Public Const FILE_EXT_JPG As String = "jpg"
    Public Const FILE_EXT_PNG As String = "png"
    Public Const FILE_EXT_WMF As String = "wmf"
    Public Const FILE_EXT_GIF As String = "gif"
    Public Const FILE_EXT_TIFF As String = "tiff"

    Public Const BULLET_LIST As String = " •  "

    Public Const NUM_MOT_PEAK_CURVES As Integer = 4
    Public Const NUM_MOT_CONT_CURVES As Integer = 3
    Public Const NUM_MOT_TORQUE_CURVE_POINTS As Integer = 10
    Public Const NUM_GB_TORQUE_CURVE_POINTS As Integer = 7
    Public Const NUM_GB_EFFICIENCY_CURVE_POINTS As Integer = 7
    Public Const GEARBOX_EFF_FORMULA_MAX_LENGTH As Integer = 500
    Public Const NUM_RP_LOAD_CHANGES_FMAX_CURVE_POINTS As Integer = 10
    Public Const NUM_INV_FREQUENCIES As Integer = 4                 'Making this a constant now, so if we need to change the number of frequencies this will update everything
    Public Const NUM_INV_VOLTAGE_DERATING_CURVE_POINTS As Integer = 5
    Public Const NUM_INF_PWR_VOLTAGE_CURVE_POINTS As Integer = 5
    Public Const NUM_ENV_CURVE_POINTS As Integer = 5

    Public Const STR_HELIX_ANGLE_19DEG_31MIN_42SEC As String = "19º31'42"
    ''' <summary>
    ''' This is the decimal-degree form of the angle above: 19 + 31/60 + 42/3600 = 19.52833...,
    ''' rounded to four places.
    ''' </summary>
    Public Const VAL_HELIX_ANGLE_19DEG_31MIN_42SEC_DEG As Double = 19.5283

    Public Const NUM_TRANS_USED_BY_MECH As Integer = 1
    Public Const MAX_NUM_TRANSFORMATIONS As Integer = 11

    Public Const TRANS_T1_GB_T2 As String = "T1-GB-T2"

    Public Const SYMBOL_RACK_PINION_FMAX As String = "FMax"     'Only a symbol; not a translatable phrase

    Public Const SYMBOL_TIME_MIN As String = "min"      'Only a symbol; not a translatable phrase
    Public Const SYMBOL_TIME_SEC As String = "sec"      'Only a symbol; not a translatable phrase
    Public Const SYMBOL_TIME_S As String = "s"      'Only a symbol; not a translatable phrase

    Public Const V3_MAX_NUM_AXES As Integer = 40

    'Old version 2 constants needed for conversion
    Public Const V2_MAX_NUM_AXES As Integer = 20                'This is also max number of groups (one per axis/dimension)

    Public Const V2_NUM_SEQUENCE_FORM_PROFILES As Integer = 4

    Public Const V2_IDX_TRANS_GEARBOX As Integer = 1            'In V2 the Gearbox was the first transformation for each group (no T1 yet)
    Public Const V2_NUM_TRANSFORMATIONS As Integer = 4

    Public Const V2_NUM_MOT_CONT_CURVES As Integer = 4        'This includes both the Threshold curve and the Thermal Limit curve

    Public Const V2_NUM_MOT_TORQUE_CURVE_POINTS As Integer = 7

End Module
