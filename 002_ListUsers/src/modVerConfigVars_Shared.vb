Module modVerConfigVars_Shared
    ''' <summary>
    ''' Visual Basic date literals are always read as month/day/year, whatever the machine's
    ''' culture. The hardcoded and trial date constants below all share one value, so a comparison
    ''' against any one of them also matches the other two.
    ''' </summary>
    Public Const VER_DEVELOPER As Integer = 1
    Public Const VER_CODE_METER As Integer = 10

    '=========================================================================================================================================================
    ' Feature Toggles
    '=========================================================================================================================================================

    Public Const DATE_OPTIMIZER_PRO_TRIAL_ENABLED As Boolean = False


    '=========================================================================================================================================================
    ' Expiration Dates
    '=========================================================================================================================================================

    Public Const DATE_HARDCODED_NEVER_EXPIRES As Date = #12/30/1899#
    ''' <summary>
    ''' Visual Basic date literals are always read as month/day/year, whatever the machine's
    ''' culture. The hardcoded and trial constants here share one value, so a comparison against any
    ''' one of them also matches the other two.
    ''' </summary>
    Public Const DATE_HARDCODED_EXPIRES As Date = #12/30/1899#
    Public Const DATE_TRIAL_EXPIRES As Date = #12/30/1899#

    Public Const DATE_OPTIMIZER_PRO_TRIAL_EXPIRES As Date = #1/31/2019#


    '=========================================================================================================================================================
    ' CodeMeter Dongle Codes
    '=========================================================================================================================================================

    Public Const MASTER_DONGLE_FIRM_CODE As Integer = 99

    'Firm Codes
    Public Const CMSTICK_TEST_FIRM_CODE As Long = 10
    Public Const CMACT_TEST_FIRM_CODE As Long = 5010

    Public Const CMSTICK_FIRM_CODE As Long = 101600
    ''' <summary>
    ''' These are declared Long but used as UInteger. Both values fit in the unsigned 32-bit range,
    ''' so they can seed lstWibuFirmCodes and become the UInteger half of the tuples built in
    ''' GetCmLicenseSearchList.
    ''' </summary>
    Public Const CMACT_FIRM_CODE As Long = 5000116

    'Product Codes
    Public Const PRODUCT_CODE_ACT As UInteger = 103
    ''' <summary>
    ''' Each product code pairs by suffix with a two-digit PRODUCT_ID below: _ACT with "01", _DGL
    ''' with "02" and _TS with "03". A new product therefore needs an entry in both places and in
    ''' lstWibuProductCodes.
    ''' </summary>
    Public Const PRODUCT_CODE_DGL As UInteger = 203
    Public Const PRODUCT_CODE_TS As UInteger = 303

    ''' <summary>
    ''' These are .NET custom numeric formats in which every 0 forces a digit. So
    ''' 203.ToString(FORMAT_PRODUCT_CODE) gives "000000203", and 2.ToString(FORMAT_PRODUCT_ID) gives
    ''' "02", the same text as PRODUCT_ID_DGL. The IDs are strings, so a number must be formatted
    ''' this way before it is compared with them.
    ''' </summary>
    Public Const FORMAT_PRODUCT_CODE As String = "000000000"
    Public Const FORMAT_PRODUCT_ID As String = "00"
    Public Const PRODUCT_ID_ACT As String = "01"
    Public Const PRODUCT_ID_DGL As String = "02"
    Public Const PRODUCT_ID_TS As String = "03"

    ''' <summary>
    ''' These module-level lists are built once when the module initialises. They are public and
    ''' mutable, so any caller can add or remove codes and every later reader sees the change. Only
    ''' the production firm codes are included; the test firm codes are not, so iterating this list
    ''' never reaches a test licence.
    ''' </summary>
    Public lstWibuFirmCodes As New List(Of UInteger) From {CMSTICK_FIRM_CODE, CMACT_FIRM_CODE}
    Public lstWibuProductCodes As New List(Of UInteger) From {PRODUCT_CODE_ACT, PRODUCT_CODE_DGL, PRODUCT_CODE_TS}

    '*********************************************************************************************************
    '                Feature Map = Feature Sets
    ' $ADMIN$ = FEATUREMAP
    ' $ADMIN$ = BYTE0     + BYTE1      + BYTE2      + BYTE3      + BYTE4    (Not Used)

    '  Feature Map = BYTE0 + BYTE1 + BYTE2
    ' --------------------------------------------------------
    '           001002005007  = FEATURE_SET_CODES
    'These feature sets have to be hard coded here because at initialization has to be read.
    Public Const FORMAT_FEATURE_MAP As String = "0000000000"
    ''' <summary>
    ''' This pads a feature-set number to the three characters the IDs below use. For example, 7
    ''' formatted with it becomes "007", which equals FS_STD_EDUCATION_ID. FORMAT_FEATURE_MAP pads
    ''' to ten digits in the same way.
    ''' </summary>
    Public Const FORMAT_FEATURE_SET As String = "000"

    'Standard Feature Sets
    Public Const FS_STD_PRO_ID As String = "001"  'THIS MUST BE maintained on each version Upgrade
    ''' <summary>
    ''' Standard IDs run consecutively from "001" to "007", and custom IDs start at "100", so the
    ''' two ranges cannot collide. The IDs are strings, so "7" never equals "007".
    ''' </summary>
    Public Const FS_STD_ADVANCED_ID As String = "002"
    Public Const FS_STD_LITE_ID As String = "003"
    Public Const FS_STD_TRIAL_1_ID As String = "004"
    Public Const FS_STD_TRIAL_2_ID As String = "005"
    Public Const FS_STD_PRO_NO_SLIDER_CRANK_ID As String = "006"
    Public Const FS_STD_EDUCATION_ID As String = "007"

    'Custom Feature Sets
    Public Const FS_CUST_ACE_TEST_ID As String = "100"
    Public Const FS_CUST_ALNOMEX_TS_ID As String = "101"
    Public Const FS_CUST_ALNOMEX_PV_DE_ID As String = "103"
    Public Const FS_CUST_GALSARIX_PV_ID As String = "104"
    Public Const FS_CUST_ALNOMEX_PV_US_ID As String = "105"
    Public Const FS_CUST_SELDELIO_PV_ID As String = "106"
    Public Const FS_CUST_CYMERIO_PV_ID As String = "107"
    Public Const FS_CUST_GARVEREX_PV_ID As String = "108"
    Public Const FS_CUST_QUADAVIA_PV_ID As String = "109"
    Public Const FS_CUST_EVLETIX_PRO_ID As String = "110"
    Public Const FS_CUST_ZALLANEX_ELECTRIC_PV_ID As String = "111"
    Public Const FS_CUST_MELVANEX_PV_ID As String = "112"
    Public Const FS_CUST_NEVER_USED_ID As String = "113"
    Public Const FS_CUST_AMK_PRO_ID As String = "114"
    Public Const FS_CUST_CALVODOR_PV_ID As String = "115"
    Public Const FS_CUST_CONTROL_TECHNIQUES_PV_ID As String = "116"
    Public Const FS_CUST_AVANS_UNIVERSITY_PV_ID As String = "117"
    Public Const FS_CUST_VALROLOR_PV_ID As String = "118"
    Public Const FS_CUST_HARMONIC_DRIVE_PV_ID As String = "119"
    Public Const FS_CUST_QUADAVIA_PRO_ID As String = "120"

    'THIS MUST BE maintained on each version Upgrade

    '*********************************************************************************************************

    Public Const UDH_SERVOSOFT As String = "000"
    ''' <summary>
    ''' These three-digit header codes run from "000" to "028" without gaps. They are numbered
    ''' separately from the feature-set IDs, so the same text, such as "001", means different things
    ''' depending on which list it is checked against.
    ''' </summary>
    Public Const UDH_TALTETO As String = "001"
    Public Const UDH_ALNOMEX As String = "002"
    Public Const UDH_GALSARIX As String = "003"
    Public Const UDH_LTI As String = "004"
    Public Const UDH_STOCKER As String = "005"
    Public Const UDH_SELDELIO As String = "006"
    Public Const UDH_MELVANEX As String = "007"
    Public Const UDH_CYMERIO As String = "008"
    Public Const UDH_GARVEREX As String = "009"
    Public Const UDH_CONTROL_TECHNIQUES As String = "010"
    Public Const UDH_QUADAVIA As String = "011"
    Public Const UDH_EVLETIX As String = "012"
    Public Const UDH_BELRABEX As String = "013"
    Public Const UDH_ZENVAREL As String = "014"
    Public Const UDH_CALDANIA As String = "015"
    Public Const UDH_VALDANO As String = "016"
    Public Const UDH_SYVEVIK As String = "017"
    Public Const UDH_ZALLANEX_ELECTRIC As String = "018"
    Public Const UDH_CALVODOR As String = "019"
    Public Const UDH_AMK As String = "020"
    Public Const UDH_OBLERIO As String = "021"
    Public Const UDH_PRINOMEX As String = "022"
    Public Const UDH_VALROLOR As String = "023"
    Public Const UDH_HARMONIC_DRIVE As String = "024"
    Public Const UDH_GAM As String = "025"
    Public Const UDH_GALROZO As String = "026"
    Public Const UDH_RENDABEX As String = "027"
    Public Const UDH_MACRON_DYNAMICS As String = "028"

    '*********************************************************************************************************
    '											LANGUAGE OPTIONS
    '*********************************************************************************************************
    Public Const LANG_OPT_ENGLISH As Integer = 0
    ''' <summary>
    ''' Each non-English option is a distinct power of two, so options combine with Or and are
    ''' tested with And. For example, LANG_OPT_GERMAN Or LANG_OPT_FRENCH = 3, and (3 And
    ''' LANG_OPT_FRENCH) &lt;&gt; 0. English is 0, so it is the value left when no bit is set and
    ''' cannot be detected with And.
    ''' </summary>
    Public Const LANG_OPT_GERMAN As Integer = 1
    Public Const LANG_OPT_FRENCH As Integer = 2
    Public Const LANG_OPT_ITALIAN As Integer = 4
    Public Const LANG_OPT_SPANISH As Integer = 8
    Public Const LANG_OPT_TURKISH As Integer = 16
    Public Const LANG_OPT_CHINESE As Integer = 32
    Public Const LANG_OPT_JAPANESE As Integer = 64

    ''' <summary>
    ''' The reserved bits continue the power-of-two sequence up to 4096. Setting every flag gives
    ''' 8191, well inside Integer.
    ''' </summary>
    Public Const LANG_OPT_FUTURE1 As Integer = 128
    Public Const LANG_OPT_FUTURE2 As Integer = 256
    Public Const LANG_OPT_FUTURE3 As Integer = 512
    Public Const LANG_OPT_FUTURE4 As Integer = 1024
    Public Const LANG_OPT_FUTURE5 As Integer = 2048
    Public Const LANG_OPT_FUTURE6 As Integer = 4096

End Module
