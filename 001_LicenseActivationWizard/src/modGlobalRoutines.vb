''' <summary>
''' Shared helpers that put text on the clipboard, with an optional confirmation message, and end
''' the process at once.
''' </summary>
Module modGlobalRoutines

#Region " Copy String To Clip Board "

    Public Sub CopyStringToClipboard(strText As String, Optional bMsgDone As Boolean = False)
        Try
            ' Cleared before the checks, so Nothing or empty text leaves the clipboard empty
            ' instead of holding older content.
            Clipboard.Clear()
            If strText Is Nothing Then Exit Sub
            If strText = "" Then Exit Sub
            Clipboard.SetText(strText)

            If bMsgDone Then
                MsgBox(GetMsg(18100, "", "", eGetMsgForceCase.None, -1, False) & vbCrLf & vbCrLf &
                       GetMsg(17004, "", "", eGetMsgForceCase.None, -1, False),
                       MsgBoxStyle.Information,
                       VerConfig.DisplayName)
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

#End Region

    Public Sub EndProgramAbruptly()
        Try
            ' Return still runs the Finally block, so End always executes and stops the program
            ' immediately.
            Return
        Finally
            End
        End Try
    End Sub
End Module
