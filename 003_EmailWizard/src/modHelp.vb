Imports System.Windows.Forms
Module modHelp
    ''' <summary>
    ''' Both arguments are passed unchanged to ShowHelpTopicByRef, together with the help form and
    ''' help provider of frmEmailMapiOcx.
    ''' </summary>
    Public Sub ShowHelpTopic(ByVal HelpTopicId As eHelpTopicId,
                             Optional ByVal bShowHelpTopicWhen_NO_TOPIC_ID As Boolean = True)
        Try
            With frmEmailMapiOcx
                ShowHelpTopicByRef(.frmHelp, .HelpProvider1, HelpTopicId, bShowHelpTopicWhen_NO_TOPIC_ID)
            End With
            Exit Sub
        Catch ex As System.Exception
            ' Any failure here goes to the shared error handler instead of propagating to the
            ' caller.
            modErrorHandler_Shared.ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Points the help provider at the help file of the given language: Help\Help{LanguageId}.htm under
    ''' the program folder.
    ''' </summary>
    Public Sub SetHelpFile(ByRef hp As HelpProvider, AppLocation As String, LanguageId As Long)
        Try
            hp.HelpNamespace = AppLocation & "Help\Help" & LanguageId & ".htm"
        Catch ex As System.Exception
            modErrorHandler_Shared.ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the topic in the provider's help file: Index and TableOfContents for their ids, nothing for
    ''' NO_TOPIC_ID unless bShowHelpTopicWhen_NO_TOPIC_ID asks for the file's start page.
    ''' </summary>
    Public Sub ShowHelpTopicByRef(ByRef frm As Form, ByRef hp As HelpProvider, ByVal HelpTopicId As eHelpTopicId,
                                  Optional ByVal bShowHelpTopicWhen_NO_TOPIC_ID As Boolean = True)
        Try
            Select Case HelpTopicId
                Case eHelpTopicId.NO_TOPIC_ID
                    If bShowHelpTopicWhen_NO_TOPIC_ID Then Help.ShowHelp(frm, hp.HelpNamespace)
                Case eHelpTopicId.Index
                    Help.ShowHelp(frm, hp.HelpNamespace, HelpNavigator.Index)
                Case eHelpTopicId.TableOfContents
                    Help.ShowHelp(frm, hp.HelpNamespace, HelpNavigator.TableOfContents)
                Case Else
                    Help.ShowHelp(frm, hp.HelpNamespace, HelpNavigator.TopicId, CInt(HelpTopicId).ToString)
            End Select
        Catch ex As System.Exception
            modErrorHandler_Shared.ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
End Module
