Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs EmailWizard as its start does: in this process for the clipboard wizard, or as its own
''' process for NoWizard mode, which ends the process.
''' </summary>
Friend Module Harness

    Public ReadOnly TestFolder As String = Path.Combine(Path.GetTempPath(), "EmailWizardTests")
    Public ReadOnly Outbox As String = Path.Combine(TestFolder, "outbox")
    Public ReadOnly StubLog As String = Path.Combine(TestFolder, "stubs.log")

    ''' <summary>Writes a settings file with the program's own writer and returns its path.</summary>
    Public Function WriteSettings(cfg As stSendEmailConfig) As String
        Directory.CreateDirectory(TestFolder)
        Dim sFile As String = Path.Combine(TestFolder, Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(sFile, EmailWizard_BuildXml(cfg))
        Return sFile
    End Function

    Public Function NewConfig() As stSendEmailConfig
        Dim cfg As New stSendEmailConfig
        EmailWizard_InitStructure(cfg)
        Return cfg
    End Function

    ''' <summary>
    ''' The start (MyApplication.ProgramStartup), run once: it loads the language table, which a
    ''' second load in one process would refuse.
    ''' </summary>
    Public Sub EnsureStarted()
        If VerConfig.DisplayName = "" Then
            GetType(Global.EmailWizard.My.MyApplication).GetMethod("ProgramStartup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New Global.EmailWizard.My.MyApplication, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The start, then the settings file read as the start reads its command line, then the main
    ''' form shown.
    ''' </summary>
    Public Function StartWizard(sSettingsFile As String) As frmEmailMapiOcx
        EnsureStarted()
        Dim sXml As String = ""
        If FileExists(sSettingsFile) Then OpenTextFile(sSettingsFile, sXml, True)
        EmailWizard_GetConfigValuesFromXml(sXml, SendEmailConfig)
        Dim frm As New frmEmailMapiOcx
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Runs EmailWizard.exe with the settings file, the stand-ins of stubs/bin on PATH (logging to
    ''' StubLog) and the stand-in mail client's Outbox. A window showing sWatchText gets Enter and
    ''' counts in nWatchTextShown. Returns the exit code.
    ''' </summary>
    Public Function RunProgram(sSettingsFile As String, sWatchText As String, ByRef nWatchTextShown As Integer) As Integer
        Dim sExe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EmailWizard.exe")
        Dim psi As New ProcessStartInfo("mono", """" & sExe & """ " & sSettingsFile) With {.UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables("MAIL_CLIENT_OUTBOX") = Outbox
        psi.EnvironmentVariables("STUB_BIN_LOG") = StubLog
        psi.EnvironmentVariables("PATH") = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "bin")) & ":" & Environment.GetEnvironmentVariable("PATH")
        Using p As Process = Process.Start(psi)
            While Not p.WaitForExit(500)
                If Xdotool("search --onlyvisible --name """ & sWatchText & """").Trim() <> "" Then
                    nWatchTextShown += 1
                    Xdotool("key Return")
                End If
            End While
            Return p.ExitCode
        End Using
    End Function

End Module
