''' <summary>
''' Every numeric-string helper here works in terms of the two public symbol fields below.
''' DetermineLocaleNumberFormatting has to fill them before FormatNumbers, IsTextInputNumeric,
''' ConvertNumberStringToFromCurrentLocale or IsNumericEx reads them.
''' </summary>
Module modFormatNumbers

#Region "Types"

    'Explicit VB definitions for decimal symbols
    Public Const DECIMAL_POINT As String = "."
    Public Const DECIMAL_COMMA As String = ","    'German style

#End Region

#Region "Module Level Variables"

    ''' <summary>
    ''' This holds the running culture's decimal symbol. DetermineLocaleNumberFormatting reads it
    ''' off a sample number, and the locale-dependent functions below compare against it or swap it
    ''' in.
    ''' </summary>
    Public strLocale_Decimal As String
    ''' <summary>
    ''' This holds the running culture's digit grouping symbol, taken from the same sample number as
    ''' the decimal symbol.
    ''' </summary>
    Public strLocale_Group As String

#End Region

#Region "API Declarations"

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The number of decimal places comes from the requested accuracy. From that count a .NET
    ''' custom format string is built, which is then either returned or applied. With the defaults,
    ''' 3.14159 gives dAccuracy 0.001, which gives 3 decimals. The format is "#,##0.0##", so the
    ''' result is "3.142".
    ''' </summary>
    Public Function FormatNumbers(ByVal dNumber As Double, Optional ByVal dPerecntAccuracy As Double = 1, Optional ByVal bThousandsSeparator As Boolean = True, Optional ByVal bAllowExponents As Boolean = True, Optional ByVal iForceNumDigDec As Integer = -1, Optional ByVal bForceDecimalAsDot As Boolean = False, Optional ByVal bReturnFormatString As Boolean = False) As String
        'Format a number
        'dNumber = number to format
        'dPerecntAccuracy = Number should be accurate within 4 digits of X%
        'bThousandsSeparator = Include 1,000s separators (depends on locale)
        'bAllowExponents = Allow exponents?
        'iForceNumDigDec = # of digits after decimals to truncate to (-1 = use dPercentAccuracy to define this)
        'bForceDecimalAsDot = True to force the decimal symbol to be a dot (such as for XML usage)
        'bReturnFormatString = Instead of a formatted string, value is true to return a format string for use in Format() statements.

        Dim iNumNumsD As Integer = 0
        Dim dAccuracy As Double
        Dim strCurDecimal As String
        Dim strNumDecimal As String = ""
        Dim strDecimalPart As String
        Dim strFormat As String = ""
        Dim i As Integer

        Try

            'Get the number of digits to use when formatting the number
            If Not IsNumeric(dNumber) OrElse Double.IsInfinity(dNumber) OrElse Double.IsNaN(dNumber) Then Return dNumber.ToString
            ' When decimals are not forced, values within 1E-13 of zero return "0" without any
            ' formatting. This also keeps Math.Log away from a zero argument.
            If iForceNumDigDec = -1 AndAlso Not bReturnFormatString AndAlso Math.Abs(dNumber) <= 1.0E-13 Then Return 0
            strCurDecimal = strLocale_Decimal    'Symbols.Decimal

            'default output format
            If dPerecntAccuracy = 0 Then
                ' An accuracy of zero would give a zero product, so it is replaced by a fixed
                ' 0.001.
                dAccuracy = 0.001
            Else
                dAccuracy = dPerecntAccuracy / 1000
            End If
            ' Magnitudes between 0.01 and 100 are always written in fixed-point, even when
            ' exponents are allowed.
            If bAllowExponents AndAlso Math.Abs(dNumber) > 0.01 AndAlso Math.Abs(dNumber) < 100 Then bAllowExponents = False
            If iForceNumDigDec = -1 Then    'Don't force
                ' This branch takes fractional values that are not tiny numbers the runtime
                ' already prints in E notation.
                If NumberHasDecimal(dNumber) AndAlso (dNumber >= 0.000001 OrElse CStr(dNumber).ToUpper.Contains("E") = False) Then    'decimal
                    'Get the formatting for the decimals
                    iNumNumsD = GetNumberOfDecimalsToFirstSigDigit(dNumber * dAccuracy)
                    ' One decimal is dropped when a value above 1 would round to end in zero. For
                    ' example, 250.04 scaled by 0.001 is 0.25004, which needs 1 decimal.
                    ' Math.Round(250.04, 1) prints "250", so no decimals are kept.
                    If iNumNumsD = 1 AndAlso Math.Abs(dNumber) > 1 AndAlso Math.Round(dNumber, iNumNumsD).ToString.EndsWith("0") Then
                        iNumNumsD = 0
                    Else
                        ' Decimals are trimmed while the number still equals itself rounded to one
                        ' place fewer. For example, 2.5 starts at 3 decimals. The count drops to
                        ' 1, because Math.Round(2.5, 0) is 2 under banker's rounding.
                        For i = iNumNumsD To 1 Step -1
                            If iNumNumsD - i < 0 Then Exit For
                            If dNumber <> Math.Round(dNumber, iNumNumsD - 1) Then Exit For
                            iNumNumsD = iNumNumsD - 1
                        Next
                    End If
                    ' GetNumberOfDecimalsToFirstSigDigit returns a negative count for scaled
                    ' values of 10 or more, so the count is clamped at zero.
                    If iNumNumsD < 0 Then iNumNumsD = 0
                ElseIf dNumber < 1 AndAlso CStr(dNumber).ToUpper.Contains("E") Then
                    ' Tiny values that print in E notation take their decimal count from the
                    ' accuracy alone.
                    iNumNumsD = GetNumberOfDecimalsToFirstSigDigit(dAccuracy)
                Else    'No need for decimals numbers, but add percent accuracy?
                    iNumNumsD = 0
                End If
            Else
                iNumNumsD = iForceNumDigDec
            End If
            If iNumNumsD = 0 Then
                ' Integer output is built from the "#,##0" or "###0" pattern. Because this runs
                ' after the forced-digit choice, forced zero decimals still pass the size check
                ' below.
                If bThousandsSeparator Then strFormat = "#,##0" Else strFormat = "###0"
                'Regardless of accuracy, make sure the numbers are not unreasonable in size
                'Perfomed here in case they forced the # of digits.
                strDecimalPart = Format(dNumber, strFormat)
                ' An integer that formats to 10 or more characters switches to scientific notation
                ' when exponents are allowed. For example, 1234567890 formats as "1,234,567,890",
                ' which is 13 characters.
                If bAllowExponents AndAlso Len(strDecimalPart) >= 10 Then strFormat = "#.0##e+0"
            Else
                ' Fixed-point is used when exponents are off, or when at most 7 decimals are
                ' needed and the value is not a tiny E-notation number.
                If bAllowExponents = False OrElse (iNumNumsD <= 7 AndAlso (dNumber >= 0.000001 OrElse CStr(dNumber).ToUpper.Contains("E") = False)) Then
                    ' The first decimal is always a literal "0" in the base pattern. Later digits
                    ' are optional "#" when derived, or required "0" when forced. For example,
                    ' iForceNumDigDec = 2 gives "#,##0.00".
                    For i = 2 To iNumNumsD
                        If iForceNumDigDec = -1 Then
                            strNumDecimal = strNumDecimal & "#"
                        Else
                            strNumDecimal = strNumDecimal & "0"
                        End If
                    Next i
                    If bThousandsSeparator Then strFormat = "#,##0.0" Else strFormat = "###0.0"
                    strFormat = strFormat & strNumDecimal
                Else
                    ' In scientific notation, the digit count is the base-10 exponent of
                    ' dAccuracy. For example, 0.001 gives 3, which produces "0.0##e+0".
                    iNumNumsD = Math.Abs(CInt(Math.Log(dAccuracy) / Math.Log(10)))    'Accurate to dAccuracy percent
                    For i = 2 To iNumNumsD
                        If iForceNumDigDec = -1 Then
                            strNumDecimal = strNumDecimal & "#"
                        Else
                            strNumDecimal = strNumDecimal & "0"
                        End If
                    Next
                    strFormat = "0.0" & strNumDecimal & "e+0"    'iNumNumsD as many as # after the decimals as we need for accuracy indicated
                End If
            End If
            'This forces a . only as the decimal point
            'This is primarily used for XML so as not to lose data precision when cross-local users
            'read/write to files.
            If bForceDecimalAsDot AndAlso Not bReturnFormatString Then
                If strCurDecimal = DECIMAL_COMMA Then    'Replace decimals AKA comma's
                    ' When the stored locale decimal is the comma, the formatted number has its
                    ' commas and dots swapped, with ";" holding the dots meanwhile.
                    FormatNumbers = Format$(dNumber, strFormat).Replace(DECIMAL_POINT, ";")
                    FormatNumbers = FormatNumbers.Replace(DECIMAL_COMMA, DECIMAL_POINT)
                    Return FormatNumbers.Replace(";", DECIMAL_COMMA)
                End If
            End If

            'Return the format string if requested
            If bReturnFormatString = True Then Return strFormat

            ' Format$ follows the current culture, so both the decimal and grouping symbols in the
            ' result depend on the machine's regional settings.
            FormatNumbers = Format$(dNumber, strFormat)    '<---note, this is culture sensitive

        Catch ex As Exception
            ' Any exception while formatting yields an empty string rather than an error report.
            Return ""
        End Try

    End Function

    Public Function NumberHasDecimal(ByVal dNumber As Double) As Boolean
        'Returns true if the number has a decimal value

        Try

            If Not IsNumeric(dNumber) OrElse Double.IsInfinity(dNumber) OrElse Double.IsNaN(dNumber) Then Return False
            ' Fix truncates toward zero, so any fractional part makes the two values differ. This
            ' holds for negative numbers too.
            Return (Fix(dNumber) <> dNumber)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The result is the negative of the floored base-10 logarithm. For example, 0.0234567 has
    ''' log10 of about -1.63, which floors to -2 and gives 2. A value such as 12.5 gives -1.
    ''' </summary>
    Public Function GetNumberOfDecimalsToFirstSigDigit(ByVal dNumber As Double) As Integer
        'All numbers below zero can be measured by X which is the # of digits to the first sig digit
        'Ex: 0.0234567 has 2 digits to the first sig digit (0.02 has the first sig digit - we need to erase all other numbers after it as part of the accuracy)
        'NOTE: Use from the left of the string if the pre decimal is zero

        Try

            ' Whole numbers return 0 before Math.Log is reached.
            If NumberHasDecimal(dNumber) = False Then Return 0
            Return CInt(-Math.Floor(Math.Log(Math.Abs(dNumber)) / Math.Log(10)))    'Points to the first sig fig

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            ' Returning Nothing from an Integer function gives 0.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Amounts of at least one million are shown without decimals. Other amounts get exactly two
    ''' decimals, or two plus optional extra digits.
    ''' </summary>
    Public Function FormatCurrency(ByVal Number As Double, Optional ByVal AllowUpToNumDecimals As Integer = 2) As String
        'Format a number into currency formatting (# with cents, unless the amount is so large, then no decimals and a thousands separator)

        Try

            ' The call forces zero decimals and disables exponents. Because thousands separators
            ' are left on by default, large amounts are shown grouped.
            If Math.Abs(Number) >= 1000000 Then Return FormatNumbers(Number, 0.001, bAllowExponents:=False, iForceNumDigDec:=0)
            If AllowUpToNumDecimals > 2 Then
                ' Digits beyond two are optional. For example, AllowUpToNumDecimals = 4 builds
                ' "#,##0.00##", so 1.5 shows as "1.50" and 1.23456 shows as "1.2346".
                Dim strFormat As String = "#,##0.00" & StrDup(AllowUpToNumDecimals - 2, "#")
                FormatCurrency = Format(Number, strFormat)
            Else
                Return FormatNumbers(Number, 0.001, bAllowExponents:=False, iForceNumDigDec:=2)
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            ' On failure, the raw number is returned, converted implicitly to a string.
            Return Number
        End Try

    End Function

    Public Function FormatNumbersForXML(ByVal dNumber As Double, Optional ByVal dPerecntAccuracy As Double = 1) As String
        'Force the application of the format numbers with a dot as a decimal

        Try

            ' Positional arguments turn off thousands separators and exponents, keep
            ' accuracy-derived decimals (-1), and set bForceDecimalAsDot.
            Return FormatNumbers(dNumber, dPerecntAccuracy, False, False, -1, True)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' KeyAscii is the character code that a KeyPress caller passes, so only the Keys codes that
    ''' equal their key's character are compared: the codes of keys that type no character
    ''' (arrows, Home, End, Delete, number pad) equal those of punctuation and letters. Backspace,
    ''' Enter and Escape, and digits are accepted without checks. Only "e", "+", "-" and
    ''' decimal-symbol keys go on to the strict checks. Every other key is rejected.
    ''' </summary>
    Public Function IsTextInputNumeric(ByVal KeyAscii As Integer, ByVal Text As String, Optional ByVal bStrict As Boolean = True) As Boolean
        'Used in KeyPress events to limit a text box to numbers only.
        'KeyAscii = -1 when a copy or cut occured in the field - for these special keycodes, just exit the call
        'bStrict = True to limit 1 decimal point, 1 negative sign, 1 positive sign
        'bStrict = False to allow multiple

        Const KEY_C As Integer = 67
        ' Control, C, X and V codes may still be rejected, but they skip the beep. This lets copy,
        ' cut and paste shortcuts fail quietly, and the pasted text is validated separately.
        Const KEY_V As Integer = 86    'Paste occurs with a numeric check
        Const KEY_X As Integer = 88

        ' This reads the stored symbol, so DetermineLocaleNumberFormatting must have run first.
        Dim strLocaleDecimal As String = strLocale_Decimal
        Dim bIsValid As Boolean = True

        Try

            'KeyCode Ascii values to allow in a numeric filter condition
            'Skip allowing US OEM style keypad entry (their comma (.) which is the decimal point
            '='s and +'s can only be entered as SHIFT + keycode.
            If Not (KeyAscii = Keys.Enter Or KeyAscii = Keys.Escape) Then    'Enter and Escape keys
                If Not (KeyAscii = Keys.Back) Then    'Backspace is allowed
                    If Not (KeyAscii >= Keys.D0 And KeyAscii <= Keys.D9) Then    '0 to 9
                        'Special number key check
                        If KeyAscii = Asc("e") Or KeyAscii = Keys.E Then    'allow an e ONLY if it is not SHIFT-
                            ' In strict mode, a second exponent letter is refused when
                            ' either case is already present in the text.
                            If bStrict And (InStr(Text, "e") Or InStr(Text, "E")) Then bIsValid = False
                        ElseIf KeyAscii = Asc("-") Then    'E only, or start of the string
                            If bStrict And InStr(Text, "-") Then bIsValid = False
                        ElseIf KeyAscii = Asc("+") Then    'E only
                            If bStrict And InStr(Text, "+") Then bIsValid = False
                        ElseIf KeyAscii = Asc(strLocaleDecimal) Or KeyAscii = Asc(".") Then
                            ' The strict check looks only for the locale decimal in
                            ' the existing text, whichever decimal key was pressed.
                            If bStrict And InStr(Text, strLocaleDecimal) Then bIsValid = False
                        Else
                            bIsValid = False
                        End If
                    End If
                End If
            End If

            'Allow delete key for a negative condition AND keyascii = KEY_V (paste, which is filtered further)
            'This is for the paste condition, will pass through the entire text to make sure it is valid
            'Allow previous key to a numeric in both pasting and copy key events
            If bIsValid = False AndAlso Not ((KeyAscii = Keys.ControlKey) Or (KeyAscii = KEY_C Or KeyAscii = KEY_X Or KeyAscii = KEY_V)) Then Beep()

            ' A value of True means the caller should let the keystroke through.
            Return bIsValid

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try

    End Function

    Public Sub DetermineLocaleNumberFormatting()
        'Set module level variables to hold:
        '   strLocale_Decimal
        '   strLocale_Group
        'to local's current format for number formatting

        Try
            ' The sample "1000.1" is formatted with one decimal and grouping on. For example, in a
            ' US-style culture it gives "1,000.1". The decimal symbol is then the second-to-last
            ' character and the group symbol is the second character.
            Dim strNumber As String = FormatNumber(1000.1, 1, TriState.True, TriState.False, TriState.True)
            strLocale_Decimal = Mid(strNumber, Len(strNumber) - 1, 1)
            strLocale_Group = Mid(strNumber, 2, 1)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Only decimal symbols are swapped, so grouping symbols are left as they are. For example,
    ''' with a comma locale, "1.5" becomes "1,5" one way and "1,5" becomes "1.5" the other way.
    ''' </summary>
    Public Function ConvertNumberStringToFromCurrentLocale(ByVal strNumber As String, ByVal bToCurrentLocale As Boolean) As String
        'Convert a string that contains a number into its current local's string
        'OR
        'Convert a string that contains a numeric value back into a . style DECIMAL_POINT

        Try

            If bToCurrentLocale Then    'Convert a number string into the current locale
                ConvertNumberStringToFromCurrentLocale = strNumber.Replace(DECIMAL_POINT, strLocale_Decimal)
            Else    'Convert the string into a decimal point string
                ConvertNumberStringToFromCurrentLocale = strNumber.Replace(strLocale_Decimal, DECIMAL_POINT)
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return strNumber
        End Try

    End Function

    ''' <summary>
    ''' A foreign decimal symbol is first mapped to the locale's symbol, so that IsNumeric parses
    ''' the value under current culture rules.
    ''' </summary>
    Public Function IsNumericEx(ByVal objValue As Object, Optional ByVal strDecimal As String = "") As Boolean
        'Does the object contain a numeric value.
        'strDecimal = Pass in the decimal symbols used, or leave blank to allow the function to get the decimal symbol from the running locale

        Try

            Dim strObjectValue As String = objValue.ToString

            'Replace decimal symbols, if present
            If strDecimal <> "" AndAlso strDecimal <> strLocale_Decimal Then
                ' For example, with strDecimal "." and a comma locale, "2.5" becomes "2,5" before
                ' the check.
                strObjectValue = strObjectValue.Replace(strDecimal, strLocale_Decimal)
            End If

            'Check both Ifs, in a true to false index.  If both conditions are true, then the string is a numeric
            Return (IsNumeric(strObjectValue) = True AndAlso (Double.IsInfinity(CDbl(strObjectValue)) = False AndAlso Double.IsNaN(CDbl(strObjectValue)) = False))

        Catch ex As Exception
            ' Any exception, including one raised while converting the value to a string, is
            ' reported and treated as not numeric.
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try

    End Function

#End Region

#Region "Private Methods"

#End Region

End Module
