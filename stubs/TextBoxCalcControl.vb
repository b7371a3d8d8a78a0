' Stand-in for the calculator text box control: a TextBox with the properties its designers set.
' With NumericOnly it refuses an entry that is not a number, showing ErrMsgInvalidEntry under
' ErrMsgBoxTitle.

Namespace TextBoxCalcControl

    Public Class TextBoxCalcControl
        Inherits TextBox

        Public Property DialogEnabled As Boolean
        Public Property DropDownMenuText_Copy As String
        Public Property DropDownMenuText_Cut As String
        Public Property DropDownMenuText_Paste As String
        Public Property DropDownMenuText_SelectAll As String
        Public Property ErrMsgBoxTitle As String
        Public Property ErrMsgInvalidEntry As String
        Public Property LicenseKey As String
        Public Property NumericOnly As Boolean

        Protected Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
            If NumericOnly AndAlso Text.Trim() <> "" AndAlso Not IsNumeric(Text) Then
                MsgBox(If(ErrMsgInvalidEntry, ""), MsgBoxStyle.Exclamation, If(ErrMsgBoxTitle, ""))
                e.Cancel = True
            End If
            MyBase.OnValidating(e)
        End Sub
    End Class

End Namespace
