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

                ' The whole raw command-line text is treated as a single settings file path.
                Dim sCommand As String = Command()
                Dim sXml As String = ""
                ' The built-in test file is used only when there are no arguments, on the
                ' development PC, under an attached debugger.
                If sCommand = "" AndAlso bRunningOnDevPC AndAlso Debugger.IsAttached Then
                    sCommand = "C:\_MyStuff\Vault\CalvaTro v4\CalvaTro v4.6.500\EmailWizard\EmailWizard_TEST.xml"
                End If
                ' If the file is missing, sXml stays empty and the settings reader still runs on
                ' that empty text.
                If FileExists(sCommand) Then Call OpenTextFile(sCommand, sXml, True)
                Call EmailWizard_GetConfigValuesFromXml(sXml, SendEmailConfig)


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

                    ' Nothing else creates the folders that the jobs write into.
                    For Each sFolder As String In {.TempLocation, .ErrorLogsLocation, .UserConfigMyDocs}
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

    End Class

End Namespace
