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

                With ProgramFolders

                    .AppLocation = System.AppDomain.CurrentDomain.BaseDirectory()

                    'when running program in Visual Studio remove "bin\debug" from application location
                    If Strings.Right(.AppLocation, Len("bin\Debug\")) = "bin\Debug\" Then
                        .AppLocation = Strings.Left(.AppLocation, Len(.AppLocation) - Len("bin\Debug\"))
                    ElseIf Strings.Right(.AppLocation, Len("bin\Release\")) = "bin\Release\" Then
                        .AppLocation = Strings.Left(.AppLocation, Len(.AppLocation) - Len("bin\Release\"))
                    End If

                    ' Every later path is built by plain concatenation, so AppLocation must end
                    ' with a backslash.
                    If Not .AppLocation.EndsWith("\") Then .AppLocation &= "\"
                    .LanguageLocation = .AppLocation & "Language\"

                End With

                ' The whole raw command-line text is the path of the settings file that the
                ' program opening the wizard hands it.
                Call GetWizardConfigFromSettingsFile(Command())


                With ProgramFolders

                    ' On the development PC, shared data and documents both point at the program
                    ' folder.
                    If bRunningOnDevPC Then
                        .AppDataCommon = .AppLocation
                        .MyDocuments = .AppLocation
                    Else
                        .AppDataCommon = GetAppCommonDataPath(False)
                        .MyDocuments = GetAppCommonDataPath(True)
                    End If

                    ' These subfolders are built from MyDocuments, so they must be set after the
                    ' branch above.
                    .TempLocation = .MyDocuments & "Temp\"
                    .ErrorLogsLocation = .MyDocuments & "ErrorLogs\"
                    .UserConfigMyDocs = .MyDocuments & "UserConfig\"
                    .ProgramOptions.GeneralPathAndFilename = .UserConfigMyDocs & "ProgramOptionsGeneral.xml"
                    .LicenseLocation = .AppDataCommon & "License\"

                    ' Nothing else creates the folders that the jobs write into.
                    For Each sFolder As String In {.TempLocation, .ErrorLogsLocation, .UserConfigMyDocs, .LicenseLocation & "Request\"}
                        IO.Directory.CreateDirectory(sFolder)
                    Next

                End With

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
