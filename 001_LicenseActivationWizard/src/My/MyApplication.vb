Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Any exception that escapes ProgramStartup is passed to ErrorHandler. e.Cancel is never
        ''' set, so the main form still opens afterwards.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup

            Try

                ProgramStartup()

            Catch ex As Exception
                ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            End Try

        End Sub

        Private Sub ProgramStartup()

            Try

                bRunningOnDevPC = IsRunningOnDevPC()
                GetWindowsDpiSetting()

                SetProgramLocation()

                ' The whole raw command-line text is the path of the settings file that the
                ' program opening the wizard hands it.
                Call GetWizardConfigFromSettingsFile(Command())


                SetProgramDataFolders()
                ProgramFolders.LicenseLocation = ProgramFolders.AppDataCommon & "License\"
                IO.Directory.CreateDirectory(ProgramFolders.LicenseLocation & "Request\")

                ' Called only after every folder path has been assigned.
                SetVerConfig()

            Catch ex As Exception
                ' Errors here are reported but do not stop startup.
                ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            End Try

        End Sub

        ''' <summary>
        ''' Reads WizardConfig from the settings file, one element per field named after it. A
        ''' missing file or element leaves the field at its default (0, False, "").
        ''' </summary>
        Private Sub GetWizardConfigFromSettingsFile(sSettingsFile As String)

            Try

                Dim sXml As String = ""
                If FileExists(sSettingsFile) Then Call OpenTextFile(sSettingsFile, sXml, True)
                With WizardConfig
                    GetXmlValue(sXml, "Mode", .Mode, False, False, True, False, False, "") _
                         : GetXmlValue(sXml, "LicenseTypeIsDGL", .LicenseTypeIsDGL, False, False, True, False, False, "") _
                         : GetXmlValue(sXml, "SERVOsoftExePathAndFilename", .SERVOsoftExePathAndFilename, False, False, True, False, False, "") _
                         : GetXmlValue(sXml, "bUpgradeLicense", .bUpgradeLicense, False, False, True, False, False, "")
                End With

            Catch ex As Exception
                ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            End Try

        End Sub

    End Class

End Namespace
