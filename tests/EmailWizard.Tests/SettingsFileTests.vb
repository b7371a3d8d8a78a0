''' <summary>
''' Round-trips a config through EmailWizard_BuildXml and EmailWizard_GetConfigValuesFromXml, with
''' no form or process. The tests check that "&amp;", an LF and spaces come back unchanged, and that
''' any element absent from the XML resets its field to the default instead of keeping the old
''' value.
''' </summary>
Public Class SettingsFileTests

    <Fact>
    Public Sub ReaderGivesBackWhatTheWriterWrote()
        Dim cfg As stSendEmailConfig = NewConfig()
        cfg.FormConfig = eSendEmailFormConfig.NoWizard
        cfg.To1Email = "a@x"
        cfg.To1Name = "Ann & Bob"
        cfg.Subject = "Q&A"
        cfg.Body = "Line 1" & vbLf & "Line 2"
        cfg.ErrorOpenFolder = "/tmp/some folder"
        Dim back As stSendEmailConfig = NewConfig()
        EmailWizard_GetConfigValuesFromXml(EmailWizard_BuildXml(cfg), back)
        Assert.Equal(eSendEmailFormConfig.NoWizard, back.FormConfig)
        Assert.Equal({"a@x", "Ann & Bob", "Q&A", "Line 1" & vbLf & "Line 2", "/tmp/some folder"},
                     {back.To1Email, back.To1Name, back.Subject, back.Body, back.ErrorOpenFolder})
    End Sub

    <Fact>
    Public Sub MissingElementsAreReset()
        Dim back As stSendEmailConfig = NewConfig()
        back.Subject = "old"
        back.FormConfig = eSendEmailFormConfig.NoWizard
        ' A bare element with no root is read. Subject falls back to "" and FormConfig to Wizard.
        EmailWizard_GetConfigValuesFromXml("<To1Email>a@x</To1Email>", back)
        Assert.Equal("a@x", back.To1Email)
        Assert.Equal("", back.Subject)
        Assert.Equal(eSendEmailFormConfig.Wizard, back.FormConfig)
    End Sub

End Class
