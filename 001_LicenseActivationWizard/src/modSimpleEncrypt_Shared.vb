' Converts text to Base64 of its UTF-8 bytes and back again, so SimpleDecrypt(SimpleEncrypt(s))
' returns s. Both functions return an empty string for empty input. On any exception they report
' through ErrorHandler and also return an empty string.
Imports System.Text

Module modSimpleEncrypt_Shared
    'Purpose:   This function will encrypt
    '           a string into a different string

    'Inputs:    strTextToBeEncrypted

    'Outputs:   the encoded string

    'Calls:        None

    '*************************************************************************
    Public Function SimpleEncrypt(strTextToBeEncrypted As String) As String
        Try
            ' Empty input returns early, so an empty result can come from empty input or from a
            ' caught failure.
            If strTextToBeEncrypted = "" Then
                SimpleEncrypt = ""
                Exit Function
            End If

            ' Example: "hi" gives the bytes 0x68 0x69, which encode to "aGk=".
            SimpleEncrypt = Convert.ToBase64String(
                            Encoding.UTF8.GetBytes(strTextToBeEncrypted))
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            SimpleEncrypt = ""
        End Try
    End Function
    '*************************************************************************
    'Purpose:   This function will decrypt
    '           a string into a different string

    'Inputs:    strStringToBeDecrypted

    'Outputs:   the decoded string

    'Calls:        None

    '*************************************************************************
    Public Function SimpleDecrypt(strStringToBeDecrypted As String) As String
        Try
            If strStringToBeDecrypted = "" Then
                SimpleDecrypt = ""
                Exit Function
            End If

            Dim bEncodedByteAry() As Byte

            Dim iTotalByteCount As Integer
            Dim maData() As Char
            Dim decoder As Decoder
            Dim utf8 As New System.Text.UTF8Encoding()

            decoder = utf8.GetDecoder()

            ' Input that is not valid Base64 throws here and ends in the Catch, which returns an
            ' empty string.
            bEncodedByteAry = Convert.FromBase64String(strStringToBeDecrypted)
            ' One is subtracted because ReDim takes an upper bound, not a length: "aGk=" decodes
            ' to 2 chars, so ReDim maData(1) makes exactly two slots.
            iTotalByteCount = decoder.GetCharCount(bEncodedByteAry, 0,
                   bEncodedByteAry.Length) - 1

            ReDim maData(iTotalByteCount)
            decoder.GetChars(bEncodedByteAry, 0, bEncodedByteAry.Length,
                             maData, 0)

            Return New String(maData)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            SimpleDecrypt = ""
        End Try
    End Function
End Module
