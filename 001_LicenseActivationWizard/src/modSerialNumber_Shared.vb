Module modSerialNumber_Shared
    Public Const SELDELIO_PV_SERIAL As String = "PHSERVOsoft266729"
    Public Const QUADAVIA_PV_SERIAL As String = "b_maXX_1304"
    Public Const HARMONIC_DRIVE_PV_SERIAL As String = "HD_2310"
    Public Const QUADAVIA_PRO_SERIAL_PREFIX As String = "BMPRO"
    Public Const SERIAL_CODE_DIVIDER As String = "-"
    '*******************************************************************************
    'Purpose:  This routine validates for correct serial number format

    'Inputs:    Serial,
    '           FeatureSetID: Licensed Filer Set

    'Outputs:   Returns true if serial number not required
    '*******************************************************************************
    Public Function SerialNumberOkGivenFeatureSet(Serial As String, FeatureSetId As String) As Boolean
        Try

            If FeatureSetRequiresSerialNumber(FeatureSetId, False) = True Then

                If Serial = Nothing Then
                    Serial = ""
                End If
                Serial = UCase(Serial)


                Select Case FeatureSetId

                    'Model Number 106 = 'SeldelioPV
                    '  must have specific serial number
                    Case "106"
                        If Serial = UCase(SELDELIO_PV_SERIAL) Then
                            Return True
                        Else
                            Return False
                        End If

                        'Model Number 109 = 'BraleriaPV
                        '  must have specific serial number
                    Case "109"
                        If Serial = UCase(QUADAVIA_PV_SERIAL) Then
                            Return True
                        Else
                            Return False
                        End If

                        'Model Number 119 = PV model
                        '  must have specific serial number
                    Case "119"
                        If Serial = UCase(HARMONIC_DRIVE_PV_SERIAL) Then
                            Return True
                        Else
                            Return False
                        End If

                        'Model Number 120 = 'Braleria PRO
                        '  must have specific serial number
                    Case "120"         'BMPRO-10030-07019-95898
                        Dim lstSerial As List(Of String) = Serial.Split(SERIAL_CODE_DIVIDER).ToList
                        If (lstSerial.Count <> 4) Then Return False

                        If (lstSerial(0) <> QUADAVIA_PRO_SERIAL_PREFIX) Then Return False

                        If (Not IsNumeric(lstSerial(1))) Then Return False

                        For Each sDiv As String In lstSerial

                            If sDiv.Count() <> 5 Then
                                Return False
                            End If

                        Next

                        Return True
                    Case Else
                        'attention verify all models requiring unique serials are included above
                        Return True
                End Select

            Else

                '  serial not required
                Return True
            End If


        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function
    '*******************************************************************************
    'Purpose:  This routine determines if a feature set requires a specific
    '          serial number to work

    'Inputs:    FeatureSetID: Feature set designator
    '           bRequiresUnique:  If True, returns
    '                             True only if it requires a unique serial number.

    '*******************************************************************************
    Public Function FeatureSetRequiresSerialNumber _
        (FeatureSetId As String, bRequiresUnique As Boolean) _
                                                     As Boolean

        Try

            Select Case FeatureSetId
                Case "109", "106", "119"       'Braleria PV, Seldelio PV
                    If bRequiresUnique = True Then
                        Return False
                    Else
                        Return True
                    End If

                Case "120"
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
