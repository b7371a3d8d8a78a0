''' <summary>
''' Holds the fixed values the rest of the utility reads: message texts, product and licence names,
''' date, time and number formats, database and export file names, Windows language codes, and the
''' sizes of motor, gearbox and other curve tables. Everything except the last two members is a
''' Const, so Visual Basic copies each value into its callers at compile time and it cannot change
''' at run time. Because a Module's members are shared, callers use the names unqualified, and the
''' two non-constant fields exist once for the whole process.
''' </summary>
Module modGlobalVars_Shared

    ' Message IDs
    Public Const MSG_ID_SaaS As String = "This product licensed as Software as a Service [SaaS]"
    ''' <summary>
    ''' Each message value is the literal English text rather than a numeric code, so the ID and the
    ''' text are the same string.
    ''' </summary>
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

    ' Licensing
    Public Const gLICENSE_TYPE_CLOUD As String = "CLOUD"
    Public Const gCLOUD_USER_ADMIN As String = "admin"

    ''' <summary>
    ''' As a Const set to False, any If that tests it is decided at compile time.
    ''' </summary>
    Public Const gGEARBOX_MOTOR_ADAPTERS_ENABLED As Boolean = False

    Public Const COMMAND_LINE_SEPARATOR As String = "|"

    ' Date / Time Formats
    Public Const DEFAULT_DISPLAY_DATE_FORMAT As String = "yyyy-MM-dd"
    Public Const DEFAULT_DISPLAY_DATE_TIME_FORMAT As String = "yyyy-MM-dd HH:mm:ss"
    Public Const DEFAULT_DISPLAY_DATE_TIME_FORMAT_NO_SECONDS As String = "yyyy-MM-dd HH:mm"
    ''' <summary>
    ''' MMM and MMMM give month names and tt an AM/PM marker, so these formal patterns depend on the
    ''' culture used to format, unlike the numeric patterns above.
    ''' </summary>
    Public Const DEFAULT_DISPLAY_DATE_FORMAL_LONG_FORMAT As String = "MMMM d, yyyy"
    Public Const DEFAULT_DISPLAY_DATE_FORMAL_FORMAT As String = "MMM d, yyyy"
    Public Const DEFAULT_DISPLAY_DATE_TIME_FORMAL_FORMAT As String = "MMM d, yyyy h:mm:ss tt"
    Public Const DEFAULT_DISPLAY_DATE_TIME_FORMAL_FORMAT_NO_SECONDS As String = "MMM d, yyyy h:mm tt"
    ''' <summary>
    ''' Underscores replace colons, which Windows forbids in file names, and two spaces separate
    ''' date from time; 14:05:09 becomes 14_05_09.
    ''' </summary>
    Public Const DATE_TIME_FILENAME As String = "yyyy-MM-dd  HH_mm_ss"
    ''' <summary>
    ''' The ffffff token adds six fractional-second digits, so names made within the same second can
    ''' still differ.
    ''' </summary>
    Public Const DATE_TIME_WITH_MS_FILENAME As String = "yyyy-MM-dd  HH_mm_ss_ffffff"

    ' SQL Formats
    Public Const SQL_DATE_FORMAT As String = "yyyy-MM-dd"
    Public Const SQL_DATE_TIME_FORMAT As String = "yyyy-MM-dd HH:mm:ss"
    ''' <summary>
    ''' Always keeps at least one decimal, adding more only as needed: 2 formats as 2.0 and 2.25 as
    ''' 2.25.
    ''' </summary>
    Public Const SQL_DECIMAL_FORMAT As String = "0.0###############"
    ''' <summary>
    ''' Drops the decimal point when the value is whole: 2 formats as 2 and 2.25 as 2.25. The
    ''' separator written follows the culture given to ToString.
    ''' </summary>
    Public Const SQL_DECIMAL_FORMAT_DECIMAL_ONLY_IF_NEEDED As String = "0.################"

    Public Const MSG_BOX_END_SPACES As String = "     "

    ' Database
    Public Const DATABASE_FILE_EXT As String = "sdf"
    Public Const DATABASE_VDB4_EXT As String = "vdb4"
    Public Const DATABASE_FILENAME_NO_EXT As String = "database"
    ''' <summary>
    ''' Must stay equal to DATABASE_FILENAME_NO_EXT, a dot and DATABASE_FILE_EXT; the text is
    ''' written out in full, so changing one means changing the others.
    ''' </summary>
    Public Const DATABASE_FILENAME As String = "database.sdf"
    Public Const DATABASE_EMPTY_FILENAME As String = "database-EMPTY.sdf"

    ' Language IDs
    Public Const LANG_ID_ENGLISH As Integer = 1033
    ''' <summary>
    ''' These are Windows locale identifiers, the numbers CultureInfo accepts; 1033 above is en-US.
    ''' </summary>
    Public Const LANG_ID_GERMAN As Integer = 1031
    Public Const LANG_ID_FRENCH As Integer = 1036
    Public Const LANG_ID_ITALIAN As Integer = 1040
    Public Const LANG_ID_SPANISH As Integer = 1034
    Public Const LANG_ID_TURKISH As Integer = 1055
    Public Const LANG_ID_CHINESE As Integer = 2052
    Public Const LANG_ID_JAPANESE As Integer = 1041

    ' File Extensions
    Public Const FILE_EXT_PDF As String = "pdf"
    ''' <summary>
    ''' Extensions are stored without the leading dot, so a full file name needs a dot added between
    ''' name and extension.
    ''' </summary>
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

    ' Motor Constants
    Public Const NUM_MOT_PEAK_CURVES As Integer = 4    ' Speed/Current, Speed/Torque, Speed/Power, Speed/Power Factor
    ' NOTE that curve may include more than 4 points (Starting, Peak, 100% ... 250%) 
    Public Const NUM_MOT_CONT_CURVES As Integer = 3   ' 100% Torque (2 points - start and RBS), 125% Torque (2 points - start and end of AFC), 150% Torque (3 points - start, peak, WR)
    Public Const NUM_MOT_TORQUE_CURVE_POINTS As Integer = 10
    Public Const NUM_GB_TORQUE_CURVE_POINTS As Integer = 7
    Public Const NUM_GB_EFFICIENCY_CURVE_POINTS As Integer = 7
    Public Const GEARBOX_EFF_FORMULA_MAX_LENGTH As Integer = 500

    ' Rack & Pinion Constants
    Public Const NUM_RP_LOAD_CHANGES_FMAX_CURVE_POINTS As Integer = 10

    ' VFD Constants
    Public Const NUM_INV_FREQUENCIES As Integer = 4

    ' Infrastructure Power
    ' VFD DC Bus Branch
    Public Const NUM_INV_VOLTAGE_DERATING_CURVE_POINTS As Integer = 5
    Public Const NUM_INF_PWR_VOLTAGE_CURVE_POINTS As Integer = 5

    ' Application Environment
    Public Const NUM_ENV_CURVE_POINTS As Integer = 5

    ' Mechanism Constants
    Public Const STR_HELIX_ANGLE_19DEG_31MIN_42SEC As String = "19º31'42"             ' The string
    ''' <summary>
    ''' 19 + 31/60 + 42/3600 = 19.52833, rounded here to four places; this value and the string
    ''' above must describe the same angle.
    ''' </summary>
    Public Const VAL_HELIX_ANGLE_19DEG_31MIN_42SEC_DEG As Double = 19.5283            ' The decimal version in degrees

    ' Transformation Constants
    Public Const NUM_TRANS_USED_BY_MECH As Integer = 1
    Public Const MAX_NUM_TRANSFORMATIONS As Integer = 11
    Public Const TRANS_T1_GB_T2 As String = "T1-GB-T2"

    Public Const SYMBOL_RACK_PINION_FMAX As String = "FMax"
    Public Const SYMBOL_TIME_MIN As String = "min"
    Public Const SYMBOL_TIME_SEC As String = "sec"
    Public Const SYMBOL_TIME_S As String = "s"

    ''' <summary>
    ''' The V2_ and V3_ counts sit beside the current ones and differ from them: V2 has 4 continuous
    ''' curves against NUM_MOT_CONT_CURVES = 3, and 7 torque points against 10.
    ''' </summary>
    Public Const V3_MAX_NUM_AXES As Integer = 40
    Public Const V2_MAX_NUM_AXES As Integer = 20
    Public Const V2_NUM_SEQUENCE_FORM_PROFILES As Integer = 4

    Public Const V2_IDX_TRANS_GEARBOX As Integer = 1

    Public Const V2_NUM_TRANSFORMATIONS As Integer = 4
    Public Const V2_NUM_MOT_CONT_CURVES As Integer = 4
    Public Const V2_NUM_MOT_TORQUE_CURVE_POINTS As Integer = 7

    ''' <summary>
    ''' Unlike the constants, an ordinary shared field starting False; any code may set it at run
    ''' time and every reader sees the change.
    ''' </summary>
    Public bRunningOnDevPC As Boolean = False

    ''' <summary>
    ''' Color is a structure and cannot be a Const, so this field is built once when the module is
    ''' first used, from red 96, green 202, blue 96.
    ''' </summary>
    Public cPROGRESS_BAR_GREEN As System.Drawing.Color = System.Drawing.Color.FromArgb(96, 202, 96)

End Module
