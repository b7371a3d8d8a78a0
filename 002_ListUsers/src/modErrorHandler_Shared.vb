Imports System.IO

Module modErrorHandler_Shared

    'Set to False to disable error handler
    Public bErrorHandlerEnabled As Boolean = True

    'Set to True if error handler is processing
    Private bErrorHandlerIsProcessing As Boolean = False

    ''' <summary>
    ''' Filled on first use with the version text plus a line break and then reused by every later
    ''' call.
    ''' </summary>
    Private ErrorHandlerProgramVersion As String = ""

    ''' <summary>
    ''' Builds a log entry from the current VB Err state and its exception stack trace, appends it
    ''' to the error log, and can show DisplayErrorMsg in a system-modal message box.
    ''' </summary>
    Sub ErrorHandler(Optional ByVal DisplayErrorMsg As String = "",
                    Optional ByVal DisplayMsgBoxStyle As MsgBoxStyle = MsgBoxStyle.OkOnly,
                    Optional ByVal bDisplayMsgBox As Boolean = True,
                    Optional ByVal bSetErrorStatus As Boolean = True)

        'All parameters are optional:

        '   Routine parameters          Default(ex)         Description
        '   DisplayErrorMsg             "" (Read Only)      Displays dialog box with this message.
        '   DisplayMsgBoxStyle          vbOKOnly            Changes the icon that is displayed. 
        '   bDisplayMsgBox              True                False: Writes message to error log instead.
        '   bSetErrorStatus             True                False: Does not set error status.

        Dim strErrorLogPathAndFilename As String = ""

        ' Disabled handling and nested calls leave without touching the flag, so the outer call
        ' still clears it when it finishes.
        If Not bErrorHandlerEnabled OrElse bErrorHandlerIsProcessing Then
            Exit Sub
        End If

        bErrorHandlerIsProcessing = True

        Dim nowDateTime As String = Format(Date.Now, "yyyy-MM-dd HH:mm:ss")

        'Start the message in the log with a header
        Dim ErrorMsg As String = "\/***** Start *****\/  " & nowDateTime & vbNewLine

        If ErrorHandlerProgramVersion = "" Then
            ErrorHandlerProgramVersion = GetErrorHandlerProgramVersion() & vbNewLine
        End If
        ErrorMsg &= ErrorHandlerProgramVersion

        ' Reads the exception from Err, which a Catch block in the caller sets, so ErrorHandler is
        ' meant to be called from inside Catch.
        Dim ex As System.Exception = Err.GetException()
        If (ex IsNot Nothing) Then
            ErrorMsg &= ex.StackTrace & vbNewLine
        End If

        ErrorMsg &= "Error: " & Err.Number & "  " & Err.Description & vbNewLine

        Try
            strErrorLogPathAndFilename = GetErrorLogPathAndFilename()

            'If Error log file is >500KB, then delete it
            If GetFileSize(strErrorLogPathAndFilename, eFileSizeUnits.KiloBytes) > 500 Then
                ' Deleting the log when it is over 500 KB keeps it small; the next append starts a
                ' new file.
                DeleteFile(strErrorLogPathAndFilename)
            End If

        Catch ex2 As Exception
            ErrorMsg &= "ErrorHandler: Unable to get EXE path and/or filename" & vbNewLine &
                    "Exception: " & ex2.Message & vbNewLine
        Finally

            ' The Finally block writes the entry even when the path lookup failed; in that case
            ' the path is empty, so the entry only reaches the console under a debugger.
            If DisplayErrorMsg <> "" Then
                ErrorMsg &= DisplayErrorMsg & vbNewLine
            End If

            'End the message in the log with a footer
            ErrorMsg &= "/\***** End *****/\  " & nowDateTime & vbNewLine

            'Display the Error Message on the console if debug
            If Debugger.IsAttached Then
                Console.WriteLine(ErrorMsg)
            End If

            'Save ErrorMsg to the error log
            If strErrorLogPathAndFilename <> "" Then
                AppendTextFile(strErrorLogPathAndFilename, ErrorMsg, False)
            End If

            'Set error status
            If bSetErrorStatus = True Then
                SetErrorHandlerStatus()
            End If

            If DisplayErrorMsg <> "" Then
                If bDisplayMsgBox Then
                    'Display MsgBox
                    Dim strTitle As String = Nothing
                    If VerConfig.DisplayName <> "" Then
                        strTitle = VerConfig.DisplayName
                    End If
                    MsgBox(DisplayErrorMsg, MsgBoxStyle.SystemModal + DisplayMsgBoxStyle, strTitle)

                Else
                    'bDisplayMsgBox = False, so Write DisplayErrorMsg to the error log
                    If strErrorLogPathAndFilename <> "" Then
                        ' With bDisplayMsgBox False the message is appended a second time as its
                        ' own line after the footer.
                        AppendTextFile(strErrorLogPathAndFilename, DisplayErrorMsg, False)
                    End If
                End If
            End If

            'If out of memory then display a critical error msg
            If Err.Number = 7 AndAlso Err.Description.Contains("System.OutOfMemoryException") Then
                MsgBox("Critical Error!" & vbNewLine & vbNewLine &
                       "Error: " & Err.Number & "  " & Err.Description & vbNewLine & vbNewLine &
                       VerConfig.DisplayName & " will be unstable." & vbNewLine & vbNewLine &
                       "Please close and re-start " & VerConfig.DisplayName & ".",
                       MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, VerConfig.DisplayName)

            End If

        End Try

        bErrorHandlerIsProcessing = False

    End Sub

    ''' <summary>
    ''' Builds the log path from the error log folder and the file name of the running assembly; for
    ''' example, App.exe gives "ErrorLog-App.exe.txt". It returns an empty string on failure.
    ''' </summary>
    Public Function GetErrorLogPathAndFilename() As String
        Try
            'Name for error.log 
            Dim strProgramExe As String = Path.GetFileName(System.Reflection.Assembly.GetExecutingAssembly().CodeBase)
            If ProgramFolders.ErrorLogsLocation = "" Then
                ' Falls back to the application base folder and stores it, so later calls reuse
                ' the same folder.
                ProgramFolders.ErrorLogsLocation = System.AppDomain.CurrentDomain.BaseDirectory
            End If
            Return ProgramFolders.ErrorLogsLocation & "ErrorLog-" & strProgramExe & ".txt"

        Catch ex As Exception
            ErrorHandler()
            Return ""
        End Try
    End Function

End Module
