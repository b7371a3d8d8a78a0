' Checks F1 help for language ID 1031: the help file named by HelpProvider1 must exist under
' AppLocation, and the private KeyDown handler, reached by reflection, must show no dialog.
Imports System.Reflection

Public Class HelpTests

    <Fact>
    Public Sub F1ShowsTheIntroductionInTheChosenLanguagesHelpFile()
        EnsureStarted()
        ProgramOptions.LangaugeID = 1031
        Try
            Using frm As frmEmailMapiOcx = StartWizard("")
                Dim sHelpFile As String = frm.HelpProvider1.HelpNamespace
                Assert.Equal(ProgramFolders.AppLocation & "Help\Help1031.htm", sHelpFile)
                Assert.True(File.Exists(sHelpFile))
                Dim shown = DialogsShownDuring(Sub() GetType(frmEmailMapiOcx).GetMethod("frmEmailMapiOcx_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {frm, New KeyEventArgs(Keys.F1)}))
                Assert.Empty(shown)
            End Using
        Finally
            ' ProgramOptions is shared across the process, so the language is put back for later
            ' tests.
            ProgramOptions.LangaugeID = 1033
        End Try
    End Sub

End Class
