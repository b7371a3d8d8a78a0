Option Explicit On

''' <summary>
''' Builds the names and paths that depend on the program version and licence type.
''' GetRegistryFolderPathGivenProgramVersion produces one relative folder: a fixed parent, the
''' product name with its major version, optional licence text and an optional Beta suffix, ending
''' in a backslash. Both the registry path under SOFTWARE and the common application data folder are
''' built from it, so the two stay in step. Product ids are two-digit strings that
''' GetLicenseControlTextGivenProductId turns into licence text, which GetProductNameGivenProductId
''' also uses for display and installer names. The remaining functions map a firm code to a product
''' id and test whether a feature set enables the database utility.
''' </summary>
Module modVerConfigRoutines_Shared

#Region "Methods"

    ''' <summary>
    ''' With all defaults, the relative folder uses major version 4, so the result is "SOFTWARE\"
    ''' followed by a path ending in " v4\". The folder helper returns "" on its own errors, which
    ''' leaves just "SOFTWARE\".
    ''' </summary>
    Friend Function GetDefaultRegistryPath(Optional VersionMajor As Integer = -1, Optional VersionMinor As Integer = -1, Optional ProductId As String = "", Optional bBetaParallelInstall As Boolean = False) As String

        Try

            '*** Return value
            Return "SOFTWARE\" & GetRegistryFolderPathGivenProgramVersion(VersionMajor, VersionMinor, ProductId, bBetaParallelInstall)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function
    Friend Function GetAppCommonDataPath(bMyDocuments As Boolean) As String

        Try

            '*** Missed attempt to store in "common" directory to get file (for activation sharing)

            'c:\programdata\RenlaNex\SERVOsoft v5.0\

            '*** Use the 'C://ProgramData'
            Dim CommonDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

            ' A separator is added only when it is missing, so the join never doubles it.
            If Not CommonDataPath.EndsWith("\") Then CommonDataPath &= "\"

            ' Always uses the defaults: major version 4, no licence text and no Beta suffix.
            Return CommonDataPath & GetRegistryFolderPathGivenProgramVersion(-1, -1, "", False)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function


#Region "Private"

    ''' <summary>
    ''' Only the major version appears in the path; VersionMinor is used just for the range checks.
    ''' </summary>
    Private Function GetRegistryFolderPathGivenProgramVersion(Optional VersionMajor As Integer = -1, Optional VersionMinor As Integer = -1, Optional ProductId As String = "", Optional bBetaParallelInstall As Boolean = False) As String

        Try

            '*** Set license text
            Dim productDesignator As String = ""
            ' -1 selects version 4 and, because of the ElseIf, skips the licence text even when
            ' ProductId is set. For example, major 3 with ProductId "02", within the accepted
            ' range, adds " DGL" and gives a path ending in "v3 DGL\". An unrecognized id adds a
            ' lone space, because its licence text is empty.
            If VersionMajor = -1 Then
                VersionMajor = 4
            ElseIf ProductId <> "" AndAlso _
                   IsVersionSameOrNewer(VersionMajor, VersionMinor, 0, 3, 0, 0) AndAlso IsVersionSameOrOlder(VersionMajor, VersionMinor, 0, 4, 1, 0) Then

                '*** To deal with different registry paths in the v3.0 series
                '*** Only for versions 3.0 to 4.1
                '*** <01>
                '*** Removed the "IS" and "VI" - not needed anymore since all in unified build
                productDesignator = " " & GetLicenseControlTextGivenProductId(ProductId, False)
                '*** </01>

            End If
            '*** <01>
            '*** Set Beta designator
            Dim BetaDesignator As String = ""
            ' The Beta suffix follows the licence text, giving for example a path ending in "v3
            ' ACT Beta\".
            If bBetaParallelInstall Then
                '*** Starting with version 4.1.0.0 - Adding the word "Beta" in the installation folder (registry too) is no longer required
                '*** Each version in the Beta series will keep their own data files and registry entries.  You can upgrade a Alpha to the Beta,
                '*** install through the Beta to create later versions in the future in the Beta and then upgrade again to changed to the Master.
                BetaDesignator = " Beta"
            End If

            '*** Format default path
            Return "RenlaNex\SERVOsoft v" & VersionMajor & productDesignator & BetaDesignator & "\"
            '*** </01>

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function

#End Region

    '/ ------------------------------------------------------------------------------------------------------------------------------------/
    ' 
    '   Get Product Name Given Product ID
    ' 
    '   Passed:     ProductId - Either "01" or "02"
    '               VersionMajor - Optional version major
    '               bCmActVM - Optional flag that controls adding " VM" to the end of the name to create the VM activation name
    ' 
    '/------------------------------------------------------------------------------------------------------------------------------------/
    Friend Function GetProductNameGivenProductId(ProductId As String,
                                                 Optional VersionMajor As Integer = -1,
                                                 Optional bCmActVM As Boolean = False,
                                                 Optional bTerminalServerSession As Boolean = False) As String

        '*** Use this routine when you need to have the format exact.  This function can be used to create the installer file names.

        '*** With no VersionMajor, returns "SERVOsoft ACT"
        '*** With VersionMajor, returns "SERVOsoft v9 ACT"

        Try

            '*** <01>
            If ProductId.Length <> "00".Length Then ProductId = Format(CInt(ProductId), "00")
            '*** </01>

            '*** Get version
            Dim VersionMajorMessage As String = ""
            ' ProductId was padded to two digits above, so "2" becomes "02". A non-numeric or
            ' empty id makes CInt throw, and the function returns "". Zero or negative majors,
            ' including the -1 default, add no version text.
            If VersionMajor > 0 Then
                VersionMajorMessage = " v" & CStr(VersionMajor)
            End If

            '*** VM ACT?
            Dim CmActVmMessage As String = ""
            If bCmActVM Then CmActVmMessage = " VM"

            '*** Set terminal server message
            Dim TerminalServerMessage As String = ""
            ' The parts join in a fixed order: version, licence text, VM, then TS. For example, id
            ' "2", major 9 and both flags set give " v9 DGL VM TS" after the fixed prefix. An
            ' unknown id leaves two spaces before any flag text.
            If bTerminalServerSession Then TerminalServerMessage = " TS"

            '*** Return value
            '*** <01>
            Return "SERVOsoft" & VersionMajorMessage & " " & GetLicenseControlTextGivenProductId(ProductId, False) & CmActVmMessage & TerminalServerMessage
            '*** </01>

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Any id that parses as an integer is accepted: "3" and "003" both become "03" and give "TS".
    ''' Unknown ids give "", and an empty or non-numeric id ends in the handler, which also returns
    ''' "".
    ''' </summary>
    Friend Function GetLicenseControlTextGivenProductId(ProductId As String, Optional bUseCloudIfCloud As Boolean = False) As String

        Try

            '*** <01>
            If ProductId.Length <> "00".Length Then ProductId = Format(CInt(ProductId), "00")

            '*** Convert productId to license type string
            Select Case ProductId
                ' "01" also serves VM activation, because the VM designator is added by
                ' GetProductNameGivenProductId, not here.
                Case "01" : Return "ACT" '* Note returns "ACT" with or without VM designators
                Case "02" : Return "DGL"
                Case "03" : Return "TS"
                Case Else
                    '*** Default license type
                    Return ""
            End Select
            '*** </01>

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function
    '/ ------------------------------------------------------------------------------------------------------------------------------------/
    ' 
    '   Get Product ID given Firm Code
    ' 
    '   Passed:     FirmCode - Firm code of the license
    ' 
    '   Returns:    Returns "02" for firm codes 10 and 101600.  All others return "01".
    ' 
    '/------------------------------------------------------------------------------------------------------------------------------------/
    Friend Function GetProductIdGivenFirmCode(FirmCode As UInteger) As String

        Try

            '*** Select program version
            Select Case FirmCode
                ' Every other code, including 0, maps to "01". Only an error returns "", and
                ' GetLicenseControlTextGivenProductId cannot parse that value as an id.
                Case 10UI, 101600UI : Return "02"
                Case Else : Return "01"
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function
    ''' <summary> Using the latest program version, verify the database utility feature set </summary>
    Friend Function IsDatabaseUtilityEnabled(FeatureSet As String) As Boolean

        Try

            ' Matches exact three-character strings, so "1" or "001 " return False, and Nothing
            ' matches no case and also returns False.
            Select Case FeatureSet
                Case "003", "002", "001", "101", "110", "114" : Return True
                Case Else : Return False
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try

    End Function

#End Region

End Module
