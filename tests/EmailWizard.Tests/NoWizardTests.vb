Public Class NoWizardTests

    Public Sub New()
        If Directory.Exists(Outbox) Then Directory.Delete(Outbox, True)
        If File.Exists(StubLog) Then File.Delete(StubLog)
        EnsureStarted()
    End Sub

    ''' <summary>
    ''' Each file holds "content of " and its name, so its Base64 form can be found in the message.
    ''' </summary>
    Private Function Attachment(sName As String) As String
        Directory.CreateDirectory(TestFolder)
        Dim sFile As String = Path.Combine(TestFolder, sName)
        File.WriteAllText(sFile, "content of " & sName)
        Return sFile
    End Function

    <Fact>
    Public Sub CreatesTheMessageInTheDefaultMailClient()
        Dim cfg As stSendEmailConfig = NewConfig()
        cfg.FormConfig = eSendEmailFormConfig.NoWizard
        cfg.To1Email = "a@x" : cfg.To1Name = "Ann"
        cfg.To2Email = "b@x" : cfg.To2Name = "Bob"
        cfg.Cc1Email = "c@x" : cfg.Cc1Name = "Cid"
        cfg.Subject = "Licence request"
        cfg.Body = "Line one" & vbLf & "Line two"
        cfg.Attach1PathAndFilename = Attachment("request.txt")
        cfg.Attach2PathAndFilename = Attachment("log.txt") : cfg.Attach2Name = "program log.txt"

        ' The watch text is never expected to appear. The literal 0 is passed in, so the count is
        ' thrown away.
        Assert.Equal(0, RunProgram(WriteSettings(cfg), "no window", 0))

        Dim sMsg As String = File.ReadAllText(Directory.GetFiles(Outbox).Single())
        ' Recipients appear as quoted name and angled address, joined by ", ".
        Assert.Contains("To: ""Ann"" <a@x>, ""Bob"" <b@x>" & vbCrLf, sMsg)
        Assert.Contains("Cc: ""Cid"" <c@x>" & vbCrLf, sMsg)
        Assert.Contains("Subject: Licence request" & vbCrLf, sMsg)
        ' The body is Base64 of its UTF-8 bytes, with the bare LF kept.
        Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(cfg.Body)), sMsg)
        Assert.Contains("filename=""request.txt""", sMsg)
        ' Attach2Name replaces the file's own name in the filename parameter.
        Assert.Contains("filename=""program log.txt""", sMsg)
        Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("content of log.txt")), sMsg)
    End Sub

    <Fact>
    Public Sub MissingAttachmentEndsWith123AndTheFallback()
        Dim cfg As stSendEmailConfig = NewConfig()
        cfg.FormConfig = eSendEmailFormConfig.NoWizard
        cfg.To1Email = "a@x"
        cfg.Attach1PathAndFilename = Path.Combine(TestFolder, "missing.pdf")
        cfg.ErrorMsg = "Please send the file by hand"
        cfg.ErrorOpenFolder = TestFolder
        Dim nShown As Integer
        ' A missing attachment ends with exit code 123. The error window is shown once, RunProgram
        ' answers it with Enter, Explorer is opened on ErrorOpenFolder, and no message is made.
        Assert.Equal(123, RunProgram(WriteSettings(cfg), cfg.ErrorMsg, nShown))
        Assert.Equal(1, nShown)
        Assert.Equal({"Explorer.exe: " & TestFolder}, File.ReadAllLines(StubLog))
        Assert.False(Directory.Exists(Outbox))

        ' With no folder given, the second run falls back to writing ErrorNotepad to EmailMsg.txt
        ' and opening it in notepad. The log is deleted first, so only that run's line is left.
        cfg.ErrorOpenFolder = ""
        cfg.ErrorNotepad = "To: a@x" & vbLf & "Please attach missing.pdf"
        File.Delete(StubLog)
        Assert.Equal(123, RunProgram(WriteSettings(cfg), cfg.ErrorMsg, nShown))
        Dim sTextFile As String = ProgramFolders.TempLocation & "EmailMsg.txt"
        Assert.Equal(cfg.ErrorNotepad, File.ReadAllText(sTextFile))
        Assert.Equal({"notepad: " & sTextFile}, File.ReadAllLines(StubLog))
    End Sub

    <Fact>
    Public Sub NoRecipientEndsWith123AndTheFallback()
        Dim cfg As stSendEmailConfig = NewConfig()
        cfg.FormConfig = eSendEmailFormConfig.NoWizard
        cfg.Subject = "Licence request"
        cfg.ErrorMsg = "No recipient given"
        cfg.ErrorOpenFolder = TestFolder
        Dim nShown As Integer
        Assert.Equal(123, RunProgram(WriteSettings(cfg), cfg.ErrorMsg, nShown))
        Assert.Equal(1, nShown)
        Assert.Equal({"Explorer.exe: " & TestFolder}, File.ReadAllLines(StubLog))
    End Sub

End Class
