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
End Module
