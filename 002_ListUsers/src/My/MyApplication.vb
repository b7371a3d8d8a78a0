Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup

            Try

                GetWindowsDpiSetting()

                SetProgramLocation()
                SetProgramDataFolders()

                ' The container in use is the optional command-line argument "mask-serial" (e.g.
                ' 3-1234567); without it, or when it does not fit a box mask and serial, serial 0
                ' means that none is in use.
                WibuUsedBoxInfo = New CodeMeter.CmBoxInfo
                Dim sMaskSerial() As String = Command().Trim().Split("-"c)
                Dim nMask As UShort, nSerial As UInteger
                If sMaskSerial.Length = 2 AndAlso UShort.TryParse(sMaskSerial(0), nMask) AndAlso UInteger.TryParse(sMaskSerial(1), nSerial) Then
                    WibuUsedBoxInfo.BoxMask = nMask
                    WibuUsedBoxInfo.SerialNumber = nSerial
                End If

                ' Loads the options and the language table, after every folder path is set.
                SetVerConfig()

            Catch ex As Exception
                ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            End Try

        End Sub

    End Class

End Namespace
