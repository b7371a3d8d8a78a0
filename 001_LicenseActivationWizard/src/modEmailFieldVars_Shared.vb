Module modEmailFieldVars_Shared
    'Applies to Email EP and earlier
    Public Const ACTIVATION_PRODUCT_XYCHARTNET As String = "XYChartNET"

    'Applies to General Activation Wizard
    Public Const ACTIVATION_PRODUCT_SERVOSOFT As String = "SERVOsoft"

    'XYChartNET
    Public Const DGL_SERIAL_NUMBER = "DglSerial"

    ''' <summary>
    ''' ActivationRequestCode is a prefix of ActivationRequestCode2, ActivationRequestCode3,
    ''' ActivationRequestCodeAll and every ActivationRequestCode3_ key. A prefix test on that text
    ''' alone catches all of them, so compare whole keys when one exact field is wanted.
    ''' </summary>
    Public Const CODEMETER_VERSION = "CodeMeterVersion"
    Public Const ACTIVATION_PRODUCT = "ActivationProduct"
    Public Const PRODUCT_ID = "ProductId"
    Public Const FEATURE_SET_ID = "FeatureSetId"
    Public Const FEATURE_SET = "FeatureSet" 'for info only do not set
    Public Const SERIAL_NUMBER = "SerialNumber"
    Public Const PROGRAM_NAME = "ProgramName"
    Public Const PROGRAM_VERSION = "ProgramVersion"
    Public Const LANG_ID = "LangId"
    Public Const SALUTATION = "Salutation"
    Public Const FIRST_NAME = "FirstName"
    Public Const LAST_NAME = "LastName"
    Public Const TITLE = "Title"
    Public Const TITLE_ROLE = "TitleRole"
    Public Const ROLE = "Role"
    Public Const COMPANY = "Company"
    Public Const WEB_SITE = "WebSite"
    Public Const EMAIL = "Email"
    Public Const PHONE = "Phone"
    Public Const ADDRESS = "Address"
    Public Const CITY_STATE_PROVINCE = "CitySateProvince"
    Public Const ZIP_POSTAL_CODE = "ZipPostalCode"
    Public Const COUNTRY = "Country"
    Public Const ACTIVATION_REQUEST_CODE_ALL = "ActivationRequestCodeAll"
    Public Const ACTIVATION_REQUEST_CODE = "ActivationRequestCode"
    Public Const ACTIVATION_REQUEST_CODE_2 = "ActivationRequestCode2"
    Public Const ACTIVATION_REQUEST_CODE_3 = "ActivationRequestCode3"
    ''' <summary>
    ''' The eight keys from here down all begin with ActivationRequestCode3 followed by an
    ''' underscore. A prefix test on ActivationRequestCode3_ picks out exactly these eight, but not
    ''' ActivationRequestCode3 itself.
    ''' </summary>
    Public Const ACTIVATION_REQUEST_CODE_3_PROGRAM_VERSION = "ActivationRequestCode3_ProgramVersion"
    Public Const ACTIVATION_REQUEST_CODE_3_USER_NAME = "ActivationRequestCode3_UserName"
    Public Const ACTIVATION_REQUEST_CODE_3_MACHINE_NAME = "ActivationRequestCode3_MachineName"
    Public Const ACTIVATION_REQUEST_CODE_3_MACHINE_NAME_NETWORK = "ActivationRequestCode3_MachineNameNetwork"
    Public Const ACTIVATION_REQUEST_CODE_3_MOTHERBOARD = "ActivationRequestCode3_Motherboard"
    Public Const ACTIVATION_REQUEST_CODE_3_WINDOWS_OS = "ActivationRequestCode3_WindowsOS"
    Public Const ACTIVATION_REQUEST_CODE_3_WINDOWS_OS_NUM_BITS = "ActivationRequestCode3_WindowsOSNumBits"
    Public Const ACTIVATION_REQUEST_CODE_3_REMOTE_TERMINAL_SESSION_DESCRIPTION = "ActivationRequestCode3_RemoteTerminalSessionDescription"
End Module
