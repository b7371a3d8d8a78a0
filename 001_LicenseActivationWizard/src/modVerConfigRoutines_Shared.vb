''' <summary>
''' Builds the registry key path, the common application data folder and product display names from
''' a version, a product id and some flags. It also maps firm codes to product ids and feature sets
''' to the database utility switch. GetDefaultRegistryPath and GetAppCommonDataPath share one
''' private builder, GetRegistryFolderPathGivenProgramVersion, so both locations use the same vendor
''' and version folder. Product ids are two-digit strings, and the name and licence-text routines
''' pad other numeric ids to that form before looking them up. Every routine returns an empty string
''' or False on error after calling ErrorHandler.
''' </summary>
Module modVerConfigRoutines_Shared

    '***************************************************************************************
    'Procedure:     GetDefaultRegistryPath()
    'Purpose:       
    '
    'Inputs:        
    '
    'Outputs:       GetDefaultRegistryPath
    Public Function GetDefaultRegistryPath(Optional VersionMajor As Integer = -1, Optional VersionMinor As Integer = -1, Optional ProductId As String = "", Optional bBetaParallelInstall As Boolean = False) As String
        Try
            ' The path is relative to a hive: with all defaults it is "SOFTWARE\" followed by the
            ' vendor and product folder ending in " v4\".
            Return "SOFTWARE\" & GetRegistryFolderPathGivenProgramVersion(VersionMajor, VersionMinor, ProductId, bBetaParallelInstall)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function
    '***************************************************************************************
    'Procedure:     GetAppCommonDataPath()
    'Purpose:       
    '
    'Inputs:        bMyDocuments
    '
    'Outputs:       GetAppCommonDataPath
    Public Function GetAppCommonDataPath(bMyDocuments As Boolean) As String
        Try
            ' CommonApplicationData is the machine-wide data folder shared by all users.
            Dim AppCommonDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            ' A backslash is added only when missing, so the join below never doubles or drops the
            ' separator.
            If AppCommonDataPath.EndsWith("\") = False Then
                AppCommonDataPath = AppCommonDataPath & "\"
            End If
            ' The builder's defaults are always used here, so this is always the version 4 folder
            ' with no licence or Beta text.
            Return AppCommonDataPath & GetRegistryFolderPathGivenProgramVersion()
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function
    '***************************************************************************************
    'Procedure:     GetRegistryFolderPathGivenProgramVersion()
    'Purpose:       
    '
    'Inputs:        VersionMajor
    '               VersionMinor
    '               ProductId   - ProductId used with CodeMeter including the leading 0
    '
    'Outputs:       GetRegistryFolderPathGivenProgramVersion
    Private Function GetRegistryFolderPathGivenProgramVersion(Optional VersionMajor As Integer = -1, Optional VersionMinor As Integer = -1, Optional ProductId As String = "", Optional bBetaParallelInstall As Boolean = False) As String
        Try
            Dim strLicenseControlText As String = ""
            ' A major version of -1 means none was given. It becomes 4, and ProductId and
            ' VersionMinor are then ignored, so no licence text is added.
            If VersionMajor = -1 Then
                VersionMajor = 4
            Else
                ' If the Product Id between 3.0 and 4.1 then this will be added.
                'Hoping that after v4.1. our new valid forward and back that we will not have to
                ' have this extra text for the Registry path.
                If ProductId <> "" AndAlso
                        IsVersionSameOrNewer(VersionMajor, VersionMinor, 0, 3, 0, 0) AndAlso
                        IsVersionSameOrOlder(VersionMajor, VersionMinor, 0, 4, 1, 0) Then
                    ' For example, version 4.0 with ProductId "2" is within the range checked
                    ' above, is padded to "02" and yields " DGL". An empty ProductId, or a version
                    ' outside that range, adds nothing.
                    strLicenseControlText = " " & GetLicenseControlTextGivenProductId(ProductId)
                End If
            End If

            'The Beta version will be have "Beta parallel installation"
            Dim strBeta As String = ""
            If bBetaParallelInstall Then
                strBeta = " Beta"
            End If
            ' Licence text comes before Beta: version 4.0, ProductId "02" and Beta set give a
            ' folder ending in " v4 DGL Beta\". The trailing backslash lets key names be appended
            ' directly.
            Return "RenlaNex\SERVOsoft v" & VersionMajor & strLicenseControlText & strBeta & "\"
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function
    Public Function GetProductNameGivenProductId(ProductId As String, Optional VersionMajor As Integer = -1, Optional bCmActVM As Boolean = False, Optional bTerminalServerSession As Boolean = False) As String
        Try
            ' Ids that are not exactly two characters long go through CInt and are reformatted, so
            ' "1" and "001" both become "01". Non-numeric text throws, and the function then
            ' returns "".
            If ProductId.Length <> "00".Length Then
                'add leading 0
                ProductId = Format(CInt(ProductId), "00")
            End If
            Dim strVersionMajor As String = ""
            ' Zero or the default -1 leaves the version out of the name.
            If VersionMajor > 0 Then
                strVersionMajor = " v" & CStr(VersionMajor)
            End If

            Dim strCmActVM As String = ""
            If bCmActVM Then
                strCmActVM = " VM"
            End If

            Dim strTerminalServerSession As String = ""
            If bTerminalServerSession Then
                strTerminalServerSession = " TS"
            End If
            ' For example, ProductId "1", VersionMajor 4 and bCmActVM True give the product name
            ' followed by " v4 ACT VM". An id with no licence text still adds the separating space
            ' before any suffix.
            Return "SERVOsoft" & strVersionMajor & " " & GetLicenseControlTextGivenProductId(ProductId) & strCmActVM & strTerminalServerSession

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function
    '***************************************************************************************
    'Procedure:     GetLicenseControlTextGivenProductId()
    'Purpose:       
    '
    'Inputs:        ProductId
    '
    'Outputs:       GetLicenseControlTextGivenProductId, if ProductId not found returns ""
    Public Function GetLicenseControlTextGivenProductId(ProductId As String, Optional bUseCloudIfCloud As Boolean = False) As String
        Try
            ' Uses the same two-digit padding as GetProductNameGivenProductId, so "3" finds "03".
            If ProductId.Length <> "00".Length Then
                ProductId = Format(CInt(ProductId), "00")
            End If
            Select Case ProductId
                Case "01"
                    Return "ACT"
                Case "02"
                    Return "DGL"
                Case "03"
                    Return "TS"
                ' Unknown ids, for example "07", give an empty string rather than an error.
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function
    '***************************************************************************************
    'Procedure:     GetProductIdGivenFirmCode()
    'Purpose:       
    '
    'Inputs:        FirmCode
    '
    'Outputs:       ProductIdOrDefault 
    Public Function GetProductIdGivenFirmCode(FirmCode As UInt32) As String
        Try
            ' Only the two listed firm codes give "02". Every other code, including 0, gives "01",
            ' so an unrecognized firm code is never reported as such.
            Select Case FirmCode
                Case 10, 101600
                    ' On Purpose I don't just use CStr(10) as I wanted
                    '1) to make sure there were leading zeros when necessary
                    '2) to make sure there are no typos in the return strings
                    Return "02"
                Case Else
                    Return "01"
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

    '***************************************************************************************
    'Procedure:     IsDatabaseUtilityEnabled()
    'Purpose:       
    '
    'Inputs:        
    '
    'Outputs:       IsDatabaseUtilityEnabled
    Public Function IsDatabaseUtilityEnabled(FeatureSet As String) As Boolean
        Try
            ' Codes are matched as exact three-character strings, so "1" does not match "001". Any
            ' feature set not listed turns the utility off.
            Select Case FeatureSet
                Case "003", "002", "001",
                     "101", ' ACT 
                     "110",
                     "114"
                    Return True
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

End Module
