Option Explicit On
Option Strict On
Imports System.IO
Imports System.Text

Module modFileAndFolderFunctions

    ''' <summary>
    ''' Bounds the retry loops in OpenTextFile and OpenTextFileIntoLineArray; with a random 5 to 15
    ''' ms pause between attempts, 20 tries wait at most 19 × 15 = 285 ms before giving up.
    ''' </summary>
    Public Const FILE_OPEN_MAX_TRIES As Integer = 20
    Public Const FILE_OPEN_SLEEP_TIME_MS As Integer = 10

    ''' <summary>
    ''' Chooses the divisor in GetFileSize; units are decimal (1 KB = 1000 bytes), and any value
    ''' other than KiloBytes or MegaBytes is treated as Bytes.
    ''' </summary>
    Public Enum eFileSizeUnits
        Bytes = 0
        KiloBytes = 1
        MegaBytes = 2
    End Enum

    ''' <summary>
    ''' Any exception from the existence check goes to ErrorHandler and is reported as "not found",
    ''' so callers cannot tell a missing file from a failed check.
    ''' </summary>
    Public Function FileExists(strPathAndFilename As String) As Boolean
        Try
            Return My.Computer.FileSystem.FileExists(strPathAndFilename)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as FileExists: returns False both for a missing folder and for a check that
    ''' threw.
    ''' </summary>
    Public Function FolderExists(strPath As String) As Boolean
        Try
            Return My.Computer.FileSystem.DirectoryExists(strPath)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts files whose name contains the given text, ignoring case, and returns True when at
    ''' least one matches. NumFilesFound_ is reset to 0 first, so it reads 0 when the folder does
    ''' not exist.
    ''' </summary>
    Public Function FolderContainsFilesWith(strPath As String,
                                            strFileContains As String,
                                            ByRef NumFilesFound_ As Integer) As Boolean
        Try
            NumFilesFound_ = 0
            If FolderExists(strPath) Then
                ' Only the top level of the folder is listed; subfolders are not searched.
                Dim FilesIn = IO.Directory.GetFiles(strPath).ToList
                For Each f In FilesIn
                    ' GetFiles returns full paths, so only the file name is compared, and an
                    ' empty search text matches every file. Example: searching for "log",
                    ' "C:\Logs\a.txt" does not count, while "C:\Logs\log1.txt" does.
                    If IO.Path.GetFileName(f).ToLower.Contains(strFileContains.ToLower) Then
                        NumFilesFound_ += 1
                    End If
                Next
            End If

            Return NumFilesFound_ > 0
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies a whole folder tree; Windows shows its own dialog only if an error occurs.
    ''' </summary>
    Public Function FolderCopyEx(sourceFolderName As String, destinationFolderName As String) As Boolean
        Try
            My.Computer.FileSystem.CopyDirectory(sourceFolderName, destinationFolderName, FileIO.UIOption.OnlyErrorDialogs)
            ' Success is judged by the destination existing afterwards, which is also True if it
            ' already existed before the copy.
            Return FolderExists(destinationFolderName)
        Catch ex As Exception
            ErrorHandler(ex.Message, MsgBoxStyle.Critical, True, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The True argument overwrites an existing destination file; the result is whether the
    ''' destination exists afterwards.
    ''' </summary>
    Public Function FileCopyEx(sourceFileName As String, destinationFileName As String) As Boolean
        Try
            My.Computer.FileSystem.CopyFile(sourceFileName, destinationFileName, True)
            Return FileExists(destinationFileName)
        Catch ex As Exception
            ErrorHandler(ex.Message, MsgBoxStyle.Critical, True, False)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Deletes permanently, bypassing the Recycle Bin. A path that does not exist counts as
    ''' success, since the result only asks whether the file is gone. Exceptions return False
    ''' without calling ErrorHandler.
    ''' </summary>
    Public Function DeleteFile(PathAndFilename As String) As Boolean

        Try
            If FileExists(PathAndFilename) Then
                My.Computer.FileSystem.DeleteFile(PathAndFilename, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
            End If
            Return Not FileExists(PathAndFilename)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' PathAndFilename is a folder plus a file pattern such as "C:\Temp\*.tmp"; every top-level
    ''' match is deleted. Returns True when at least one file was removed.
    ''' </summary>
    Public Function DeleteFilesUsingWildCards(PathAndFilename As String,
                                              Optional bIgnoreErrors As Boolean = False) As Boolean
        '----- Delete the given file(s)
        Try
            Dim bOneFileWasDeleted As Boolean = False
            ' The asterisks are swapped for a letter only so the parent-path lookup can parse the
            ' string; the pattern itself is taken from the untouched PathAndFilename on the next
            ' line. Example: "C:\Temp\*.tmp" gives folder "C:\Temp\" and pattern "*.tmp".
            Dim Path As String = GetFolderPathGivenPathAndFilename(PathAndFilename.Replace("*", "A"))
            If FolderExists(Path) Then
                Dim Filename = GetFilenameGivenPathAndFilename(PathAndFilename)
                Dim ListOfFilesToDelete As String() = Directory.GetFiles(Path, Filename)
                For Each FileToDelete In ListOfFilesToDelete
                    ' Each file has its own Try so that, with bIgnoreErrors set, one locked file
                    ' does not stop the rest from being deleted.
                    Try
                        File.Delete(FileToDelete)
                        If Not FileExists(FileToDelete) Then
                            bOneFileWasDeleted = True
                        End If
                    Catch ex As Exception
                        'Could not delete for whatever reason.
                        If Not bIgnoreErrors Then
                            '----- Can't continue. Display error message.
                            ErrorHandler("", MsgBoxStyle.OkOnly, False, Not bIgnoreErrors)
                            ' Without bIgnoreErrors the first failure ends the loop and returns
                            ' False, even if earlier files were already deleted.
                            Return False
                        End If
                    End Try
                Next
            End If
            'Return True if 1 or more file deleted.
            'Return False if no files deleted.
            Return bOneFileWasDeleted
        Catch ex As Exception
            '----- If here, big problems.
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' strNewFilename is a bare name, not a path; the renamed file stays in the source file's
    ''' folder.
    ''' </summary>
    Public Function FileRename(strPathAndFilename As String,
                               strNewFilename As String,
                               bOverwriteNewFileIfExists As Boolean,
                               bDisplayMsgOnError As Boolean) As Boolean
        '----- Rename the given file
        Dim bNewFilenameAlreadyExists As Boolean = False
        ' GetFolderPathGivenPathAndFilename ends with a backslash, so plain concatenation forms
        ' the target path. Example: "C:\d\a.txt" renamed to "b.txt" targets "C:\d\b.txt".
        Dim strNewPathAndFilename As String = GetFolderPathGivenPathAndFilename(strPathAndFilename) & strNewFilename
        Try
            If FileExists(strNewPathAndFilename) Then
                bNewFilenameAlreadyExists = True
                If bOverwriteNewFileIfExists Then
                    ' The existing target is deleted only when overwriting is allowed; if that
                    ' deletion fails the rename is abandoned.
                    If Not DeleteFile(strNewPathAndFilename) Then
                        Return False
                    End If
                End If
            End If
            ' The target is still present here only when overwriting was not allowed, so an
            ' existing target is never replaced without permission.
            If FileExists(strNewPathAndFilename) Then
                '----- Target file still exists, so did not rename.
                Return False
            End If

            '----- Perform renaming
            My.Computer.FileSystem.RenameFile(strPathAndFilename,
                     strNewFilename)
            ' RenameFile takes only the new name; success is confirmed by checking that the new
            ' path exists.
            Return FileExists(strNewPathAndFilename)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            If bDisplayMsgOnError Then
                Dim Msg As String = GetMsg(eMsg.Could_Not_Rename, "", "", eGetMsgForceCase.None, -1, False) & "     " & vbCrLf & vbCrLf & GetMsg(eMsg._0_, strPathAndFilename, "", eGetMsgForceCase.None, -1, False) & "     "
                ' The target path is added to the message only when it existed before, pointing to
                ' a name clash as a possible cause.
                If bNewFilenameAlreadyExists Then
                    Msg &= vbCrLf & vbCrLf & GetMsg(eMsg._0_, strNewPathAndFilename, "", eGetMsgForceCase.None, -1, False) & "     "
                End If
                MsgBox(Msg, vbExclamation, VerConfig.DisplayName)
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Explorer is started with the path as its argument, and the call returns without waiting for
    ''' the window.
    ''' </summary>
    Public Sub OpenFolder(Path As String)
        '----- Open a folder in Windows Explorer
        Try
            ' Quoted, so a path with spaces stays one argument; its closing backslash would escape
            ' the quote where arguments are parsed by shell rules (Mono), so it is left off.
            Process.Start("explorer.exe", """" & Path.TrimEnd("\"c) & """")
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' The returned folder ends with a backslash so callers can append file names directly; an
    ''' empty string signals failure.
    ''' </summary>
    Public Function GetSystemFolder() As String
        Try
            '----- Retrieve the Windows SYSTEM folder
            Return System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\"
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The start's first folders: the program folder (AppLocation) and the language folder in it.
    ''' </summary>
    Public Sub SetProgramLocation()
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
    End Sub

    ''' <summary>
    ''' The start's data folders, after SetProgramLocation; creates those the program writes into.
    ''' </summary>
    Public Sub SetProgramDataFolders()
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
    End Sub

    ''' <summary>
    ''' Returns 0 for a missing file or on error, so 0 does not prove the file is empty.
    ''' </summary>
    Public Function GetFileSize(PathAndFilename As String, FileSizeUnits As eFileSizeUnits) As Long
        '----- Retrieve the size of the given file.
        Try
            If FileExists(PathAndFilename) Then
                Dim FileSizeBytes As Double = My.Computer.FileSystem.GetFileInfo(PathAndFilename).Length
                Dim divisor As Double = 1

                Select Case FileSizeUnits
                    Case eFileSizeUnits.KiloBytes : divisor = 1000
                    Case eFileSizeUnits.MegaBytes : divisor = 1000 * 1000
                    Case Else : divisor = 1 'If user specified Bytes, then simply return whole number.
                End Select
                ' CLng rounds to the nearest whole number, with halves going to the even neighbor.
                ' Example: 1500 bytes in KiloBytes is 1.5, giving 2; 2500 bytes is 2.5, also
                ' giving 2.
                Return CLng(FileSizeBytes / divisor)
            Else
                Return 0
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the last part of the path, so for a folder path it returns the folder's own name.
    ''' </summary>
    Public Function GetFilenameGivenPathAndFilename(PathAndFilename As String) As String
        Try
            Return My.Computer.FileSystem.GetName(PathAndFilename)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Example: "C:\d\report.txt" gives name "report.txt" (10 characters) and extension "txt" (3),
    ''' so Substring(0, 10 - 3 - 1) keeps "report"; the extra 1 drops the dot.
    ''' </summary>
    Public Function GetFilenameWithoutExtensionGivenPathAndFilename(PathAndFilename As String) As String
        '----- Return the name of a file without the file extension
        Try
            Dim filename As String = My.Computer.FileSystem.GetName(PathAndFilename)
            Dim Extension As String = GetFileExtention(filename)
            If Extension = "" Then Return filename
            Return filename.Substring(0, filename.Length - Extension.Length - 1)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same trimming as above but applied to the full path, so "C:\d\report.txt" becomes
    ''' "C:\d\report".
    ''' </summary>
    Public Function GetPathAndFilenameWithoutExtensionGivenPathAndFilename(PathAndFilename As String) As String
        '----- Return the path and file name of a file without the file extension
        Try
            Dim Extension As String = GetFileExtention(My.Computer.FileSystem.GetName(PathAndFilename))
            If Extension = "" Then Return PathAndFilename
            Return PathAndFilename.Substring(0, PathAndFilename.Length - Extension.Length - 1)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Appends a backslash so the result can be joined directly to a file name, as FileRename and
    ''' DeleteFilesUsingWildCards do.
    ''' </summary>
    Public Function GetFolderPathGivenPathAndFilename(PathAndFilename As String) As String
        Try
            Return My.Computer.FileSystem.GetParentPath(PathAndFilename) & "\"
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the text after the last dot, without the dot, or "" when the rule below is not met.
    ''' </summary>
    Public Function GetFileExtention(FilenameOrPathAndFilename As String) As String
        Try
            Dim DotPos As Integer = FilenameOrPathAndFilename.LastIndexOf(".")
            ' The dot must not be the first character and must leave at least two characters after
            ' it. Example: "a.txt" (length 5, dot at 1) gives "txt", while ".txt" (dot at 0) and
            ' "a.c" (dot at 1, not below 3 - 2 = 1) give "".
            If DotPos > 0 And DotPos < FilenameOrPathAndFilename.Length - 2 Then
                Return FilenameOrPathAndFilename.Substring(DotPos + 1)
            Else
                Return ""
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Path.GetPathRoot reduces "C:\x\y.txt" to "C:\" and a UNC path to its server and share, and
    ''' that root is then checked as a folder. A relative path has an empty root, so the result is
    ''' False.
    ''' </summary>
    Public Function DriveExists(PathAndFilename As String) As Boolean
        '----- Determine if drive name specified in Filename exists
        Try
            Return IO.Directory.Exists(Path.GetPathRoot(PathAndFilename))
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' UNC paths starting with "\\" count as network paths without any disk access. Otherwise the
    ''' file must exist, and then its drive type decides, so a file on a mapped network drive letter
    ''' returns True. A folder path fails the file check and returns False.
    ''' </summary>
    Public Function IsNetworkDrive(PathAndFilename As String) As Boolean
        Try
            If PathAndFilename.StartsWith("\\") Then Return True
            If FileExists(PathAndFilename) Then
                Return My.Computer.FileSystem.GetDriveInfo(PathAndFilename).DriveType = IO.DriveType.Network
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' LastWriteTime is in local time. Date.MinValue is returned both for a missing file and on
    ''' error.
    ''' </summary>
    Public Function GetFileLastModifiedDate(ByVal PathAndFilename As String) As Date
        '----- Return the date/time a file was last modified. Date.MinValue indicates error.
        Try
            If FileExists(PathAndFilename) Then Return My.Computer.FileSystem.GetFileInfo(PathAndFilename).LastWriteTime

            Return Date.MinValue
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return Date.MinValue
        End Try
    End Function

    ''' <summary>
    ''' The file is opened for read and write with no sharing. If another process holds it open, or
    ''' access is denied for another reason such as a read-only attribute, the open throws and the
    ''' file is reported as in use. A missing file, or one that opens, falls through to the
    ''' function's default result, False.
    ''' </summary>
    Public Function FileInUse(PathAndFilename As String) As Boolean
        '----- Return true or false indicating whether the given file is open or used by another process.
        Try
            If FileExists(PathAndFilename) Then
                Using stream As FileStream = File.Open(PathAndFilename, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                    stream.Close()
                End Using
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Clears the list first, so a missing folder leaves the combo box empty. WildCard is a set of
    ''' patterns such as "*.txt"; only the top level of the folder is searched, and only file names,
    ''' not paths, are added.
    ''' </summary>
    Public Sub LoadFilesListFromFolderIntoComboBox(ByRef cbList As ComboBox,
                                                   ByVal Path As String,
                                                   ByVal WildCard() As String)
        Try
            With cbList
                With .Items
                    .Clear()

                    If FolderExists(Path) Then
                        For Each FileName In My.Computer.FileSystem.GetFiles(Path, FileIO.SearchOption.SearchTopLevelOnly, WildCard)
                            .Add(My.Computer.FileSystem.GetFileInfo(FileName).Name)
                        Next

                    End If
                End With
                ' Setting Sorted after filling the list sorts the items already added and keeps
                ' later additions in order.
                .Sorted = True
            End With
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' On success AllText holds the whole file and True is returned. If all attempts fail, AllText
    ''' is left as it was and the loop ends, so the function returns its default, False.
    ''' </summary>
    Public Function OpenTextFile(PathAndFilename As String,
                                       ByRef AllText As String,
                                       bDisplayMsgOnError As Boolean) As Boolean
        '----- Open a text file into the given string.
        '      Return true = Successfully opened file. False = Error
        '      Attempt several times if necessary.

        For i = 1 To FILE_OPEN_MAX_TRIES
            Try
                ' The True argument lets the reader detect the encoding from a byte order mark;
                ' without one it reads as UTF-8.
                Using reader As New StreamReader(PathAndFilename, True)
                    AllText = reader.ReadToEnd()
                    reader.Close()
                End Using
                Return True
            Catch ex As Exception
                ' The last argument to ErrorHandler is True only on the final attempt, so earlier
                ' failed attempts are passed differently from the one that ends the retries.
                ErrorHandler("", MsgBoxStyle.OkOnly, True, i = FILE_OPEN_MAX_TRIES)
                ' A random pause of 5 to 15 ms between attempts gives another process time to
                ' release the file, and the spread keeps competing readers from retrying in step.
                If i < FILE_OPEN_MAX_TRIES Then
                    'Wait before trying again.
                    System.Threading.Thread.Sleep(CInt(5 + 10 * Rnd()))
                ElseIf i = FILE_OPEN_MAX_TRIES Then
                    ' The message is built only after the last attempt, so the user sees at most
                    ' one dialog per call.
                    If bDisplayMsgOnError Then
                        Dim Msg As String = GetMsg(eMsg.Could_Not_Open, "", "", eGetMsgForceCase.None, -1, False) & ":      "
                        If PathAndFilename <> "" Then
                            Msg &= vbCrLf & vbCrLf & PathAndFilename & "     "
                        End If
                        Msg &= vbCrLf & vbCrLf & ex.Message & "     "
                        MsgBox(Msg, vbCritical, VerConfig.DisplayName)
                    End If
                End If
            End Try
        Next

    End Function

    ''' <summary>
    ''' Reads the file line by line as UTF-8 with the same retry scheme as OpenTextFile, returning
    ''' False when every attempt fails.
    ''' </summary>
    Public Function OpenTextFileIntoLineArray(PathAndFilename As String,
                                              ByRef lstLine As List(Of String),
                                              bDisplayMsgOnError As Boolean) As Boolean
        '----- Open a text file into an array of strings
        '      Return true = Successfully opened file. False = Error
        '      Attempt several times if necessary.
        For i = 1 To FILE_OPEN_MAX_TRIES
            Try
                Using reader As StreamReader = File.OpenText(PathAndFilename)
                    ' The list is created only after the file opens, so on total failure lstLine
                    ' keeps whatever the caller passed in. An empty file yields an empty list, and
                    ' a final line break does not add an empty entry.
                    lstLine = New List(Of String)
                    Do While reader.Peek() >= 0
                        lstLine.Add(reader.ReadLine())
                    Loop
                End Using
                Return True
            Catch ex As Exception
                ErrorHandler("", MsgBoxStyle.OkOnly, True, i = FILE_OPEN_MAX_TRIES)
                If i < FILE_OPEN_MAX_TRIES Then
                    'Wait before trying again.
                    System.Threading.Thread.Sleep(CInt(5 + 10 * Rnd()))
                ElseIf i = FILE_OPEN_MAX_TRIES Then
                    If bDisplayMsgOnError Then
                        Dim Msg As String = GetMsg(eMsg.Could_Not_Open, "", "", eGetMsgForceCase.None, -1, False) & ":      "
                        If PathAndFilename <> "" Then
                            Msg &= vbCrLf & vbCrLf & PathAndFilename & "     "
                        End If
                        Msg &= vbCrLf & vbCrLf & ex.Message & "     "
                        MsgBox(Msg, vbCritical, VerConfig.DisplayName)
                    End If
                End If
            End Try
        Next
    End Function

    ''' <summary>
    ''' Creates the file or replaces its whole content. Returns True only if no step failed; invalid
    ''' characters or a file in use return False before anything is written.
    ''' </summary>
    Public Function SaveTextFile(PathAndFilename As String,
                                       AllText As String,
                                       bDisplayMsgOnError As Boolean,
                                       Optional bAscii As Boolean = False) As Boolean
        '----- Create or overwrite a text file.
        Dim bError As Boolean = False
        ' Collects exception text for the single message shown in the Finally block.
        Dim ErrMsg As String = ""

        Try
            ' This check shows its own message when bDisplayMsgOnError is set. The early Return
            ' still runs the Finally block, but bError is False there, so no second message
            ' appears.
            If FolderPathAndFilenameHasInvalidCharacters(PathAndFilename, bDisplayMsgOnError) Then
                Return False
            End If

            ' A file that does not yet exist is never reported as in use, so new files pass this
            ' check.
            If FileInUse(PathAndFilename) Then
                If bDisplayMsgOnError Then
                    MsgBox(GetMsg(eMsg.File_In_Use, "", "", eGetMsgForceCase.None, -1, False) & ".     " & vbCrLf & vbCrLf & GetMsg(eMsg._0_, PathAndFilename, "", eGetMsgForceCase.None, -1, False) & "     ", vbExclamation, VerConfig.DisplayName)
                End If
                Return False
            End If

            Try
                ' Encoding.UTF8 writes a byte order mark at the start of the file; with bAscii,
                ' ASCII is used and any character outside it is written as a question mark.
                Dim textEncoding As Encoding = Encoding.UTF8 'Encoding.UTF8 - to make old char high end to display right
                If bAscii Then textEncoding = Encoding.ASCII
                ' FileMode.Create truncates an existing file, so a failure during the write can
                ' leave it shorter than before.
                Using writer As FileStream = New FileStream(PathAndFilename, FileMode.Create)
                    Using textWriter As StreamWriter = New StreamWriter(writer, textEncoding)
                        textWriter.Write(AllText)
                        textWriter.Flush()
                        textWriter.Close()
                        writer.Close()
                    End Using
                End Using
            Catch ex As Exception
                ' The inner catch handles write failures with different ErrorHandler flags from
                ' the outer catch, which covers the checks above; only one of them runs per call.
                ErrorHandler("", MsgBoxStyle.OkOnly, False, False)
                bError = True
                If ErrMsg <> "" Then ErrMsg &= vbCrLf
                ErrMsg &= ex.Message
            End Try
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            bError = True
            If ErrMsg <> "" Then ErrMsg &= vbCrLf
            ErrMsg &= ex.Message
        Finally
            ' The message reuses the file-in-use text for any failure and appends the collected
            ' exception text.
            If bError Then
                If bDisplayMsgOnError Then
                    MsgBox(GetMsg(eMsg.File_In_Use, "", "", eGetMsgForceCase.None, -1, False) & ".     " & vbCrLf & vbCrLf & PathAndFilename & "     " & vbCrLf & vbCrLf & ErrMsg, vbExclamation, VerConfig.DisplayName)
                End If
            End If
        End Try
        Return Not bError
    End Function

    ''' <summary>
    ''' Adds the text plus a line break to the end of the file, creating it if it does not exist.
    ''' Unlike SaveTextFile, no character or in-use check is made first, and the writer uses the
    ''' StreamWriter default encoding, UTF-8 without a byte order mark.
    ''' </summary>
    Public Function AppendTextFile(PathAndFilename As String,
                                       AppendedText As String,
                                       bDisplayMsgOnError As Boolean) As Boolean
        '----- Add text to the end of a file.
        Dim bError As Boolean = False
        Try
            Try
                Using writer As FileStream = New FileStream(PathAndFilename, FileMode.Append)
                    Using textWriter As StreamWriter = New StreamWriter(writer)
                        textWriter.WriteLine(AppendedText)
                        textWriter.Flush()
                        textWriter.Close()
                        writer.Close()
                    End Using
                End Using
            Catch ex As Exception
                ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
                bError = True
            End Try
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            bError = True
        Finally
            If bError Then
                If bDisplayMsgOnError Then
                    ' Any failure, not only a locked file, is reported with the file-in-use text.
                    MsgBox(GetMsg(eMsg.File_In_Use, "", "", eGetMsgForceCase.None, -1, False) & ".     " & vbCrLf & vbCrLf & GetMsg(eMsg._0_, PathAndFilename, "", eGetMsgForceCase.None, -1, False) & "     ", vbExclamation, VerConfig.DisplayName)
                End If
            End If
        End Try

        Return Not bError

    End Function

    ''' <summary>
    ''' Buffer_ms is added to the first file's time before comparing. Example: file 1 at
    ''' 10:00:00.000 and file 2 at 10:00:00.500 with a 1000 ms buffer compares 10:00:01.000 with
    ''' 10:00:00.500 and returns True. A missing file makes FileDateTime throw, giving False.
    ''' </summary>
    Public Function FileIsNewer(File1PathAndFilename As String,
                                File2PathAndFilename As String,
                                Optional Buffer_ms As Integer = 0) As Boolean
        '----- Return true if file 1 is newer than file 2 or if the difference is
        '      within the buffer time in milliseconds.
        Try
            Return FileDateTime(File1PathAndFilename).AddMilliseconds(Buffer_ms) > FileDateTime(File2PathAndFilename)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits the path at the last backslash and checks the name with the file-name rules and the
    ''' folder with the looser path rules, so the colon after a drive letter and the separators do
    ''' not count as invalid.
    ''' </summary>
    Public Function FolderPathAndFilenameHasInvalidCharacters(PathAndFilename As String,
                                                              bDisplayMsgIfInvalidChars As Boolean) As Boolean
        '----- Determine whether the folder path (including drive letter) or the file name
        '      contains invalid characters for the Windows OS.
        Try
            Dim idx As Integer = PathAndFilename.LastIndexOf("\")
            Dim Filename As String = PathAndFilename.Substring(idx + 1)
            Dim FolderPath As String = PathAndFilename.Substring(0, Math.Max(idx, 0))
            ' Both checks share this list; each adds a character only once, so a character found
            ' in both parts appears once in the message.
            Dim lstUsedInvalidChars As New List(Of String)
            ' Both checks are called with their own message turned off, so at most one combined
            ' message is shown below.
            FilenameHasInvalidCharacters(Filename, False, lstUsedInvalidChars)
            FolderPathHasInvalidCharacters(FolderPath, False, lstUsedInvalidChars)
            If bDisplayMsgIfInvalidChars Then
                If lstUsedInvalidChars.Count > 0 Then
                    Dim Msg As String = GetMsg(eMsg.Filename_contains_invalid_characters, "", "", eGetMsgForceCase.None, -1, False) & vbCrLf & vbCrLf & PathAndFilename & vbCrLf & vbCrLf & GetMsg(eMsg.Invalid_Characters_Used, "", "", eGetMsgForceCase.None, -1, False) & ": "
                    If lstUsedInvalidChars.Count > 0 Then
                        ' Example: "C:\data\a|b.txt" yields name "a|b.txt", the list holds "|",
                        ' and the message ends with ": |".
                        Msg &= String.Join(",", lstUsedInvalidChars.ToArray)
                    End If
                    MsgBox(Msg, vbCritical, VerConfig.DisplayName)
                End If
            End If
            Return lstUsedInvalidChars.Count > 0
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' lstUsedInvalidChars is ByRef and optional: callers can pass a list to collect the characters
    ''' found, and characters already in it are not added again. Because the list may already hold
    ''' entries, the result is True whenever the list is non-empty, even if this file name added
    ''' nothing.
    ''' </summary>
    Public Function FilenameHasInvalidCharacters(Filename As String,
                                                 bDisplayMsgIfInvalidChars As Boolean,
                                                 Optional ByRef lstUsedInvalidChars As List(Of String) = Nothing) As Boolean
        '----- Determine whether a file name (excluding drive or path) contains
        '      any invalid characters for the Windows file system.
        Try
            If lstUsedInvalidChars Is Nothing Then lstUsedInvalidChars = New List(Of String)
            Dim InvalidChars As Char() = Path.GetInvalidFileNameChars()
            For Each invalidChar In InvalidChars
                ' The file-name set includes the backslash and the colon, so a full path passed
                ' here is reported as invalid.
                If Filename.Contains(invalidChar.ToString) Then
                    If Not lstUsedInvalidChars.Contains(invalidChar.ToString) Then
                        lstUsedInvalidChars.Add(invalidChar.ToString)
                    End If
                End If
            Next
            If bDisplayMsgIfInvalidChars Then
                If lstUsedInvalidChars.Count > 0 Then
                    Dim Msg As String = GetMsg(eMsg.Filename_contains_invalid_characters, "", "", eGetMsgForceCase.None, -1, False) & vbCrLf & vbCrLf & Filename & vbCrLf & vbCrLf & GetMsg(eMsg.Invalid_Characters_Used, "", "", eGetMsgForceCase.None, -1, False) & ": "
                    If lstUsedInvalidChars.Count > 0 Then
                        Msg &= String.Join(",", lstUsedInvalidChars.ToArray)
                    End If
                    MsgBox(Msg, vbCritical, VerConfig.DisplayName)
                End If
            End If
            Return lstUsedInvalidChars.Count > 0
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same scheme as FilenameHasInvalidCharacters but with Path.GetInvalidPathChars, which
    ''' contains neither the colon nor the backslash, so "C:\data" passes.
    ''' </summary>
    Public Function FolderPathHasInvalidCharacters(FolderPath As String,
                                                   bDisplayMsgIfInvalidChars As Boolean,
                                                   Optional ByRef lstUsedInvalidChars As List(Of String) = Nothing) As Boolean
        '----- Determine whether a drive letter or folder path is invalid.
        Try
            If lstUsedInvalidChars Is Nothing Then lstUsedInvalidChars = New List(Of String)
            Dim InvalidChars As Char() = Path.GetInvalidPathChars()
            For Each invalidChar In InvalidChars
                If FolderPath.Contains(invalidChar.ToString) Then
                    If Not lstUsedInvalidChars.Contains(invalidChar.ToString) Then
                        lstUsedInvalidChars.Add(invalidChar.ToString)
                    End If
                End If
            Next
            If bDisplayMsgIfInvalidChars Then
                If lstUsedInvalidChars.Count > 0 Then
                    Dim Msg As String = GetMsg(eMsg.Folderpath_contains_invalid_characters, "", "", eGetMsgForceCase.None, -1, False) & vbCrLf & vbCrLf & FolderPath & vbCrLf & vbCrLf & GetMsg(eMsg.Invalid_Characters_Used, "", "", eGetMsgForceCase.None, -1, False) & ": "
                    If lstUsedInvalidChars.Count > 0 Then
                        Msg &= String.Join(",", lstUsedInvalidChars.ToArray)
                    End If
                    MsgBox(Msg, vbCritical, VerConfig.DisplayName)
                End If
            End If
            Return lstUsedInvalidChars.Count > 0
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the text into a new MemoryStream with the given encoding and returns it rewound to
    ''' position 0, ready to read. The caller owns the stream and must dispose it; Nothing is
    ''' returned on error.
    ''' </summary>
    Public Function ConvertStringToStream(input As String, enc As Encoding) As Stream

        Try
            Dim stream = New MemoryStream()
            ' The writer is left undisposed because disposing a StreamWriter also closes the
            ' stream it writes to, which would make the returned stream unusable.
            Dim writer = New StreamWriter(stream, enc)
            writer.Write(input)
            ' Flush pushes the buffered characters into the MemoryStream; without it the stream
            ' could still be empty when returned.
            writer.Flush()
            stream.Position = 0
            Return stream
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return Nothing
        End Try
    End Function

End Module
