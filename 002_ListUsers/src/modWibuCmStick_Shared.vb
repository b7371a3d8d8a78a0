Imports CodeMeter

Module modWibuCmStick_Shared

    Public WibuFirmCode As UInteger
    Public WibuProductCode As UInteger

    Public Const WIBU_FEATURE_MAP_INIT_VALUE As UInteger = 999999
    ''' <summary>
    ''' The field starts at the sentinel above, so comparing WibuFeatureMap with
    ''' WIBU_FEATURE_MAP_INIT_VALUE tells whether a map has been stored yet.
    ''' </summary>
    Public WibuFeatureMap As UInteger = WIBU_FEATURE_MAP_INIT_VALUE

    Public WibuUsedBoxInfo As CodeMeter.CmBoxInfo
    ''' <summary>
    ''' CmStickIsLocalDongle and CmStickIsNetworkDongle read this entry, so it must be filled before
    ''' either is called.
    ''' </summary>
    Public WibuUsedCmBoxEntry2 As CodeMeter.CmBoxEntry2
    Public WibuUsedCmBoxExtendedProtectedData As String
    Public cmApi = New CodeMeter.Api
    Public cmAcc As New CodeMeter.CmAccess2
    ''' <summary>
    ''' GetCmStickNetworkFreeUsers passes this shared handle to CmGetInfo. GetCodeMeterVersion has a
    ''' parameter of the same name that hides this field.
    ''' </summary>
    Public hcmse As CodeMeter.HCMSysEntry

    Public Const DONGLE_MAX_RETRIES As Integer = 3

    Public Function GetCodeMeterVersion(Optional hcmse As CodeMeter.HCMSysEntry = Nothing,
                                        Optional bIncludeSmallV As Boolean = False) As stVersion
        Dim sCodeMeterVersion As New stVersion

        Try

            ' This uses a fresh Api object rather than cmApi. Only Major, Minor and Revision are
            ' copied, so the display shows three parts.
            Dim sysEntryApi As Version = New CodeMeter.Api().CmGetVersion(hcmse)

            sCodeMeterVersion.Major = sysEntryApi.Major
            sCodeMeterVersion.Minor = sysEntryApi.Minor
            sCodeMeterVersion.Revision = sysEntryApi.Revision
            Dim iBuild As Integer = CInt(sysEntryApi.Build)
            sCodeMeterVersion.VersionDisplay = GetVersionDisplay(sCodeMeterVersion, bIncludeSmallV)

            Return sCodeMeterVersion

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)

            Return sCodeMeterVersion

        Finally

            ' This releases the handle the caller passed, so the caller must not use it
            ' afterwards. Clearing hcmse affects only the parameter, not the caller's variable or
            ' the module field.
            If hcmse IsNot Nothing Then
                cmApi.CmRelease(hcmse)
            End If

            hcmse = Nothing

        End Try

    End Function

    ''' <summary>
    ''' The result is True when IsCmActFirmCode holds and the licence-control call succeeds, and
    ''' True when IsCmStickFirmCode holds, with no further call on the box. It is False for any
    ''' other firm code or on error.
    ''' </summary>
    Public Function RemoveExistingCmLicense(firmCode As UInteger, BoxMask As UShort, SerialNumber As UInteger) As Boolean

        Dim HostEntry As HCMSysEntry = Nothing
        Dim api As CodeMeter.Api = New CodeMeter.Api

        Try

            IsCmActFirmCode(firmCode)

            Dim option1 As CmAccessOption = CmAccessOption.LocalLan

            Dim cmAcc2 = New CodeMeter.CmAccess2

            cmAcc2.Ctrl = CType(&H10000, CodeMeter.CmAccess.Option)
            ' Firm and product codes are zeroed, so the box is picked by BoxMask and SerialNumber
            ' alone.
            cmAcc2.FirmCode = 0
            cmAcc2.ProductCode = 0
            cmAcc2.BoxMask = BoxMask
            cmAcc2.SerialNumber = SerialNumber

            HostEntry = api.CmAccess2(option1, cmAcc2)

            'Remove all activation licenses
            If IsCmActFirmCode(firmCode) AndAlso api.CmActLicenseControl(HostEntry, CType(29, CmActLicenseControlOption), 1UI) Then
                RemoveExistingCmLicense = True
            ElseIf IsCmStickFirmCode(firmCode) Then
                RemoveExistingCmLicense = True
            End If

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)

        Finally

            If HostEntry IsNot Nothing Then
                api.CmRelease(HostEntry)
            End If

            HostEntry = Nothing

        End Try

    End Function

    Public Function CmStickIsLocalDongle() As Boolean

        Try

            ' Local versus network is decided solely by the licence quantity of
            ' WibuUsedCmBoxEntry2: 0 means local, and anything above 0 means network. A failed
            ' conversion yields 0 and so counts as local.
            CmStickIsLocalDongle = GetCmStickNetworkMaxUsers(WibuUsedCmBoxEntry2) = 0

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            CmStickIsLocalDongle = False

        End Try

    End Function

    Public Function CmStickIsNetworkDongle() As Boolean

        Try

            CmStickIsNetworkDongle = GetCmStickNetworkMaxUsers(WibuUsedCmBoxEntry2) > 0

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            CmStickIsNetworkDongle = False

        End Try

    End Function

    Public Function GetCmStickNetworkMaxUsers(ByRef thisCmBoxEntry2 As CodeMeter.CmBoxEntry2) As Integer

        Try

            GetCmStickNetworkMaxUsers = CInt(thisCmBoxEntry2.LicenseQuantity)

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            GetCmStickNetworkMaxUsers = 0

        End Try

    End Function

    Public Function GetCmStickNetworkFreeUsers(ByVal BoxMask As UShort, ByVal SerialNumber As UInteger, ByVal FirmCode As UInteger, ByVal ProductCode As UInteger) As Integer

        Try

            Dim iTotalFreeUsers As Integer = 0

#Disable Warning BC42016 ' Implicit conversion from 'Object' to 'CmNetInfoCluster()'
            Dim pCmNetInfoClusters As CmNetInfoCluster() = cmApi.CmGetInfo(hcmse, CType(18, CmGetInfoOption))
#Enable Warning BC42016 ' Implicit conversion from 'Object' to 'CmNetInfoCluster()'

            If pCmNetInfoClusters IsNot Nothing Then

                For i As Integer = 0 To pCmNetInfoClusters.GetUpperBound(0)

                    ' The first cluster matching all four keys wins; with no match, or no cluster
                    ' list, the result is 0. For example, a cluster with ProductCode
                    ' PRODUCT_CODE_DGL, Mask 1, Serial 5 and 3 free licences, queried with those
                    ' same values and its firm code, returns 3.
                    If pCmNetInfoClusters(i).FirmCode = FirmCode _
                    AndAlso pCmNetInfoClusters(i).ProductCode = ProductCode _
                    AndAlso pCmNetInfoClusters(i).Mask = BoxMask _
                    AndAlso pCmNetInfoClusters(i).Serial = SerialNumber Then
                        iTotalFreeUsers = CInt(pCmNetInfoClusters(i).FreeLicenses)
                        Exit For
                    End If

                Next

            End If

            Return iTotalFreeUsers

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return 0

        End Try

    End Function

    Public Function GetCmLicenseSearchList(bCmActNwSearchEnabled As Boolean,
                                           bCmDglNwSearchEnabled As Boolean) As List(Of Tuple(Of UInteger, CmAccessOption))

        Dim lstLicSearch As New List(Of Tuple(Of UInteger, CmAccessOption))

        Try

            ' Entries come in a fixed order, stick before activation and local before network.
            ' With both flags True the list has four entries; with both False it has only the two
            ' local ones.
            lstLicSearch.Add(New Tuple(Of UInteger, CmAccessOption)(CMSTICK_FIRM_CODE, CmAccessOption.Local))

            If bCmDglNwSearchEnabled Then
                lstLicSearch.Add(New Tuple(Of UInteger, CmAccessOption)(CMSTICK_FIRM_CODE, CmAccessOption.Lan))
            End If

            lstLicSearch.Add(New Tuple(Of UInteger, CmAccessOption)(CMACT_FIRM_CODE, CmAccessOption.Local))

            If bCmActNwSearchEnabled Then
                lstLicSearch.Add(New Tuple(Of UInteger, CmAccessOption)(CMACT_FIRM_CODE, CmAccessOption.Lan))
            End If

            Return lstLicSearch

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)

            Return lstLicSearch

        End Try

    End Function

End Module
