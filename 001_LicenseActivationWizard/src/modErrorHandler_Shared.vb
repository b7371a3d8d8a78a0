Imports System.IO

Module modErrorHandler_Shared

    ' Include this module in all VB.Net programs

    Public bErrorHandlerEnabled As Boolean = True
    ''' <summary>
    ''' Re-entrancy guard: GetErrorLogPathAndFilename calls ErrorHandler on failure, and this flag
    ''' makes that nested call return at once instead of looping.
    ''' </summary>
    Private bErrorHandlerIsProcessing As Boolean = False
    ''' <summary>
    ''' Cached version text with its trailing newline; "" means it has not been fetched yet.
    ''' </summary>
    Private ErrorHandlerProgramVersion As String = ""


    ''' <summary>
    ''' Reads the VB Err object, which a Catch block fills in, rather than taking an exception
    ''' parameter, so it must be called from inside the Catch to log the real error.
    ''' </summary>
    Public Sub ErrorHandler(Optional ByVal DisplayErrorMsg As String = "",
                            Optional ByVal DisplayMsgBoxStyle As MsgBoxStyle = vbOKOnly,
                            Optional ByVal bDisplayMsgBox As Boolean = True,
                            Optional ByVal bSetErrorStatus As Boolean = True)

        If Not bErrorHandlerEnabled Then Exit Sub
        If bErrorHandlerIsProcessing Then Exit Sub
        bErrorHandlerIsProcessing = True

        Dim ErrorLogPathAndFilename As String = ""
        ' The same timestamp marks both the Start and End lines, so the two can be paired in the
        ' log.
        Dim strTimeStamp As String = Format(DateTime.Now, "yyyy-MM-dd HH:mm:ss")

        Dim strMsg As String = "\/***** Start *****\/  " & strTimeStamp & vbNewLine

        ' Add Program version (one time only)
        If ErrorHandlerProgramVersion = "" Then
            ErrorHandlerProgramVersion = GetErrorHandlerProgramVersion() & vbNewLine
        End If
        strMsg &= ErrorHandlerProgramVersion

        ' Add Stack trace if exists
        Dim exMessage As Exception = Err.GetException()
        ' Err.GetException returns Nothing when no error is set, in which case only the Err line
        ' below is logged.
        If Not exMessage Is Nothing Then strMsg &= exMessage.StackTrace & vbNewLine

        ' Add Err object error
        strMsg &= "Error: " & Err.Number & "  " & Err.Description & vbNewLine

        Try
            ' Set the ErrorLogPathAndFilename and delete the file if larger than limit
            ' If error handler fires and this returns empty string ("") then this routine
            '   will exit with the ErrorHandler msgbox displaying an error occurred
            '   but unable to read the ErrorLogPathAndFilename so error message isn't saved to ErrorLog file
            ErrorLogPathAndFilename = GetErrorLogPathAndFilename()
            ' The whole file is deleted rather than trimmed, so the current entry starts a fresh
            ' log. For example, a 501 KB log is removed, while one of exactly 500 KB is kept.
            If GetFileSize(ErrorLogPathAndFilename, eFileSizeUnits.KiloBytes) > 500 Then
                ' ErrorLog file is larger than 500k so delete it
                DeleteFile(ErrorLogPathAndFilename)
            End If

        Catch ex As Exception
            ' The log path stays "", so nothing is written to file, but this note still reaches
            ' the console when a debugger is attached.
            strMsg &= "ErrorHandler: Unable to get EXE path and/or filename" & vbNewLine _
                & "Exception: " & ex.Message & vbNewLine

        Finally
            ' Add DisplayMessage
            If DisplayErrorMsg <> "" Then strMsg &= DisplayErrorMsg & vbNewLine

            strMsg &= "/\***** End *****/\  " & strTimeStamp & vbNewLine

            ' Write to Console.WriteLine if running in Debug (ie: In Visual Studio)
            If System.Diagnostics.Debugger.IsAttached Then
                Console.WriteLine(strMsg)
            End If

            ' Write to ErrorLog logfile if not null
            If ErrorLogPathAndFilename <> "" Then
                ' The full entry is always logged when the path is known, whether or not a message
                ' box follows.
                AppendTextFile(ErrorLogPathAndFilename, strMsg, False)
            End If

            ' Set Error Status
            If bSetErrorStatus Then SetErrorHandlerStatus()

            ' Notify user
            If DisplayErrorMsg <> "" Then
                If bDisplayMsgBox Then
                    Dim myTitle As String = Nothing
                    ' Leaving myTitle as Nothing lets MsgBox use its default caption when no
                    ' display name is set.
                    If modVersionConfig.VerConfig.DisplayName <> "" Then myTitle = modVersionConfig.VerConfig.DisplayName

                    ' vbSystemModal is added to the caller's style, so the box stays on top of
                    ' other windows.
                    MsgBox(DisplayErrorMsg, vbSystemModal + DisplayMsgBoxStyle, myTitle)

                ElseIf ErrorLogPathAndFilename <> "" Then
                    ' Without a message box, DisplayErrorMsg is appended again after the End
                    ' marker, so it appears twice in the log.
                    AppendTextFile(ErrorLogPathAndFilename, DisplayErrorMsg, False)

                End If
            End If

            ' Memory used isn't being released and becomes unstable when "OutOfMemory" error occurs
            If Err.Number = 7 AndAlso Err.Description.Contains("System.OutOfMemoryException") Then
                ' Checks both the number and the description text before warning that the program
                ' should be restarted.
                MsgBox("Critical Error!" & vbNewLine & vbNewLine _
                    & "Error: " & Err.Number & "  " & Err.Description & vbNewLine _
                    & vbNewLine _
                    & modVersionConfig.VerConfig.DisplayName & " will be unstable." & vbNewLine _
                    & vbNewLine _
                    & "Please close and re-start " & modVersionConfig.VerConfig.DisplayName & ".", _
                    MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, modVersionConfig.VerConfig.DisplayName)

            End If

        End Try
        bErrorHandlerIsProcessing = False

    End Sub

    Public Function GetErrorLogPathAndFilename() As String
        Try
            ' Get VB.Net program name and path
            Dim theCurrentAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim ProgramFileName As String = Path.GetFileName(theCurrentAssembly.CodeBase)

            ' ErrorLogsLocation should have already been set during startup
            If ProgramFolders.ErrorLogsLocation = "" Then
                ' The fallback is stored back into ErrorLogsLocation, so later calls reuse it. The
                ' name is appended straight after it, so the folder must end with a separator.
                ProgramFolders.ErrorLogsLocation = AppDomain.CurrentDomain.BaseDirectory
            End If
            Return ProgramFolders.ErrorLogsLocation & "ErrorLog-" & ProgramFileName & ".txt"

        Catch ex As Exception
            ' When called from inside ErrorHandler, this nested call returns at once because of
            ' the guard, and the "" return makes ErrorHandler skip writing to the file.
            ErrorHandler()
            Return ""
        End Try
    End Function

End Module
