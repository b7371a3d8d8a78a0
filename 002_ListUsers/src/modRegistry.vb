Option Explicit On

Imports WupiNet
Imports Microsoft.Win32

''' <summary>
''' Wraps Microsoft.Win32 registry access for the program. It holds value-name and path constants,
''' plus helpers to read, write, test and copy values, all following the same steps: choose a hive,
''' open or create a subkey, then get or set a named value. ReadRegistry and RegistryKeyExists treat
''' a missing subkey, a missing value and an empty value alike. WriteRegistry creates subkeys as it
''' needs them. CopyRegistrySection walks a section recursively through WriteRegistry.
''' RegistryGetFileTypeNameGivenExt chains two ReadRegistry calls against the classes root. Reads
''' accept the classes root, but writes and copies choose only between local machine and current
''' user; every other hive value maps to current user.
''' </summary>
Module modRegistry

#Region "Fields"

    ''' <summary>
    ''' Value names passed as Key to the read and write helpers, not subkey paths.
    ''' </summary>
    Friend Const REG_FEATURESET_OVERRIDE_CODE As String = "FOC"

    ''' <summary>
    ''' The last licence selection and the do-not-ask flag are stored as two separate values.
    ''' </summary>
    Friend Const REG_LICENSE_SELECTION_LAST As String = "LicenseSelectionLast"
    Friend Const REG_LICENSE_SELECTION_DO_NOT_ASK As String = "LicenseSelectionDoNotAsk"

    ''' <summary>
    ''' Value names whose prefixes follow the ACT and DGL licence texts used when building product
    ''' names.
    ''' </summary>
    Friend Const REG_CM_ACT_NW_SEARCH As String = "CmActNwSearch"
    Friend Const REG_CM_DGL_NW_SEARCH As String = "CmDglNwSearch"
    Friend Const REG_ACTIVATION_FEATURE_SET As String = "ActivationFeatureSet"
    Friend Const REG_ACTIVATION_SERIAL As String = "ActivationSerial"

#Region "User - Contact Information"

    ''' <summary>
    ''' A subkey fragment ending in a backslash, so it can be appended to a section path that also
    ''' ends in one. The names below are value names read under it.
    ''' </summary>
    Friend Const REG_USER_CONTACT As String = "Contact\"

    Friend Const REG_USER_CONTACT_SALUTATION As String = "Salutation"
    Friend Const REG_USER_CONTACT_FIRST_NAME As String = "FirstName"
    Friend Const REG_USER_CONTACT_LAST_NAME As String = "LastName"
    Friend Const REG_USER_CONTACT_TITLE As String = "TitleRole"
    Friend Const REG_USER_CONTACT_ROLE As String = "Role"
    Friend Const REG_USER_CONTACT_COMPANY As String = "Company"
    Friend Const REG_USER_CONTACT_WEB_SITE As String = "WebSite"
    Friend Const REG_USER_CONTACT_EMAIL As String = "Email"
    Friend Const REG_USER_CONTACT_PHONE As String = "Phone"
    Friend Const REG_USER_CONTACT_ADDRESS As String = "Address"
    Friend Const REG_USER_CONTACT_CITY_STATE_PROVINCE As String = "CityStateProvince"
    Friend Const REG_USER_CONTACT_ZIP_POSTAL_CODE As String = "ZipPostalCode"
    Friend Const REG_USER_CONTACT_COUNTRY As String = "Country"

#End Region

#Region "Windows"

    ''' <summary>
    ''' Relative to the local machine hive, this key holds the registered owner and organization
    ''' values named below. The trailing backslash lets callers append further path parts.
    ''' </summary>
    Friend Const REG_WINDOWS_CURRENT_VERSION As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\"
    Friend Const REG_WINDOWS_REGISTERED_ORGANIZATION As String = "RegisteredOrganization"
    Friend Const REG_WINDOWS_REGISTERED_OWNER As String = "RegisteredOwner"

#End Region

#Region "Edge Update"
    'Clients: https://docs.microsoft.com/en-us/deployedge/microsoft-edge-update-policies#using-guids-to-set-policy
    'BrowserCodeRed: https://github.com/microsoft/edgeupdatepolicy/tree/main/x64/Windows

    '*** Edge Update GUID
    Friend Const REG_LOCAL_MACHINE_EDGE_UPDATE_CLIENTS As String = "SOFTWARE\WOW6432Node\Microsoft\EdgeUpdate\Clients\{F3017226-FE2A-4295-8BDF-00C3A9A7E4C5}"
    ''' <summary>
    ''' The per-user form of the path above. It has no WOW6432Node segment, because that segment
    ''' belongs only to the 32-bit view of the local machine software key.
    ''' </summary>
    Friend Const REG_CURRENT_USER_EDGE_UPDATE_CLIENTS As String = "Software\Microsoft\EdgeUpdate\Clients\{F3017226-FE2A-4295-8BDF-00C3A9A7E4C5}"

    ''' <summary>
    ''' The value name read under either client key to get the installed version text.
    ''' </summary>
    Friend Const REG_EDGE_UPDATE_CLIENTS_VERSION As String = "pv"

#End Region

    ''' <summary>
    ''' Unlike the constants above, this is a writable module-level variable, and nothing here
    ''' assigns it.
    ''' </summary>
    Friend DEFAULT_REG_PATH As String

#End Region


#Region "Methods"

#Region "Primary"

    '/ ------------------------------------------------------------------------------------------------------------------------------------/
    ' 
    '   Read Registry
    ' 
    '   Passed:     HKEY - Identifies the root key Entries
    '               Section - Registry path (not including root directory)
    '               Key - Registry ValueName under the reg path
    ' 
    '   Returns:    Value of ValueName
    ' 
    '/------------------------------------------------------------------------------------------------------------------------------------/
    Friend Function ReadRegistry(HKEY As RegistryHive, Section As String, Key As String, Optional ReturnValueWhenKeyNotFound As String = "") As String
        '*** WupiNet Routine

        Dim returnValue As String = ""

        Try

            ' Starts at current user, so any hive other than classes root and local machine, such
            ' as users or current config, is read from current user.
            Dim objectReg As RegistryKey = Registry.CurrentUser

            '*** Get registry object
            Select Case HKEY
                Case RegistryHive.ClassesRoot : objectReg = Registry.ClassesRoot
                Case RegistryHive.LocalMachine : objectReg = Registry.LocalMachine
                Case Else : objectReg = Registry.CurrentUser
            End Select

            '*** Open subkey
            objectReg = objectReg.OpenSubKey(Section)


            ' OpenSubKey opens the key read-only and returns Nothing, instead of throwing, when
            ' the path does not exist.
            If objectReg Is Nothing Then
                Return ReturnValueWhenKeyNotFound
            Else

                ' GetValue returns Nothing for a missing value, and CStr keeps that as Nothing. A
                ' DWORD value of 5 comes back as "5".
                returnValue = CStr(objectReg.GetValue(Key))

                objectReg.Close()
            End If

        Catch ex As Exception
            '*** Didn't find the key, set default return value
            Return ReturnValueWhenKeyNotFound
        Finally
            ' The comparison with vbNullString is true for both Nothing and "", so an existing but
            ' empty value also yields the caller's default. The Return statements inside the Try
            ' already hold their result before this line runs.
            If returnValue = vbNullString Then returnValue = ReturnValueWhenKeyNotFound
        End Try

        Return returnValue

    End Function
    '/ ------------------------------------------------------------------------------------------------------------------------------------/
    ' 
    '   Write Registry
    ' 
    '   Passed:     HKEY - Identifies the root key Entries
    '               Section - Registry path (not including root directory)
    '               Key - Registry ValueName under the reg path
    '               Value - Value to write
    ' 
    '/------------------------------------------------------------------------------------------------------------------------------------/
    Friend Function WriteRegistry(HKEY As RegistryHive, Section As String, Key As String, Value As Object, Optional bSaveOnlyIfKeyDoesNotExist As Boolean = False) As Boolean
        '*** WupiNet Routine

        Try

            ' The existence test counts only a present, non-empty value, so an existing empty
            ' value is still overwritten even with this flag set.
            If bSaveOnlyIfKeyDoesNotExist AndAlso RegistryKeyExists(HKEY, Section, Key) Then Return True

            Dim objectReg As RegistryKey = Registry.CurrentUser

            '*** Get registry object
            Select Case HKEY
                ' The classes root is not handled here: it and every hive except local machine are
                ' written under current user. Writing under local machine can fail for lack of
                ' rights, and that failure ends in the handler with False.
                Case RegistryHive.LocalMachine
                    objectReg = Registry.LocalMachine
                Case Else
                    objectReg = Registry.CurrentUser
            End Select

            '*** Create subkey
            objectReg = objectReg.CreateSubKey(Section)

            '*** Set value
            If Value Is Nothing Then Value = ""
            ' CreateSubKey above opens the path for writing and creates any missing parts.
            ' SetValue chooses the registry kind from the runtime type, so an Integer becomes a
            ' DWORD and a String becomes a string value.
            objectReg.SetValue(Key, Value)

            objectReg.Close()

            Return True

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            ' False is returned only after ErrorHandler has reported the failure. Callers such as
            ' CopyRegistrySection ignore this result.
            Return False
        End Try

    End Function
    '/ ------------------------------------------------------------------------------------------------------------------------------------/
    ' 
    '   Registry Key Exists
    ' 
    '   Passed:     HKEY - Identifies the root key Entries
    '               Section - Registry path (not including root directory)
    '               Key - Registry ValueName under the reg path
    ' 
    '/------------------------------------------------------------------------------------------------------------------------------------/
    Friend Function RegistryKeyExists(HKEY As RegistryHive, Section As String, Key As String) As Boolean
        '*** WupiNet Routine

        Dim objectReg As RegistryKey = Registry.CurrentUser

        Try

            '*** Get registry object
            Select Case HKEY
                Case RegistryHive.ClassesRoot : objectReg = Registry.ClassesRoot
                Case RegistryHive.LocalMachine : objectReg = Registry.LocalMachine
                Case Else : objectReg = Registry.CurrentUser
            End Select

            '*** Open subkey
            objectReg = objectReg.OpenSubKey(Section)

            ' A missing subkey returns False quietly, without a call to ErrorHandler.
            If objectReg Is Nothing Then
                Return False
            Else

                ' Despite the function's name, this tests a named value under the subkey, not the
                ' subkey itself. An empty Key tests the key's default value, and a value holding
                ' "" counts as absent; as in ReadRegistry, a DWORD of 0 reads "0" and counts.
                Return CStr(objectReg.GetValue(Key)) <> Nothing

            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        Finally
            ' The opened subkey is closed on every path. objectReg is Nothing when the subkey was
            ' missing, so nothing is closed in that case.
            If objectReg IsNot Nothing Then objectReg.Close()
        End Try

    End Function

#End Region

#Region "Misc and Applications"

    '/ ------------------------------------------------------------------------------------------------------------------------------------/
    ' 
    '   Copy Registry Section
    ' 
    '   Passed:     HKEY - Identifies the root key Entries
    '               SectionFrom - Registry section to copy from
    '               SectionTo - Registry section to copy to
    ' 
    '/------------------------------------------------------------------------------------------------------------------------------------/
    Friend Sub CopyRegistrySection(HKEY As RegistryHive, SectionFrom As String, SectionTo As String)

        'WupiNet Routine

        '*** Local variables
        Dim objectReg As RegistryKey = Registry.CurrentUser

        Try
            '*** Set key
            Select Case HKEY
                Case RegistryHive.LocalMachine
                    objectReg = Registry.LocalMachine
                Case Else
                    objectReg = Registry.CurrentUser
            End Select
            '*** Open subkey
            objectReg = objectReg.OpenSubKey(SectionFrom)

            ' A missing source section copies nothing and reports no error.
            If objectReg Is Nothing Then Exit Sub

            '*** Copy all value-keys from the selected subkey
            For Each sKeyName As String In objectReg.GetValueNames
                ' Each value goes through WriteRegistry, which creates SectionTo on the first
                ' write and overwrites values of the same name there. A level with no values
                ' creates no target key at that level.
                WriteRegistry(HKEY, SectionTo, sKeyName, objectReg.GetValue(sKeyName), False)
            Next

            '*** Recurse through and copy all the sub-keys
            For Each sKeyName As String In objectReg.GetSubKeyNames
                ' Child paths are formed by plain concatenation, so the section arguments are
                ' expected to end with a backslash: "Src\" plus the child "Opt" gives "Src\Opt\".
                CopyRegistrySection(HKEY, SectionFrom & sKeyName & "\", SectionTo & sKeyName & "\")
            Next

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
            If objectReg IsNot Nothing Then objectReg.Close()
        End Try

    End Sub
    '/ ------------------------------------------------------------------------------------------------------------------------------------/
    ' 
    '   Get File Type Name Given Ext
    ' 
    '   Passed:     Extention - Extention to get file type name of
    ' 
    '   Notes:      Extention should be passed as ".XYZ"
    '               Microsoft added a dot before the extension a long time ago, this verifies that the dot is in the extension
    ' 
    '/------------------------------------------------------------------------------------------------------------------------------------/
    Friend Function RegistryGetFileTypeNameGivenExt(Extention As String) As String

        'WupiNet Routine

        Try

            '*** Microsoft added a dot before the extension a long time ago, this verifies that the dot is in the extension
            If Not Extention.StartsWith(".") Then
                ' For example, "pdf" becomes ".pdf", while ".pdf" is kept as it is. A Nothing
                ' argument throws here and the function returns "".
                Extention = "." & Extention
            End If

            ' An extension key whose default value is missing or empty is treated as unknown and
            ' yields "".
            If RegistryKeyExists(RegistryHive.ClassesRoot, Extention, "") Then
                ' Two lookups: the extension key's default value names a class key, and that class
                ' key's own default value is returned as the type name. If the class key or its
                ' value is missing, the inner default makes the result "".
                Return ReadRegistry(RegistryHive.ClassesRoot, ReadRegistry(RegistryHive.ClassesRoot, Extention, "", ""), "", "")
            End If

            Return ""

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function

#End Region

#End Region

End Module
