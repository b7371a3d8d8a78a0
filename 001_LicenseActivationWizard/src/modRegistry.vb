Imports Microsoft.Win32

Module modRegistry

    Public DEFAULT_REG_PATH As String
    Public Const REG_FEATURESET_OVERRIDE_CODE As String = "FOC"

    Public Const REG_LICENSE_SELECTION_LAST As String = "LicenseSelectionLast"
    Public Const REG_LICENSE_SELECTION_DO_NOT_ASK As String = "LicenseSelectionDoNotAsk"
    Public Const REG_CM_ACT_NW_SEARCH As String = "CmActNwSearch"
    Public Const REG_CM_DGL_NW_SEARCH As String = "CmDglNwSearch"
    Public Const REG_ACTIVATION_FEATURE_SET As String = "ActivationFeatureSet"
    Public Const REG_ACTIVATION_SERIAL As String = "ActivationSerial"

    ''' <summary>
    ''' Ends with a backslash, so a value or sub-key name appended to it forms a nested path without
    ''' adding a separator.
    ''' </summary>
    Public Const REG_USER_CONTACT As String = "Contact\"
    Public Const REG_USER_CONTACT_SALUTATION As String = "Salutation"
    Public Const REG_USER_CONTACT_FIRST_NAME As String = "FirstName"
    Public Const REG_USER_CONTACT_LAST_NAME As String = "LastName"
    Public Const REG_USER_CONTACT_TITLE As String = "TitleRole"
    Public Const REG_USER_CONTACT_ROLE As String = "Role"
    Public Const REG_USER_CONTACT_COMPANY As String = "Company"
    Public Const REG_USER_CONTACT_WEB_SITE As String = "WebSite"
    Public Const REG_USER_CONTACT_EMAIL As String = "Email"
    Public Const REG_USER_CONTACT_PHONE As String = "Phone"
    Public Const REG_USER_CONTACT_ADDRESS As String = "Address"
    Public Const REG_USER_CONTACT_CITY_STATE_PROVINCE As String = "CityStateProvince"
    Public Const REG_USER_CONTACT_ZIP_POSTAL_CODE As String = "ZipPostalCode"
    Public Const REG_USER_CONTACT_COUNTRY As String = "Country"

    Public Const REG_WINDOWS_CURRENT_VERSION As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\"
    Public Const REG_WINDOWS_REGISTERED_ORGANIZATION As String = "RegisteredOrganization"
    Public Const REG_WINDOWS_REGISTERED_OWNER As String = "RegisteredOwner"

    ''' <summary>
    ''' Points into WOW6432Node, the 32-bit view of the machine hive, while the current-user path
    ''' has no such node.
    ''' </summary>
    Public Const REG_LOCAL_MACHINE_EDGE_UPDATE_CLIENTS As String = "SOFTWARE\WOW6432Node\Microsoft\EdgeUpdate\Clients\{F3017226-FE2A-4295-8BDF-00C3A9A7E4C5}"
    Public Const REG_CURRENT_USER_EDGE_UPDATE_CLIENTS As String = "Software\Microsoft\EdgeUpdate\Clients\{F3017226-FE2A-4295-8BDF-00C3A9A7E4C5}"
    Public Const REG_EDGE_UPDATE_CLIENTS_VERSION As String = "pv"

    ''' <summary>
    ''' Reads one value as a string from ClassesRoot, LocalMachine or, for any other hive,
    ''' CurrentUser. A missing section, a missing value, an empty value or any exception all return
    ''' ReturnValueWhenKeyNotFound, so callers cannot tell an empty stored value from an absent one.
    ''' </summary>
    Public Function ReadRegistry(HKEY As RegistryHive, Section As String, Key As String, Optional ReturnValueWhenKeyNotFound As String = "") As String

        Dim strValue As String = ""

        Try

            Dim rk As RegistryKey = Registry.CurrentUser

            Select Case HKEY
                Case RegistryHive.ClassesRoot
                    rk = Registry.ClassesRoot
                Case RegistryHive.LocalMachine
                    rk = Registry.LocalMachine
                Case Else
                    rk = Registry.CurrentUser
            End Select

            ' The following can throw error if section/key does not exist. We ignore those errors.
            rk = rk.OpenSubKey(Section)
            ' OpenSubKey returns Nothing for a missing section and opens existing ones read-only.
            If Not rk Is Nothing Then
                'Key Found
                strValue = rk.GetValue(Key)
                ' Only the opened subkey is closed; the root hive objects are never closed.
                rk.Close()
            End If
            'Else the key isn't found, so we return the default 

        Catch ex As Exception
            strValue = ReturnValueWhenKeyNotFound
        Finally
            ' Finally runs after success too. In VB, vbNullString compares equal to "", so a
            ' Nothing or empty result is replaced by the default. For example, if the section
            ' exists but the value does not, GetValue gives Nothing and the default is returned.
            If strValue = vbNullString Then
                strValue = ReturnValueWhenKeyNotFound
            End If
        End Try

        Return strValue

    End Function

    ''' <summary>
    ''' Writes under LocalMachine, or under CurrentUser for every other hive, including ClassesRoot.
    ''' It returns True on success and also when the write is skipped because the value already
    ''' exists. It returns False after an exception, such as lacking rights to write to
    ''' LocalMachine.
    ''' </summary>
    Public Function WriteRegistry(HKEY As RegistryHive, Section As String, Key As String, Value As Object, Optional bSaveOnlyIfKeyDoesNotExist As Boolean = False) As Boolean

        Dim rk As RegistryKey = Registry.CurrentUser

        Try

            ' RegistryKeyExists treats an empty value as absent, so with
            ' bSaveOnlyIfKeyDoesNotExist set, an existing empty value is still overwritten.
            If bSaveOnlyIfKeyDoesNotExist Then If RegistryKeyExists(HKEY, Section, Key) Then Return True

            Select Case HKEY
                Case RegistryHive.LocalMachine
                    rk = Registry.LocalMachine
                Case Else
                    rk = Registry.CurrentUser
            End Select

            ' CreateSubKey opens the section writable and creates any missing keys along the path.
            rk = rk.CreateSubKey(Section)

            If Value Is Nothing Then Value = "" ' Ensure setting a value will not throw an null reference exception.

            ' SetValue picks the registry kind from the runtime type: Integer becomes a DWORD,
            ' String a string value, String() a multi-string and Byte() binary.
            rk.SetValue(Key, Value)

            Return True

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        Finally
            ' The section opened by CreateSubKey is closed also when SetValue throws.
            If Not rk Is Nothing Then rk.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when the section opens and the named value is present and non-empty;
    ''' anything else, including an error, gives False. Key "" refers to the section's default
    ''' value.
    ''' </summary>
    Public Function RegistryKeyExists(HKEY As RegistryHive, Section As String, Key As String) As Boolean

        Dim rk As RegistryKey = Registry.CurrentUser

        Try

            Select Case HKEY
                Case RegistryHive.ClassesRoot
                    rk = Registry.ClassesRoot
                Case RegistryHive.LocalMachine
                    rk = Registry.LocalMachine
                Case Else
                    rk = Registry.CurrentUser
            End Select

            rk = rk.OpenSubKey(Section)

            If rk Is Nothing Then Return False

            ' An empty string compares equal to Nothing under VB rules and so counts as absent;
            ' a DWORD of 0 reads "0" and counts as present.
            Return CStr(rk.GetValue(Key)) <> Nothing

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        Finally
            ' Runs on every return path; when OpenSubKey returned Nothing there is nothing to
            ' close.
            If Not rk Is Nothing Then rk.Close()
        End Try

    End Function

    ''' <summary>
    ''' Recursively copies every value and sub-section from SectionFrom to SectionTo within one
    ''' hive, writing through WriteRegistry so target sections are created as needed. Same-named
    ''' target values are overwritten, other target values are left alone, and a missing source
    ''' copies nothing.
    ''' </summary>
    Public Sub CopyRegistrySection(HKEY As RegistryHive, SectionFrom As String, SectionTo As String)

        Dim rk As RegistryKey = Registry.CurrentUser

        Try

            Select Case HKEY
                Case RegistryHive.LocalMachine
                    rk = Registry.LocalMachine
                Case Else
                    rk = Registry.CurrentUser
            End Select

            rk = rk.OpenSubKey(SectionFrom)

            If Not rk Is Nothing Then

                ' Copy all values
                For Each Key As String In rk.GetValueNames
                    ' WriteRegistry opens and closes the target section once for each value
                    ' copied.
                    WriteRegistry(HKEY, SectionTo, Key, rk.GetValue(Key), False)
                Next

                ' Repeat this function for any sub-sections
                For Each Subkey As String In rk.GetSubKeyNames
                    ' Child paths end with a separator, as the sections passed in do, so the
                    ' next level's names are joined on correctly.
                    CopyRegistrySection(HKEY, SectionFrom & Subkey & "\", SectionTo & Subkey & "\")
                Next

            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
            If Not rk Is Nothing Then rk.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Looks up a file type's name in two steps in ClassesRoot. The extension key's default value
    ''' names a type key, and that key's default value is returned. For example, an extension ".abc"
    ''' whose default value is "AbcFile" returns the default value of AbcFile.
    ''' </summary>
    Public Function RegistryGetFileTypeNameGivenExt(Extention As String) As String

        ' Returns file type name
        ' WILL RETURN NULL STRING IF THERE IS NO FILE ASSOCIATION BUILT INTO WINDOWS

        Try

            ' Accepts the extension either with or without the leading dot.
            If Not Extention.StartsWith(".") Then Extention = "." & Extention

            ' An empty default value counts as no association, so the function returns "".
            If RegistryKeyExists(RegistryHive.ClassesRoot, Extention, "") Then
                Return ReadRegistry(RegistryHive.ClassesRoot, ReadRegistry(RegistryHive.ClassesRoot, Extention, "", ""), "", "")
            End If

            Return ""

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function

End Module
