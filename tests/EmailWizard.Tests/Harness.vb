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
    ''' Closes each other window that opens while action runs (message boxes, dialogs) and returns
    ''' the texts of their labels, one entry a window.
    ''' </summary>
    Public Function DialogsShownDuring(action As Action) As List(Of String)
        Dim lst As New List(Of String)
        Dim tmr As New Timer With {.Interval = 100}
        Dim mainForms As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If Not mainForms.Contains(f) AndAlso TypeOf f IsNot frmEmailMapiOcx AndAlso f.Visible Then
                                         lst.Add(f.Text & ": " & String.Join(" ", LabelTexts(f)))
                                         f.Close()
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            action()
        Finally
            tmr.Stop()
        End Try
        Return lst
    End Function

    Private Function LabelTexts(c As Control) As IEnumerable(Of String)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) If(TypeOf x Is Label AndAlso x.Text <> "", {x.Text}, LabelTexts(x)))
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

    Private Function Xdotool(sArgs As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", sArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim s As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return s
        End Using
    End Function

End Module
