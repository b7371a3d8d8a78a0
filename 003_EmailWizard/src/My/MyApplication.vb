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


                SetProgramDataFolders()

                ' Called only after every folder path has been assigned.
                SetVerConfig()

            Catch ex As Exception
                ' Errors here are reported but do not stop startup.
                ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            End Try

        End Sub

    End Class

End Namespace
