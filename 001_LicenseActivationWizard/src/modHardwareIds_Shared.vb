Option Strict On        'This is required for my NotInList combo box to work.  Otherwise it does a test compare of an integer to an object (which gets into endless loop when true)
Imports System.Management

''' <summary>
''' Reads hardware identity values through WMI. GetHardwareInfo turns every instance of a class into
''' MOF text, and GetHardwareIdVar pulls one property out of that text by string search, so each
''' public getter pairs the two.
''' </summary>
Module modHardwareIds_Shared
    ''' <summary>
    ''' Member names are passed verbatim as WMI class names through t.ToString, so each must match a
    ''' Win32 class exactly. Within this module, only Processor, BaseBoard, PhysicalMedia,
    ''' LogicalDisk and NetworkAdapterConfiguration are queried.
    ''' </summary>
    Private Enum moType
        Win32_1394Controller
        Win32_Account
        Win32_AccountSID
        Win32_ACE
        Win32_ApplicationService
        Win32_BaseBoard
        Win32_BaseService
        Win32_Battery
        Win32_Binary
        Win32_BindImageAction
        Win32_BIOS
        Win32_BootConfiguration
        Win32_Bus
        Win32_CacheMemory
        Win32_CDROMDrive
        Win32_ClassicCOMClass
        Win32_ClassicCOMClassSetting
        Win32_ClassInfoAction
        Win32_CodecFile
        Win32_COMApplication
        Win32_COMClass
        Win32_CommandLineAccess
        Win32_ComponentCategory
        Win32_ComputerSystem
        Win32_ComputerSystemProduct
        Win32_COMSetting
        Win32_Condition
        Win32_CreateFolderAction
        Win32_CurrentProbe
        Win32_DCOMApplication
        Win32_DCOMApplicationSetting
        Win32_Desktop
        Win32_DesktopMonitor
        Win32_DeviceMemoryAddress
        Win32_Directory
        Win32_DirectorySpecification
        Win32_DiskDrive
        Win32_DiskPartition
        Win32_DisplayConfiguration
        Win32_DisplayControllerConfiguration
        Win32_DMAChannel
        Win32_DriverVXD
        Win32_DuplicateFileAction
        Win32_Environment
        Win32_EnvironmentSpecification
        Win32_ExtensionInfoAction
        Win32_Fan
        Win32_FileSpecification
        Win32_FloppyController
        Win32_FloppyDrive
        Win32_FontInfoAction
        Win32_Group
        Win32_HeatPipe
        Win32_IDEController
        Win32_InfraredDevice
        Win32_IniFileSpecification
        Win32_IRQResource
        Win32_Keyboard
        Win32_LaunchCondition
        Win32_LoadOrderGroup
        Win32_LogicalDisk
        Win32_LogicalFileSecuritySetting
        Win32_LogicalMemoryConfiguration
        Win32_LogicalProgramGroup
        Win32_LogicalProgramGroupItem
        Win32_LogicalShareSecuritySetting
        Win32_MemoryArray
        Win32_MemoryDevice
        Win32_MIMEInfoAction
        Win32_MotherboardDevice
        Win32_MoveFileAction
        Win32_MSIResource
        Win32_NetworkAdapter
        Win32_NetworkAdapterConfiguration
        Win32_NetworkClient
        Win32_NetworkConnection
        Win32_NetworkLoginProfile
        Win32_NetworkProtocol
        Win32_NTEventlogFile
        Win32_NTLogEvent
        Win32_ODBCAttribute
        Win32_ODBCDataSourceSpecification
        Win32_ODBCDriverSpecification
        Win32_ODBCSourceAttribute
        Win32_ODBCTranslatorSpecification
        Win32_OnBoardDevice
        Win32_OperatingSystem
        Win32_OSRecoveryConfiguration
        Win32_PageFile
        Win32_PageFileSetting
        Win32_PageFileUsage
        Win32_ParallelPort
        Win32_Patch
        Win32_PatchPackage
        Win32_PCMCIAController
        Win32_PhysicalMedia
        Win32_PhysicalMemory
        Win32_PhysicalMemoryArray
        Win32_PnPEntity
        Win32_PointingDevice
        Win32_PortableBattery
        Win32_PortConnector
        Win32_PortResource
        Win32_POTSModem
        Win32_PowerManagementEvent
        Win32_Printer
        Win32_PrinterConfiguration
        Win32_PrintJob
        Win32_PrivilegesStatus
        Win32_Process
        Win32_Processor
        Win32_ProcessStartup
        Win32_Product
        Win32_ProgIDSpecification
        Win32_ProgramGroup
        Win32_ProgramGroupOrItem
        Win32_Property
        Win32_PublishComponentAction
        Win32_QuickFixEngineering
        Win32_Refrigeration
        Win32_Registry
        Win32_RegistryAction
        Win32_RemoveFileAction
        Win32_RemoveIniAction
        Win32_SelfRegModuleAction
        Win32_SerialPort
        Win32_SerialPortConfiguration
        Win32_Service
        Win32_ServiceControl
        Win32_ServiceSpecification
        Win32_Share
        Win32_ShortcutAction
        Win32_ShortcutFile
        Win32_ShortcutSAP
        Win32_SID
        Win32_SMBIOSMemory
        Win32_SoftwareElement
        Win32_SoftwareElementCondition
        Win32_SoftwareFeature
        Win32_SoftwareFeatureAction
        Win32_SoundDevice
        Win32_StartupCommand
        Win32_SystemAccount
        Win32_SystemDriver
        Win32_SystemEnclosure
        Win32_SystemMemoryResource
        Win32_SystemSlot
        Win32_TapeDrive
        Win32_TemperatureProbe
        Win32_Thread
        Win32_TimeZone
        Win32_Trustee
        Win32_TypeLibraryAction
        Win32_UninterruptiblePowerSupply
        Win32_USBController
        Win32_UserAccount
        Win32_VideoConfiguration
        Win32_VideoController
        Win32_VoltageProbe
    End Enum

    ''' <summary>
    ''' Returns True only when the program runs from a bin\Release folder that holds DevPCs.txt, and
    ''' one listed PC matches this machine on computer name, processor id, motherboard manufacturer
    ''' and motherboard serial number. An empty value in any of those fields rules that entry out.
    ''' Leaving the function without a Return yields the Boolean default False.
    ''' </summary>
    Public Function IsRunningOnDevPC() As Boolean

        Try
            Dim sFolderPath As String = AppDomain.CurrentDomain.BaseDirectory
            ' Appending a backslash when it is missing lets the EndsWith test below work whether
            ' or not BaseDirectory supplies one.
            If sFolderPath.EndsWith("\") = False Then sFolderPath = sFolderPath & "\"

            ' The test is case-sensitive, so a folder spelled bin\release does not qualify.
            If sFolderPath.EndsWith("\bin\Release\") Then
                Dim sFileName As String = sFolderPath & "DevPCs.txt"
                If FileExists(sFileName) Then
                    Dim sXmlString As String = ""
                    OpenTextFile(sFileName, sXmlString, True)
                    ' sVar is a single Object slot passed to GetXmlValue for every lookup. It is
                    ' reseeded with a typed value before each call and converted back afterwards.
                    Dim nNumPCs As Integer = 0, sVarName As String = "", sVar As Object = nNumPCs
                    GetXmlValue(sXmlString, "NumPCs", sVar)
                    ' If NumPCs yields something CInt cannot convert, the exception goes to the
                    ' Catch below and the method returns False.
                    nNumPCs = CInt(sVar)
                    ' Entries are numbered from zero: NumPCs = 3 reads PC0, PC1 and PC2, and
                    ' NumPCs = 0 skips the loop.
                    For nPC As Integer = 0 To nNumPCs - 1
                        Dim sPcXmlString As String = ""
                        sVarName = "PC" & CStr(nPC)
                        sVar = sPcXmlString
                        GetXmlValue(sXmlString, sVarName, sVar)
                        sPcXmlString = CStr(sVar)
                        Dim sComputerName As String = ""
                        sVar = sComputerName
                        GetXmlValue(sPcXmlString, "ComputerName", sVar)
                        sComputerName = CStr(sVar)
                        If sComputerName <> "" Then
                            ' The computer name is compared first, so the WMI queries behind the
                            ' later checks run only for entries that name this machine.
                            If My.Computer.Name = sComputerName Then
                                Dim sProcessorId As String = ""
                                sVar = sProcessorId
                                GetXmlValue(sPcXmlString, "ProcessorId", sVar)
                                sProcessorId = CStr(sVar)
                                If sProcessorId <> "" Then
                                    If GetProcessorId() = sProcessorId Then
                                        Dim sMotherboardManufacturer As String = ""
                                        sVar = sMotherboardManufacturer
                                        GetXmlValue(sPcXmlString, "MotherboardManufacturer", sVar)
                                        sMotherboardManufacturer = CStr(sVar)
                                        If sMotherboardManufacturer <> "" Then
                                            If GetMotherboardManufacturer() = sMotherboardManufacturer Then
                                                Dim sMotherboardSerialNumber As String = ""
                                                sVar = sMotherboardSerialNumber
                                                GetXmlValue(sPcXmlString, "MotherboardSerialNumber", sVar)
                                                sMotherboardSerialNumber = CStr(sVar)
                                                If sMotherboardSerialNumber <> "" Then
                                                    If GetMotherboardSerialNumber() = sMotherboardSerialNumber Then Return True       'Return true if the motherboard serial number matches
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Any failure while reading or parsing the file is reported and treated as not a
            ' developer PC.
            ErrorHandler("", MsgBoxStyle.OkOnly, True, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits LicenseMACs at COMMAND_LINE_SEPARATOR and returns True as soon as a piece occurs
    ''' inside LocalHardwareMACs. For "AA-01|BB-02" against "CC-03|BB-02", the separator is at 6, so
    ''' "AA-01" is tried and missed and nPos becomes 7. No further separator exists, so the end is
    ''' treated as position 12, and "BB-02" is found. An empty LicenseMACs ends after one pass and
    ''' returns False.
    ''' </summary>
    Public Function OneLicenseMacExistsInLocalHardwareMacs(LicenseMACs As String, LocalHardwareMACs As String) As Boolean
        Try
            Dim nPos As Integer = 1
            Do
                ' InStr is 1-based and returns 0 when no separator remains. The next line then
                ' uses one past the end as the separator position so the final piece is still
                ' sliced.
                Dim nLicenseMacPos As Integer = InStr(nPos, LicenseMACs, COMMAND_LINE_SEPARATOR)
                If nLicenseMacPos = 0 Then nLicenseMacPos = Len(LicenseMACs) + 1
                Dim sLicenseMac As String = Mid(LicenseMACs, nPos, (nLicenseMacPos - nPos))
                If sLicenseMac.Length > 0 Then
                    ' This is a case-sensitive substring search, so both lists must use the same
                    ' letter case and the hyphen form that GetMacAddresses produces. A piece can
                    ' also match part of a longer address.
                    If LocalHardwareMACs.Contains(sLicenseMac) Then Return True
                End If
                nPos = nLicenseMacPos + 1
            Loop Until nPos >= Len(LicenseMACs)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the first Win32_Processor instance only. When the query fails or returns no instances,
    ''' indexing element 0 throws and the method returns an empty string, which IsRunningOnDevPC
    ''' treats as a mismatch against any stored id.
    ''' </summary>
    Public Function GetProcessorId() As String
        Try
            Dim sHardwareIdVar As String = ""
            GetHardwareIdVar(GetHardwareInfo(moType.Win32_Processor)(0), "ProcessorId", sHardwareIdVar)
            Return sHardwareIdVar
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as GetProcessorId on the first Win32_BaseBoard instance. An empty
    ''' result can also mean the property was absent from the MOF text.
    ''' </summary>
    Public Function GetMotherboardSerialNumber() As String      'Returns base board serial number
        Try
            Dim sHardwareIdVar As String = ""
            GetHardwareIdVar(GetHardwareInfo(moType.Win32_BaseBoard)(0), "SerialNumber", sHardwareIdVar)
            Return sHardwareIdVar
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Runs its own Win32_BaseBoard query rather than sharing one with GetMotherboardSerialNumber,
    ''' so reading both costs two WMI calls.
    ''' </summary>
    Public Function GetMotherboardManufacturer() As String      'Returns base board manufacturer
        Try
            Dim sHardwareIdVar As String = ""
            GetHardwareIdVar(GetHardwareInfo(moType.Win32_BaseBoard)(0), "Manufacturer", sHardwareIdVar)
            Return sHardwareIdVar
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The first Win32_PhysicalMedia instance is whichever one WMI enumerates first, so on
    ''' multi-drive machines the chosen drive depends on that order.
    ''' </summary>
    Public Function GetDriveSerialNumber() As String       'Now returns the serial number for the first physical media device (drive) found.
        Try
            Dim sHardwareIdVar As String = ""
            GetHardwareIdVar(GetHardwareInfo(moType.Win32_PhysicalMedia)(0), "SerialNumber", sHardwareIdVar)
            Return sHardwareIdVar
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' sDrive must equal DeviceID exactly, e.g. "C:". Passing "c:" or "C:\" finds no match, and the
    ''' method returns an empty string. sDeviceId is not reset between instances, so an instance
    ''' lacking DeviceID is compared using the previous instance's value.
    ''' </summary>
    Public Function GetDriveVolumeSerialNumber(ByVal sDrive As String) As String        'For the drive specified (e.g. sDrive = "C:")
        Try
            Dim sDeviceId As String = "", sVolumeSerialNumber As String = ""
            Dim sHardwareInf() As String = GetHardwareInfo(moType.Win32_LogicalDisk)
            For n As Integer = 0 To sHardwareInf.GetUpperBound(0)
                GetHardwareIdVar(sHardwareInf(n), "DeviceID", sDeviceId)
                If sDeviceId = sDrive Then
                    GetHardwareIdVar(sHardwareInf(n), "VolumeSerialNumber", sVolumeSerialNumber)
                    Exit For
                End If
            Next
            Return sVolumeSerialNumber
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds a "|"-joined list of MAC addresses from IP-enabled adapter configurations, in WMI
    ''' enumeration order. The result is in the format that OneLicenseMacExistsInLocalHardwareMacs
    ''' searches.
    ''' </summary>
    Public Function GetMacAddresses() As String     'Get all the mac addresses with ip enabled
        Try
            Dim sIpEnabled As String = "", sMACAddress As String = ""
            Dim sMacAddresses As String = ""
            Dim sHardwareInf() As String = GetHardwareInfo(moType.Win32_NetworkAdapterConfiguration)
            For n As Integer = 0 To sHardwareInf.GetUpperBound(0)
                sIpEnabled = ""
                GetHardwareIdVar(sHardwareInf(n), "IPEnabled", sIpEnabled)
                ' MOF text writes Boolean properties as TRUE or FALSE, so this compares against
                ' the uppercase literal. sIpEnabled is cleared first so a missing property does
                ' not reuse the previous adapter's value.
                If sIpEnabled = "TRUE" Then
                    sMACAddress = ""
                    GetHardwareIdVar(sHardwareInf(n), "MACAddress", sMACAddress)
                    If sMACAddress <> "" Then
                        If sMacAddresses <> "" Then sMacAddresses = sMacAddresses & "|"
                        sMacAddresses = sMacAddresses & sMACAddress
                    End If
                End If
            Next
            ' WMI reports addresses with colons, for example 00:1A:2B:3C:4D:5E, and this turns
            ' them into 00-1A-2B-3C-4D-5E. The "|" joins are unaffected.
            sMacAddresses = Replace(sMacAddresses, ":", "-")
            Return sMacAddresses
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Queries every instance of the WMI class named by t and returns each one as MOF text, in
    ''' enumeration order. The array is sized from mc.Count before the loop fills it. On failure it
    ''' returns Nothing, so callers that index the result throw and fall to their own Catch.
    ''' </summary>
    Private Function GetHardwareInfo(ByVal t As moType) As String()
        Try
            Dim m As ManagementClass = New ManagementClass(t.ToString)
            Dim mc As ManagementObjectCollection = m.GetInstances
            Dim sHardwareInfo As String() = New String(mc.Count - 1) {}
            Dim nInfoNum As Integer = 0
            For Each mo As ManagementObject In mc
                sHardwareInfo(nInfoNum) = mo.GetText(TextFormat.Mof)
                ' Each object is disposed once its text has been copied, since only the string is
                ' kept.
                mo.Dispose()
                nInfoNum += 1
            Next mo
            m.Dispose()
            Return sHardwareInfo
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds the first "Name = " in the MOF text and returns what follows up to the next semicolon,
    ''' dropping one surrounding pair of quotes. For 'SerialNumber = "ABC";', the start moves past
    ''' "SerialNumber = " (15 characters) and the opening quote. The end moves back from the
    ''' semicolon to the closing quote, and Var becomes ABC. InStr takes the first occurrence, which
    ''' can sit inside a longer name ending the same way. When the name is absent, Var is left
    ''' unchanged.
    ''' </summary>
    Private Sub GetHardwareIdVar(ByRef strHardwareInfo As String, ByRef strVarName As String, ByRef Var As String, Optional bStringWithNumbers As Boolean = False)
        Try
            Dim nFindPos As Integer = InStr(strHardwareInfo, strVarName & " = ")
            If nFindPos > 0 Then
                nFindPos += Len(strVarName & " = ")
                If Mid(strHardwareInfo, nFindPos, 1) = Chr(34) Then nFindPos += 1
                Dim nFindPos2 As Integer = InStr(nFindPos, strHardwareInfo, ";")
                ' If no semicolon follows, nFindPos2 is 0 and Mid receives a start of -1 and
                ' throws. The Catch then leaves Var unchanged.
                If Mid(strHardwareInfo, nFindPos2 - 1, 1) = Chr(34) Then nFindPos2 -= 1
                Dim sVar As String
                If bStringWithNumbers Then                  'Use this when Var is a string that just contains numbers (which will be treated as a number unless it is explicitly given a string type)
                    sVar = Mid(strHardwareInfo, nFindPos, nFindPos2 - nFindPos)
                    Var = sVar
                ElseIf VarType(Var) = VariantType.Boolean Then
                    sVar = Mid(strHardwareInfo, nFindPos, nFindPos2 - nFindPos)
                    Var = CStr(ConvertBooleanStringToBoolean(sVar))
                ElseIf VarType(Var) = VariantType.Double Or VarType(Var) = VariantType.Single Or VarType(Var) = VariantType.Decimal Then
                    sVar = Mid(strHardwareInfo, nFindPos, nFindPos2 - nFindPos)
                    Var = sVar
                Else
                    Var = Mid(strHardwareInfo, nFindPos, nFindPos2 - nFindPos)
                End If
            Else
                ErrorHandler("Variable name [" & strVarName & "] not found")     'Don't display this error message.  Leave it to silent logging
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True)
        End Try
    End Sub

End Module
