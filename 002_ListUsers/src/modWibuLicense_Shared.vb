#Region " Imports "

Imports CodeMeter

#End Region ' Imports

''' <summary>
''' Reads the firm and product codes that the WUPI runtime reports as in use, builds and splits
''' numeric product codes, and maps three-digit feature-set codes to edition names and activation
''' rules. GetCmStickProgramFeatureSet cuts the code out of a ten-digit feature map and feeds
''' GetFeatureSetNameGivenId and the CmAct rule functions. Only GetFeatureSetNameGivenId pads its
''' input; the rule functions match exact three-character strings. IsCmStickConnected opens a
''' CodeMeter access for a firm and product code, lists the runtime's boxes and can require one with
''' a given box mask and serial. Every routine reports exceptions through ErrorHandler and returns a
''' fallback value instead of rethrowing.
''' </summary>
Module modWibuLicense_Shared

#Region " Api Declarations "

#End Region ' Api Declarations


#Region " Constants "

#End Region ' Constants


#Region " Enums "

#End Region ' Enums


#Region " Structures "

#End Region ' Structures


#Region " Overloads "


#End Region 'Overloads


#Region " Classes "

#End Region ' Classes


#Region " Properties "

#End Region ' Properties


#Region " Methods "

    ''' <summary>
    ''' Asks WUPI for the firm code currently in use; if the query throws, the error is reported and
    ''' the function returns 0, the default of its UInteger result.
    ''' </summary>
    Function GetWibuUsedFirmCode() As UInteger

        Try
            ' Get wibu firm code
            GetWibuUsedFirmCode = WupiEngine.Wupi.QueryInfo(0, WupiEngine.QueryInfoOption.UsedFirmCodeOption)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as GetWibuUsedFirmCode but for the product code in use; 0 is returned after a
    ''' reported failure.
    ''' </summary>
    Function GetWibuUsedProductCode() As UInteger

        Try
            ' Get wibu product code
            GetWibuUsedProductCode = WupiEngine.Wupi.QueryInfo(0, WupiEngine.QueryInfoOption.UsedProductCodeOption)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Function

    ''' <summary>
    ''' Builds a product code from a fixed family prefix, the given ProductId and a two-digit major
    ''' version; for ProductId "15" the string is "000" &amp; "15" &amp; "03" = "0001503", which
    ''' converts to the UInteger 1503, so the leading zeros vanish.
    ''' </summary>
    Function GetWibuProductCode(ProductId As String) As UInteger

        Dim ProductFamily As String
        Dim VersionMajor As Integer

        Try
            ProductFamily = "000"

            VersionMajor = 3

            ' wibu product code does not have spaces
            GetWibuProductCode = ProductFamily & ProductId & Format(VersionMajor, "00")

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Function

    ''' <summary>
    ''' Pads the code to nine digits and takes the digits at positions 7 and 8 as the major version;
    ''' 1503 becomes "000001503", giving "03" and so 3, the version that GetWibuProductCode put in.
    ''' </summary>
    Function GetProductVersionMajorGivenWibuProductCode(ProductCode As UInteger) As Integer

        Try
            ' product code "40001500" means:
            '                       400015    00
            '                        prod	version major
            GetProductVersionMajorGivenWibuProductCode = Format(CInt(ProductCode), "000000000").Substring(7, 2)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Uses the same nine-digit padding and takes the digits at positions 5 and 6; "1503" becomes
    ''' "000001503", giving "15", the ProductId that GetWibuProductCode put in.
    ''' </summary>
    Public Function GetProductIdGivenWibuProductCode(ProductCode As String) As String

        Try
            Return Format(CInt(ProductCode), "000000000").Substring(5, 2)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Takes the last two characters as the major version, so "100102" yields "02" and then 2; a
    ''' string shorter than two characters is used whole.
    ''' </summary>
    Function GetProgramVersionMajorGivenProductCode(ProductCode As String) As Integer

        Try
            ' product code "100102" means:
            '                  100    102
            '                prod	vers
            GetProgramVersionMajorGivenProductCode = Right(ProductCode, 2)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps a feature-set code to an edition name; bIncludeAdditionalPrefixPostfix changes the
    ''' result only for "005", "006", "103" and "105", where it returns a longer or regional name.
    ''' </summary>
    Function GetFeatureSetNameGivenId(FeatureSetId As String, Optional bIncludeAdditionalPrefixPostfix As Boolean = False) As String


        Try
            ' Codes that are not exactly three characters are padded through a numeric conversion,
            ' so "4" becomes "004" and maps to "TRIAL"; a non-numeric value of another length
            ' makes CInt throw, and the function returns "" after reporting.
            If FeatureSetId.Length <> "000".Length Then FeatureSetId = Format(CInt(FeatureSetId), "000")
            Dim Postfix As String = ""

            '----------------------------------------------------------------------------------------------------------------------------------------------------------------
            ' NOTE: IF A NEW FEATURE SET IS ADDED OR A FEATURE SET IS NO LONGER SUPPORTED, YOU **MUST** UPDATE THE FOLLOWING FUNCTIONS WITH THE PROGRAM FEATURE SET CHANGES:
            '           GetCmStickProgramFeatureSet(FeatureMap As UInteger) As String
            '           FeatureSetPermittedForV4(FeatureSet As String) As Boolean
            '           IsCmActVMAllowedForFeatureSet(FeatureSet As String, ByRef bVendorMustApproveFirst As Boolean) As Boolean
            '           CmActVMMaxNumDaysLicenseAllowed(FeatureSet As String) As Integer
            '           CmActReimportAllowed(FeatureSet As String) As Integer
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------
            Select Case FeatureSetId
                Case "004" : Return "TRIAL"
                Case "005" : If bIncludeAdditionalPrefixPostfix Then Return "PRO TRIAL" Else Return "TRIAL"
                Case "006" : If bIncludeAdditionalPrefixPostfix Then Return "PRO - No Slider Crank" Else Return "PRO"
                Case "007" : Return "EDUCATION"
                Case "003" : Return "LITE"
                Case "002" : Return "ADVANCED"
                Case "001" : Return "PRO"

                Case "114" : Return "RALVALIN PRO"
                Case "117" : Return "AVANS EDU"
                Case "110" : Return "EVLETIX PRO"
                Case "101" : Return "ALNOMEX PRO TS"
                Case "104" : Return "LITWARE"
                Case "106" : Return "NORTHWIND"
                Case "109" : Return "QUADAVIA"
                Case "120" : Return "QUADAVIA PRO"

                Case "103" : If bIncludeAdditionalPrefixPostfix Then Postfix = " DE"
                    Return "ALNOMEX" & Postfix
                Case "105" : If bIncludeAdditionalPrefixPostfix Then Postfix = " USA"
                    Return "ALNOMEX" & Postfix
                Case "107" : Return "CONTOSO"
                Case "108" : Return "GARVEREX"
                Case "112" : Return "MELVANEX"
                Case "115" : Return "CALVODOR"
                Case "116" : Return "FABRIKAM"
                Case "118" : Return "VALROLOR"
                Case "119" : Return "TAILSPIN"

                Case "100"
                    Return "ACE Test"

                ' Unknown codes give an empty name rather than an error, so callers must treat ""
                ' as unrecognised.
                Case Else
                    Return ""
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' SECURITY FUNCTION. DO NOT PLACE ON CLIENT. ONLY PLACE ON CUSTOMER PC.
    ''' </summary>
    Function FeatureSetPermittedForV4(FeatureSet As String) As Boolean

        Try
            ' Matching is exact on the string, so an unpadded "17" is not caught by the "117" case
            ' and is allowed.
            Select Case FeatureSet
                ' these feature sets are not permitted for V4
                Case "117", "111" : Return False
                Case Else : Return True
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Function

    ''' <summary>
    ''' Is CodeMeter Activation Vendor Mode allowed for the given feature set?
    ''' ***VENDOR USE ONLY*** - not for customers
    ''' </summary>
    Function IsCmActVMAllowedForFeatureSet(FeatureSet As String, ByRef bVendorMustApproveFirst As Boolean) As Boolean

        Try
            ' The ByRef flag is cleared first so a caller never sees a value left from an earlier
            ' call; only "109" sets it.
            bVendorMustApproveFirst = False

            Select Case FeatureSet
                Case "004", "005"
                    Return True
                Case "007", "003", "002", "001",
                     "101", "110", "114", "120"
                    Return True
                Case "112", "103", "105", "116", "115", "119"
                    Return True
                Case "109"
                    bVendorMustApproveFirst = True : Return True
                Case "104"
                    Return True
                ' Every code not listed, including "006" and "117", disallows vendor mode.
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the max number of days a time limited license can be activated for.
    ''' Returns 0 if something invalid entered.
    ''' ***VENDOR USE ONLY*** - not for customers
    ''' </summary>
    Function CmActVMMaxNumDaysLicenseAllowed(FeatureSet As String) As Integer

        Try
            ' Only the trial codes "004" and "005" are limited to 30 days; every other string gets
            ' 365.
            Select Case FeatureSet
                Case "004", "005"
                    Return 30
                Case Else
                    Return 365
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Can you reimport a previously imported license again - yes if it is activated (= -1) or no if it is deactivated (= 0)?
    ''' </summary>
    ''' <param name="FeatureSet"></param>
    ''' <returns></returns>
    Function CmActReimportAllowed(FeatureSet As String) As Integer

        Try
            ' The values follow the VB convention of -1 for True and 0 for False, so trial codes
            ' "004" and "005" block reimport and every other code permits it.
            Select Case FeatureSet
                Case "004", "005"
                    Return 0
                Case Else
                    Return -1
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Classifies a firm code as a hardware-stick carrier; anything outside the two listed values,
    ''' including a code IsCmActFirmCode accepts, returns False.
    ''' </summary>
    Function IsCmStickFirmCode(FirmCode As Long) As Boolean

        Try
            Select Case FirmCode
                Case 10, 101600 : Return True
                Case Else : Return False
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Function

    ''' <summary>
    ''' Counterpart of IsCmStickFirmCode for activation firm codes; a code matching neither function
    ''' counts as neither carrier type.
    ''' </summary>
    Function IsCmActFirmCode(FirmCode As Long) As Boolean

        Try
            Select Case FirmCode
                Case 5010, 5000116 : Return True
                Case Else : Return False
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Function

    ''' <summary>
    ''' Opens a CodeMeter access for the firm and product code, then asks the runtime for the boxes
    ''' behind it and hands the list back through currentBoxInfo. NetworkSearchDglSn is read as one
    ''' box-mask digit, one skipped character and a serial, so "3-1234567" gives mask 3 and serial
    ''' 1234567.
    ''' </summary>
    Function IsCmStickConnected(WibuFirmCode As UInteger, WibuProductCode As UInteger, CmAccessOption As CmAccessOption, ByRef currentBoxInfo() As CmBoxInfo, Optional NetworkSearchDglSn As String = "") As Boolean

        Try
            Debug.Print("Checking if CmStick is connected...")
            ' check if CmStick is connected
            Dim CmApi As New Api
            Dim CmSysEntry As HCMSysEntry
            Dim CmAccess2 As New CmAccess2
            CmAccess2.Ctrl = 1024 Or 524288
            CmAccess2.FirmCode = WibuFirmCode 'the internal id of the license carrier used by codeMeter (typical carrier CmStick/C
            CmAccess2.ProductCode = WibuProductCode 'unique code to identify the used software

            ' Added for network search of specific Dongle Sn
            If NetworkSearchDglSn <> "" AndAlso IsNumeric(NetworkSearchDglSn.Substring(0, 1)) AndAlso IsNumeric(NetworkSearchDglSn.Substring(2)) Then
                CmAccess2.BoxMask = NetworkSearchDglSn.Substring(0, 1)
                CmAccess2.SerialNumber = NetworkSearchDglSn.Substring(2)
            End If

            CmSysEntry = CmApi.CmAccess2(CmAccessOption, CmAccess2)
            ' No access handle means no carrier with these codes was reachable, so the box query
            ' is skipped.
            If CmSysEntry Is Nothing Then Return False

            Dim CmApi2 As New Api
            currentBoxInfo = CmApi2.CmGetBoxes(CmSysEntry, CmGetBoxesOption.GetFromRuntime)
            ' currentBoxInfo keeps the returned list even when the function then returns False
            ' because the serial was not found.
            If currentBoxInfo IsNot Nothing AndAlso currentBoxInfo.Count > 0 Then

                ' Added for network search of specific Dongle Sn
                Dim bFound As Boolean = (NetworkSearchDglSn = "") 'true if not looking for specific serial number dongle
                ' The serial is checked again against the returned boxes, so True with a serial
                ' means one box has exactly that mask and serial.
                If NetworkSearchDglSn <> "" AndAlso IsNumeric(NetworkSearchDglSn.Substring(0, 1)) AndAlso IsNumeric(NetworkSearchDglSn.Substring(2)) Then
                    For i As Int32 = 0 To currentBoxInfo.Count - 1
                        If currentBoxInfo(i).BoxMask = NetworkSearchDglSn.Substring(0, 1) AndAlso currentBoxInfo(i).SerialNumber = NetworkSearchDglSn.Substring(2) Then
                            bFound = True : Exit For
                        End If
                    Next
                End If

                Return bFound
            End If

            ' An empty or missing box list counts as not connected.
            Return False

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the last three digits of the zero-padded feature map as the feature-set code; a map
    ''' of 1234567004 gives "004", which GetFeatureSetNameGivenId turns into "TRIAL".
    ''' </summary>
    Function GetCmStickProgramFeatureSet(FeatureMap As UInteger) As String

        Try
            ' Get feature set number
            ' FEATUREMAP is 10 digits and carries the SFS (Selected Feature set) which itself is 3 digits,  1 is active or not, 4 spare digits (0000). (2630001000 is an ACE fetureset)
            GetCmStickProgramFeatureSet = Right(GetWibuFeatureMapString(FeatureMap), 3)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' The largest UInteger, 4294967295, has ten digits, so both this result and the fallback are
    ''' always exactly ten characters, and Right(..., 3) in GetCmStickProgramFeatureSet always gets
    ''' three digits.
    ''' </summary>
    Function GetWibuFeatureMapString(FeatureMap As UInteger) As String

        Try
            Return Format(FeatureMap, "0000000000")

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return "0000000000"
        End Try

    End Function


#End Region ' Methods


End Module
