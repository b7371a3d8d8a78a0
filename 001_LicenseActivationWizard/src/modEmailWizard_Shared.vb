Imports System.IO
Imports System.Reflection
Imports System.Threading

Module modEmailWizard_Shared
    
    ' Copy this module to all the LaunchSendEmailWizard programs (SendEmail, SendOrder, etc)
    ' Change EmailWizard namespace to the new program namespace

    ' Copy these constants and enum to WizardPs_Shared.vb
    '   and rename Wizard to the desired filename (ProgramName_Shared.vb)

    Public Const EMAIL_WIZARD_EXIT_CODE_FAILED_TO_LAUNCH_EMAIL_CLIENT As Integer = 123
    ''' <summary>
    ''' FormConfig holds one of these values; EmailWizard_InitStructure resets it to Wizard.
    ''' </summary>
    Public Enum eSendEmailFormConfig
        Wizard = 0
        NoWizard = 1
    End Enum
#Region " Structures "

    ''' <summary>
    ''' EmailWizard_BuildXml and EmailWizard_GetConfigValuesFromXml both walk these fields in
    ''' declaration order, one XML tag per field named after it, so a new field needs a line in both
    ''' of them and a reset in EmailWizard_InitStructure.
    ''' </summary>
    Public Structure stSendEmailConfig
        ' When stSendEmailConfig changes, modify the following:
        '   EmailWizard_BuildXml  and  EmailWizard_GetConfigValuesFromXml
        Public FormConfig As eSendEmailFormConfig
        Public Title As String
        Public To1Email As String
        Public To1Name As String
        Public To2Email As String
        Public To2Name As String
        Public Cc1Email As String
        Public Cc1Name As String
        Public Cc2Email As String
        Public Cc2Name As String
        Public Subject As String
        Public Body As String
        Public Attach1PathAndFilename As String
        Public Attach1Name As String
        Public Attach2PathAndFilename As String
        Public Attach2Name As String
        Public ErrorMsg As String
        Public ErrorOpenFolder As String
        Public ErrorNotepad As String
    End Structure

#End Region

#Region " EmailWizardShared "

    
    ''' <summary>
    ''' Takes the structure ByRef, so the caller's own copy is reset in place. Every string becomes
    ''' "" so later concatenation and XML building never meet Nothing.
    ''' </summary>
    Public Sub EmailWizard_InitStructure(ByRef EmailConfig As stSendEmailConfig)
        ' Initialize structure values
        Try
            EmailConfig.FormConfig = eSendEmailFormConfig.Wizard
            EmailConfig.Title = ""
            EmailConfig.To1Email = ""
            EmailConfig.To1Name = ""
            EmailConfig.To2Email = ""
            EmailConfig.To2Name = ""
            EmailConfig.Cc1Email = ""
            EmailConfig.Cc1Name = ""
            EmailConfig.Cc2Email = ""
            EmailConfig.Cc2Name = ""
            EmailConfig.Subject = ""
            EmailConfig.Body = ""
            EmailConfig.Attach1PathAndFilename = ""
            EmailConfig.Attach1Name = ""
            EmailConfig.Attach2PathAndFilename = ""
            EmailConfig.Attach2Name = ""
            EmailConfig.ErrorMsg = ""
            EmailConfig.ErrorOpenFolder = ""
            EmailConfig.ErrorNotepad = ""

        Catch ex As Exception
            ' A failure is only logged, so the caller carries on with whatever fields were already
            ' reset.
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Concatenates one XML element per field, so the result is a flat sequence of tags with no
    ''' enclosing root added here. If any call throws, the error is logged and "" is returned, and
    ''' the caller then writes an empty file.
    ''' </summary>
    Public Function EmailWizard_BuildXml(ByRef EmailConfig As stSendEmailConfig) As String
        ' Build Xml string from config values
        Try
            ' Every element is built with the same four flag arguments, so a field added later
            ' should copy them to stay readable by EmailWizard_GetConfigValuesFromXml.
            Return "" _
                 & BuildXmlString("FormConfig", EmailConfig.FormConfig, True, False, False, True) _
                 & BuildXmlString("Title", EmailConfig.Title, True, False, False, True) _
                 & BuildXmlString("To1Email", EmailConfig.To1Email, True, False, False, True) _
                 & BuildXmlString("To1Name", EmailConfig.To1Name, True, False, False, True) _
                 & BuildXmlString("To2Email", EmailConfig.To2Email, True, False, False, True) _
                 & BuildXmlString("To2Name", EmailConfig.To2Name, True, False, False, True) _
                 & BuildXmlString("Cc1Email", EmailConfig.Cc1Email, True, False, False, True) _
                 & BuildXmlString("Cc1Name", EmailConfig.Cc1Name, True, False, False, True) _
                 & BuildXmlString("Cc2Email", EmailConfig.Cc2Email, True, False, False, True) _
                 & BuildXmlString("Cc2Name", EmailConfig.Cc2Name, True, False, False, True) _
                 & BuildXmlString("Subject", EmailConfig.Subject, True, False, False, True) _
                 & BuildXmlString("Body", EmailConfig.Body, True, False, False, True) _
                 & BuildXmlString("Attach1PathAndFilename", EmailConfig.Attach1PathAndFilename, True, False, False, True) _
                 & BuildXmlString("Attach1Name", EmailConfig.Attach1Name, True, False, False, True) _
                 & BuildXmlString("Attach2PathAndFilename", EmailConfig.Attach2PathAndFilename, True, False, False, True) _
                 & BuildXmlString("Attach2Name", EmailConfig.Attach2Name, True, False, False, True) _
                 & BuildXmlString("ErrorMsg", EmailConfig.ErrorMsg, True, False, False, True) _
                 & BuildXmlString("ErrorOpenFolder", EmailConfig.ErrorOpenFolder, True, False, False, True) _
                 & BuildXmlString("ErrorNotepad", EmailConfig.ErrorNotepad, True, False, False, True)
        Catch ex As Exception
            ErrorHandler()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the structure from text produced by EmailWizard_BuildXml. The tag names here must
    ''' match those written there exactly, or that field silently stays at its reset value.
    ''' </summary>
    Public Sub EmailWizard_GetConfigValuesFromXml(ByVal strXml As String, ByRef EmailConfig As stSendEmailConfig)
        ' Get values from xml
        Try
            ' Resetting first means a tag missing from strXml leaves "" (or Wizard for FormConfig)
            ' rather than a value left over from an earlier read into the same variable.
            EmailWizard_InitStructure(EmailConfig)

            ' The colons chain all the reads into one statement across the continued lines, so the
            ' first read that throws skips every read after it and leaves those fields at their
            ' reset values.
            GetXmlValue(strXml, "FormConfig", EmailConfig.FormConfig, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Title", EmailConfig.Title, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "To1Email", EmailConfig.To1Email, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "To1Name", EmailConfig.To1Name, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "To2Email", EmailConfig.To2Email, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "To2Name", EmailConfig.To2Name, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Cc1Email", EmailConfig.Cc1Email, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Cc1Name", EmailConfig.Cc1Name, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Cc2Email", EmailConfig.Cc2Email, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Cc2Name", EmailConfig.Cc2Name, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Subject", EmailConfig.Subject, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Body", EmailConfig.Body, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Attach1PathAndFilename", EmailConfig.Attach1PathAndFilename, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Attach1Name", EmailConfig.Attach1Name, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Attach2PathAndFilename", EmailConfig.Attach2PathAndFilename, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "Attach2Name", EmailConfig.Attach2Name, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "ErrorMsg", EmailConfig.ErrorMsg, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "ErrorOpenFolder", EmailConfig.ErrorOpenFolder, False, False, True, False, False, "") _
                 : GetXmlValue(strXml, "ErrorNotepad", EmailConfig.ErrorNotepad, False, False, True, False, False, "")

        Catch ex As Exception
            ErrorHandler()
        End Try

    End Sub

#End Region

#Region " LaunchEmailWizard "

    ''' <summary>
    ''' Kept at module level so LaunchEmailWizard can tell whether an earlier helper is still
    ''' running and CloseEmailWizardProcess can reach it later. It stays Nothing until the first
    ''' launch.
    ''' </summary>
    Private EmailWizardProcess As Process

    ''' <summary>
    ''' Writes the config as XML to a uniquely named temp file, starts EmailWizard.exe from the
    ''' entry assembly's folder with that file's path as its argument, then polls for its exit.
    ''' EmailWizardExitCode is set only if the helper exits within the wait; otherwise it keeps the
    ''' value the caller passed in.
    ''' </summary>
    Public Sub LaunchEmailWizard(ByRef SendEmailConfig As stSendEmailConfig, ByVal TempFolder As String,
                                 Optional ByRef EmailWizardExitCode As Integer = 0)
        Try
            ' Lets pending window messages run before the file is written and the polling starts.
            My.Application.DoEvents()

            'Set the path and filename of EmailWizard exe file
            Dim EmailWizardProgramFile As String = Path.GetDirectoryName([Assembly].GetEntryAssembly.CodeBase.Replace("file:///", "").Replace("/", "\")) & "\" & "EmailWizard.exe"

            ' Save Email config in xml format in Temp folder's "EmailWizard-" file
            Dim EmailWizardTempFile As String = TempFolder & "EmailWizard-" & DateTime.Now.ToOADate & ".xml"
            ' TempFolder is joined to the file name without a separator on the line above, so it
            ' must already end in a backslash. The OLE Automation date number in the name makes
            ' each call's file name differ.
            Dim EmailWizardConfigXml As String = EmailWizard_BuildXml(SendEmailConfig)
            ' The file is written before the process check below. When a helper is already running
            ' it is only brought forward, so this new file's path is never handed to it.
            SaveTextFile(EmailWizardTempFile, EmailWizardConfigXml, True, False)

            ' Setup to launch EmailWizard with "EmailWizard-" filename as parameter
            Dim clientParemter As String = EmailWizardTempFile

            'Now start the client process
            If EmailWizardProcess Is Nothing OrElse EmailWizardProcess.HasExited Then
                'Start the client process
                EmailWizardProcess = System.Diagnostics.Process.Start(Chr(34) & EmailWizardProgramFile & Chr(34), clientParemter)
            Else
                ' Brings the running helper's window to the front by process id instead of
                ' starting a second copy.
                AppActivate(EmailWizardProcess.Id)
            End If

            ' Wait up to 10 seconds for EmailWizard to exit
            '   if EmailWizard misbehaves it won't cause SendEmail to hang
            For iCnt = 1 To 20
                ' Keeps the calling program's UI responsive while it waits. Twenty passes of 500
                ' ms give the ten-second limit.
                My.Application.DoEvents()
                Thread.Sleep(500)
                ' If the helper is still running after the twentieth check, the loop just ends and
                ' the process stays referenced, so a later launch or CloseEmailWizardProcess can
                ' still reach it.
                If EmailWizardProcess.HasExited Then
                    EmailWizardExitCode = EmailWizardProcess.ExitCode
                    Exit For
                End If
            Next iCnt

        Catch ex As Exception
            ' A missing EmailWizard.exe makes Process.Start throw, which ends up here and leaves
            ' the exit code unchanged.
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' CloseMainWindow only sends a close request to the helper's main window; it neither waits nor
    ''' kills the process. Nothing happens if the helper was never started or has already exited.
    ''' </summary>
    Public Sub CloseEmailWizardProcess()
        ' Close EmailWizard if opened
        Try
            If Not EmailWizardProcess Is Nothing Then
                ' EmailWizard exists
                If Not EmailWizardProcess.HasExited Then
                    ' EmailWizard was opened by SendEmail (is running) so close it
                    EmailWizardProcess.CloseMainWindow()
                End If
            End If

        Catch ex As Exception
            ErrorHandler()
        End Try
    End Sub

#End Region

End Module
