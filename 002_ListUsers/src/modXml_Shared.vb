Imports System.Text

Module modXml_Shared

    ''' <summary>
    ''' Returns True only when a start tag "&lt;name&gt;" is found and its value is read without an
    ''' exception. The value is converted by the first matching case: bStringWithNumbers, then
    ''' bDateAsStringReturnAsDouble, then the current runtime type of Var. On failure, the Finally
    ''' block may overwrite Var with a fallback value.
    ''' </summary>
    Public Function GetXmlValue(ByRef strXml As String, ByRef strVarName As String, ByRef Var As Object, Optional ByVal bStringWithNumbers As Boolean = False, Optional bStringTrimAndRemoveNewLine As Boolean = False, Optional bSetVarIfVarNotFound As Boolean = True, Optional bDateAsStringReturnAsDouble As Boolean = False, Optional ByVal bConvertEncodingFromWin1252ToUtf8 As Boolean = False, Optional SetValueWhenNotFound As String = "") As Boolean

        Dim bError As Boolean = False
        Dim s As String = ""

        Try

            Dim x1 As Integer = GetXmlFieldStartPos(strXml, strVarName)

            If x1 > 0 Then

                ' Moves x1 past the start tag onto the first value character: for "<Age>42</Age>"
                ' the tag starts at 1 and is 5 long, so x1 = 6, the end tag is found at 8, and
                ' Mid(strXml, 6, 2) gives "42".
                x1 = x1 + Len(GetXmlFieldNameWithPrePostFix(strVarName, True))
                ' If the end tag is missing, x2 is 0 and the Mid length below is negative. Mid
                ' then throws, so the Catch block reports the error and the fallback value is
                ' applied.
                Dim x2 As Integer = GetXmlFieldEndPos(x1, strXml, strVarName)

                If bStringWithNumbers Then

                    s = Mid(strXml, x1, x2 - x1)
                    s = ConvertNumberStringToCurrentLocale(s)
                    Var = s

                ElseIf bDateAsStringReturnAsDouble Then

                    s = Mid(strXml, x1, x2 - x1)
                    ' A value that is not a date leaves Var unchanged, yet the function still
                    ' returns True.
                    If IsDate(s) Then
                        Var = CDate(s).ToOADate()
                    End If
                ElseIf TypeOf (Var) Is Color Then

                    s = Mid(strXml, x1, x2 - x1)
                    ' Expects the signed integer ARGB text that BuildXmlString writes for a Color.
                    Var = Color.FromArgb(CInt(s))

                ElseIf VarType(Var) = VariantType.Boolean Then

                    s = Mid(strXml, x1, x2 - x1)
                    Var = ConvertBooleanStringToBoolean(s)

                ElseIf VarType(Var) = VariantType.Double OrElse VarType(Var) = VariantType.Single OrElse VarType(Var) = VariantType.Decimal Then

                    s = Mid(strXml, x1, x2 - x1)
                    s = ConvertNumberStringToCurrentLocale(s)
                    ' Var becomes the converted String, not a Double. A non-numeric value leaves
                    ' Var as it was.
                    If IsNumeric(s) Then Var = s

                Else
                    Var = Mid(strXml, x1, x2 - x1)
                    If VarType(Var) = VariantType.String Then
                        ' Reverses the "&amp;" escaping applied by BuildXmlString. No other entity
                        ' is decoded.
                        Var = Replace(Var, "&amp;", "&")
                        If bConvertEncodingFromWin1252ToUtf8 = True Then

                            ' Encodes each character as code page 1252 bytes and decodes those
                            ' bytes as UTF-8. Multi-byte sequences that were read as single 1252
                            ' characters become one character again.
                            Var = Encoding.GetEncoding(65001).GetString(Encoding.GetEncoding(1252).GetBytes(Var))

                        End If
                        If bStringTrimAndRemoveNewLine Then

                            Var = Trim(CStr(Var))
                            ' Trim runs first, so spaces next to newlines inside the value are
                            ' kept.
                            Var = Replace(Var, vbNewLine, "")

                        End If
                    End If
                End If
            Else
                bError = True
            End If
            ' The Finally block still runs after this Return. It applies the fallback before the
            ' caller sees Var.
            Return Not bError

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            bError = True
        Finally

            ' A Color Var is left untouched. A Boolean Var is set to the Integer 0, not False, so
            ' its runtime type changes.
            If bError Then
                If bSetVarIfVarNotFound Then
                    If SetValueWhenNotFound <> "" Then
                        ' Stored as a String whatever Var held before.
                        Var = SetValueWhenNotFound
                    ElseIf TypeOf (Var) Is Color Then
                    ElseIf VarType(Var) = VariantType.Boolean Then
                        Var = 0
                    ElseIf VarType(Var) = VariantType.Byte OrElse
                                    VarType(Var) = VariantType.Short OrElse
                                    VarType(Var) = VariantType.Integer OrElse
                                    VarType(Var) = VariantType.Long OrElse
                                    VarType(Var) = VariantType.Single OrElse
                                    VarType(Var) = VariantType.Double OrElse
                                    VarType(Var) = VariantType.Decimal OrElse
                                    VarType(Var) = VariantType.Char OrElse
                                    VarType(Var) = VariantType.Currency Then
                        Var = 0

                    Else
                        Var = ""
                    End If
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Swaps the separator that differs from strLocale_Decimal: with "," the text "3.5" becomes
    ''' "3,5". Every occurrence is replaced, and no grouping separator is told apart. Any other
    ''' separator value returns the text as is.
    ''' </summary>
    Public Function ConvertNumberStringToCurrentLocale(ByVal NumberString As String, Optional ByVal ValueIfError As String = "0") As String

        Try
            If strLocale_Decimal = "." Then
                If NumberString.Contains(",") Then
                    Return NumberString.Replace(",", strLocale_Decimal)
                End If
                Return NumberString
            ElseIf strLocale_Decimal = "," Then
                If NumberString.Contains(".") Then
                    Return NumberString.Replace(".", strLocale_Decimal)
                End If
                Return NumberString
            Else
                Return NumberString
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ValueIfError
        End Try
    End Function

    Public Function GetXmlFieldStartPos(ByRef strXml As String, ByVal strVarName As String) As Integer

        Try
            ' InStr is 1-based and returns 0 when the tag is absent, which is why callers test for
            ' a value above 0. Only the first occurrence is found.
            Return InStr(strXml, GetXmlFieldNameWithPrePostFix(strVarName, True))

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return 0
        End Try
    End Function

    Public Function GetXmlFieldEndPos(ByVal PosVarStart As Integer, ByRef strXml As String, ByVal strVarName As String) As Integer
        Try
            ' Searching from PosVarStart makes sure the end tag is taken from after the value
            ' start, not from an earlier element of the same name.
            Return InStr(PosVarStart, strXml, GetXmlFieldNameWithPrePostFix(strVarName, False))

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return 0
        End Try
    End Function

    Public Function GetXmlFieldNameWithPrePostFix(ByVal strVarName As String, ByVal bStart As Boolean) As String

        Try
            If bStart Then
                Return "<" & strVarName & ">"
            End If
            Return "</" & strVarName & ">"

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Produces text that GetXmlValue reads back. The three newline flags only add vbNewLine around
    ''' the tags, and by default only after the end tag.
    ''' </summary>
    Public Function BuildXmlString(ByVal strVarName As String,
                                   ByVal Value As Object,
                                   Optional bFormatTextForXml As Boolean = True,
                                   Optional bAddNewLineAfterStartTag As Boolean = False,
                                   Optional bAddNewLineBeforeEndTag As Boolean = False,
                                   Optional bAddNewLineAfterEndTag As Boolean = True) As String

        Dim strNewLineAfterStartTag As String = ""
        If bAddNewLineAfterStartTag Then strNewLineAfterStartTag = vbNewLine
        Dim strNewLineBeforeEndTag As String = ""
        If bAddNewLineBeforeEndTag Then strNewLineBeforeEndTag = vbNewLine
        Dim strNewLineAfterEndTag As String = ""
        If bAddNewLineAfterEndTag Then strNewLineAfterEndTag = vbNewLine

        Try
            Dim strValue As String = ""
            If VarType(Value) = VariantType.String Then
                strValue = CStr(Value)
                If bFormatTextForXml Then
                    ' A placeholder (a NUL character, which no stored text holds) protects existing
                    ' "&amp;" from being escaped twice: "A &amp; B & C" becomes "A <NUL> B &amp; C",
                    ' then "A &amp; B &amp; C".
                    strValue = Replace(strValue, "&amp;", vbNullChar)
                    strValue = Replace(strValue, "&", "&amp;")
                    strValue = Replace(strValue, vbNullChar, "&amp;")
                End If
            ElseIf TypeOf (Value) Is Color Then
                Dim c As Color : c = CType(Value, Color)
                ' The Integer ARGB value is converted implicitly to its String form.
                strValue = c.ToArgb
            ElseIf VarType(Value) = VariantType.Boolean Then
                If Value = True Then
                    ' Booleans are written as 1 or 0.
                    strValue = 1
                Else
                    strValue = 0
                End If
            ElseIf VarType(Value) = VariantType.Single OrElse
                           VarType(Value) = VariantType.Double Then
                ' The "R" round-trip format keeps every digit needed to parse back the same Single
                ' or Double. The decimal separator follows the current culture.
                strValue = Format(Value, "R")
            Else
                strValue = Value
            End If
            Return GetXmlFieldNameWithPrePostFix(strVarName, True) & strNewLineAfterStartTag & strValue &
                                    strNewLineBeforeEndTag &
                                    GetXmlFieldNameWithPrePostFix(strVarName, False) & strNewLineAfterEndTag

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            ' On failure the literal text ERR is written between the tags, so the output keeps its
            ' tag structure.
            Return GetXmlFieldNameWithPrePostFix(strVarName, True) & strNewLineAfterStartTag & "ERR" &
                                    strNewLineBeforeEndTag &
                                    GetXmlFieldNameWithPrePostFix(strVarName, False) & strNewLineAfterEndTag
        End Try

    End Function

End Module
