Module modLanguage_Shared

    ' The eight languages of the language table: their ids (the table's column "Lang" & id) and
    ' their lower-case ISO 639-1 codes.
    Public Const LANGUAGE_ID_EN_US_ENGLISH As Integer = 1033
    Public Const LANGUAGE_ID_DE_DE_GERMAN As Integer = 1031
    Public Const LANGUAGE_ID_FR_FR_FRENCH As Integer = 1036
    Public Const LANGUAGE_ID_IT_IT_ITALIAN As Integer = 1040
    Public Const LANGUAGE_ID_ES_ES_SPANISH As Integer = 1034
    Public Const LANGUAGE_ID_TR_TR_TURKISH As Integer = 1055
    Public Const LANGUAGE_ID_ZH_CN_CHINESE As Integer = 2052
    Public Const LANGUAGE_ID_JA_JP_JAPANESE As Integer = 1041

    Public Const ISO_ALPHA2_ENGLISH As String = "en"
    Public Const ISO_ALPHA2_GERMAN As String = "de"
    Public Const ISO_ALPHA2_FRENCH As String = "fr"
    Public Const ISO_ALPHA2_ITALIAN As String = "it"
    Public Const ISO_ALPHA2_SPANISH As String = "es"
    Public Const ISO_ALPHA2_TURKISH As String = "tr"
    Public Const ISO_ALPHA2_CHINESE As String = "zh"
    Public Const ISO_ALPHA2_JAPANESE As String = "ja"

    ''' <summary>
    ''' Rebuilds cbList from scratch. It clears any bound source and items, collects every enabled
    ''' language found in the tblLang column captions into a new DataTable, binds it with Id as the
    ''' value and Name as the display text, and then selects the entry whose tag equals
    ''' SelectLangId. Any exception goes to ErrorHandler and leaves the combo in whatever state it
    ''' had reached.
    ''' </summary>
    Public Sub LoadLanguageListInCombo(ByRef cbList As ComboBox, Optional SelectLangId As Integer = -1)

        Try

            ' The DataSource is released before Items.Clear, because a bound ComboBox does not
            ' allow its items to be changed directly.
            cbList.DataSource = Nothing
            cbList.Items.Clear()

            ' Build table of languages with selected option
            Dim tbl As DataTable = New DataTable

            ' Start at 1, because column 0 contains the table line numbers
            For iCol = 1 To tblLang.Columns.Count - 1
                ' Captions carry a four-character prefix before the numeric id, so Substring(4)
                ' keeps only the id part. A caption shorter than four characters, or a remainder
                ' that is not numeric, throws and lands in the Catch.
                Dim lngLangId As Long = tblLang.Columns(iCol).Caption.Substring(4)
                ' Disabled languages are skipped, so the list holds only ids that are both present
                ' in tblLang and enabled, each paired with the name from GetLangNameGivenLangId.
                If IsLanguageOptionEnabled(lngLangId) Then AddToTableList(tbl, lngLangId, GetLangNameGivenLangId(lngLangId), False)
            Next

            LoadComboBoxListFromDataTable(tbl, "Id", "Name", cbList, -1, False, False, "", "", "")

            ' Selection is made by tag after binding, so it only succeeds when SelectLangId
            ' matches one of the Id values just loaded.
            SetComboSelectedItemGivenTag(cbList, SelectLangId)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Maps a numeric language id to its display text through GetMsg. Every id not in the seven
    ''' listed cases falls to message 4321, and "" is returned only when an exception occurs.
    ''' </summary>
    Public Function GetLangNameGivenLangId(LangId As Integer) As String

        Try

            ' For example, 1040 returns GetMsg(4324, ...) and 1033 falls to Case Else, returning
            ' GetMsg(4321, ...).
            Select Case LangId
                Case LANGUAGE_ID_DE_DE_GERMAN
                    Return GetMsg(4322, "", "", eGetMsgForceCase.None, -1, False)
                Case LANGUAGE_ID_FR_FR_FRENCH
                    Return GetMsg(4323, "", "", eGetMsgForceCase.None, -1, False)
                Case LANGUAGE_ID_IT_IT_ITALIAN
                    Return GetMsg(4324, "", "", eGetMsgForceCase.None, -1, False)
                Case LANGUAGE_ID_ES_ES_SPANISH
                    Return GetMsg(4325, "", "", eGetMsgForceCase.None, -1, False)
                Case LANGUAGE_ID_TR_TR_TURKISH
                    Return GetMsg(4326, "", "", eGetMsgForceCase.None, -1, False)
                Case LANGUAGE_ID_ZH_CN_CHINESE
                    Return GetMsg(4327, "", "", eGetMsgForceCase.None, -1, False)
                Case LANGUAGE_ID_JA_JP_JAPANESE
                    Return GetMsg(4328, "", "", eGetMsgForceCase.None, -1, False)
                Case Else
                    Return GetMsg(4321, "", "", eGetMsgForceCase.None, -1, False)
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Normalises ProgramOptions.LangaugeID in place. The eight listed ids pass through unchanged;
    ''' any other value, including 0, is replaced with the English id.
    ''' </summary>
    Public Sub EnsureLanguageIdSupported()

        Try

            Select Case ProgramOptions.LangaugeID
                ' The empty case body keeps a matching id exactly as it is.
                Case LANGUAGE_ID_DE_DE_GERMAN, LANGUAGE_ID_EN_US_ENGLISH, LANGUAGE_ID_FR_FR_FRENCH, LANGUAGE_ID_IT_IT_ITALIAN, LANGUAGE_ID_ES_ES_SPANISH, LANGUAGE_ID_TR_TR_TURKISH, LANGUAGE_ID_ZH_CN_CHINESE, LANGUAGE_ID_JA_JP_JAPANESE
                Case Else
                    ProgramOptions.LangaugeID = LANGUAGE_ID_EN_US_ENGLISH
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            ' Even on failure the id is forced to English, so later lookups still get a supported
            ' value.
            ProgramOptions.LangaugeID = LANGUAGE_ID_EN_US_ENGLISH
        End Try

    End Sub

    ''' <summary>
    ''' Returns the culture name for LanguageId, or for ProgramOptions.LangaugeID when the argument
    ''' is left at -1. Unknown ids give "en-US", and only an exception gives "".
    ''' </summary>
    Public Function GetCultureInfoString(Optional LanguageId As Long = -1) As String

        ' NOTE: This should match the language options in frmLanguage and array varCultureInfo in .../Resources_Ini directory.

        Try

            Dim LangId As Long

            ' -1 is the sentinel for using the current program option, so it can never be looked
            ' up as an explicit id.
            If LanguageId = -1 Then
                LangId = ProgramOptions.LangaugeID
            Else
                LangId = LanguageId
            End If

            ' For example, passing the French constant returns "fr-FR", while passing 0 returns
            ' "en-US".
            Select Case LangId
                Case LANGUAGE_ID_DE_DE_GERMAN : Return "de-DE"
                Case LANGUAGE_ID_FR_FR_FRENCH : Return "fr-FR"
                Case LANGUAGE_ID_IT_IT_ITALIAN : Return "it-IT"
                Case LANGUAGE_ID_ES_ES_SPANISH : Return "es-ES"
                Case LANGUAGE_ID_TR_TR_TURKISH : Return "tr-TR"
                Case LANGUAGE_ID_ZH_CN_CHINESE : Return "zh-CN"
                Case LANGUAGE_ID_JA_JP_JAPANESE : Return "ja-JP"
                Case Else : Return "en-US"
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Reads the saved language id from the general options file on disk rather than from
    ''' ProgramOptions. A missing file, a file that cannot be opened or any exception all give the
    ''' English id.
    ''' </summary>
    Public Function GetLanguageId() As Long

        Try

            Dim lngLangId As Long = LANGUAGE_ID_EN_US_ENGLISH

            If FileExists(ProgramFolders.ProgramOptions.GeneralPathAndFilename) Then
                Dim strVal As String = ""
                ' The whole file is read into strVal, and GetXmlValue fills lngLangId from the
                ' LangaugeID element, with English as its default. The element name must match the
                ' saved file's spelling exactly.
                If OpenTextFile(ProgramFolders.ProgramOptions.GeneralPathAndFilename, strVal, True) Then GetXmlValue(strVal, "LangaugeID", lngLangId, False, False, True, False, False, LANGUAGE_ID_EN_US_ENGLISH)
            End If

            Return lngLangId

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return LANGUAGE_ID_EN_US_ENGLISH
        End Try

    End Function

    ''' <summary>
    ''' Maps a two-letter code to a language id, the reverse of GetLanguageIsoAlpha2GivenLangId. The
    ''' input is lower-cased first, so matches rely on the ISO_ALPHA2 constants being lower-case.
    ''' Any unknown code, and a Nothing argument (which throws on ToLower), yields the English id.
    ''' </summary>
    Public Function GetLanguageIdGivenIsoAlpha2(IsoAlpha2 As String) As Integer

        Try

            Select Case IsoAlpha2.ToLower
                Case ISO_ALPHA2_GERMAN : Return LANGUAGE_ID_DE_DE_GERMAN
                Case ISO_ALPHA2_FRENCH : Return LANGUAGE_ID_FR_FR_FRENCH
                Case ISO_ALPHA2_ITALIAN : Return LANGUAGE_ID_IT_IT_ITALIAN
                Case ISO_ALPHA2_SPANISH : Return LANGUAGE_ID_ES_ES_SPANISH
                Case ISO_ALPHA2_TURKISH : Return LANGUAGE_ID_TR_TR_TURKISH
                Case ISO_ALPHA2_CHINESE : Return LANGUAGE_ID_ZH_CN_CHINESE
                Case ISO_ALPHA2_JAPANESE : Return LANGUAGE_ID_JA_JP_JAPANESE
                Case Else : Return LANGUAGE_ID_EN_US_ENGLISH
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return LANGUAGE_ID_EN_US_ENGLISH
        End Try

    End Function

    ''' <summary>
    ''' Maps an id to its two-letter code, with the English code as the fallback for every id not
    ''' listed.
    ''' </summary>
    Public Function GetLanguageIsoAlpha2GivenLangId(LangId As Integer) As String

        Try

            Select Case LangId
                Case LANGUAGE_ID_DE_DE_GERMAN : Return ISO_ALPHA2_GERMAN
                Case LANGUAGE_ID_FR_FR_FRENCH : Return ISO_ALPHA2_FRENCH
                Case LANGUAGE_ID_IT_IT_ITALIAN : Return ISO_ALPHA2_ITALIAN
                Case LANGUAGE_ID_ES_ES_SPANISH : Return ISO_ALPHA2_SPANISH
                Case LANGUAGE_ID_TR_TR_TURKISH : Return ISO_ALPHA2_TURKISH
                Case LANGUAGE_ID_ZH_CN_CHINESE : Return ISO_ALPHA2_CHINESE
                Case LANGUAGE_ID_JA_JP_JAPANESE : Return ISO_ALPHA2_JAPANESE
                Case Else : Return ISO_ALPHA2_ENGLISH
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ISO_ALPHA2_ENGLISH
        End Try

    End Function

    ''' <summary>
    ''' Builds a map of the eight supported ids to their codes, English first. Dictionary.Add throws
    ''' on a duplicate key, so if two LANGUAGE_ID constants shared a value the Catch would return an
    ''' empty dictionary rather than a partial one.
    ''' </summary>
    Public Function GetDictionaryOfLanguageIdsAndIsoAlpha2() As Dictionary(Of Integer, String)

        Dim dictLangs As New Dictionary(Of Integer, String)

        Try

            dictLangs.Add(LANGUAGE_ID_EN_US_ENGLISH, GetLanguageIsoAlpha2GivenLangId(LANGUAGE_ID_EN_US_ENGLISH))
            dictLangs.Add(LANGUAGE_ID_DE_DE_GERMAN, GetLanguageIsoAlpha2GivenLangId(LANGUAGE_ID_DE_DE_GERMAN))
            dictLangs.Add(LANGUAGE_ID_FR_FR_FRENCH, GetLanguageIsoAlpha2GivenLangId(LANGUAGE_ID_FR_FR_FRENCH))
            dictLangs.Add(LANGUAGE_ID_IT_IT_ITALIAN, GetLanguageIsoAlpha2GivenLangId(LANGUAGE_ID_IT_IT_ITALIAN))
            dictLangs.Add(LANGUAGE_ID_ES_ES_SPANISH, GetLanguageIsoAlpha2GivenLangId(LANGUAGE_ID_ES_ES_SPANISH))
            dictLangs.Add(LANGUAGE_ID_TR_TR_TURKISH, GetLanguageIsoAlpha2GivenLangId(LANGUAGE_ID_TR_TR_TURKISH))
            dictLangs.Add(LANGUAGE_ID_ZH_CN_CHINESE, GetLanguageIsoAlpha2GivenLangId(LANGUAGE_ID_ZH_CN_CHINESE))
            dictLangs.Add(LANGUAGE_ID_JA_JP_JAPANESE, GetLanguageIsoAlpha2GivenLangId(LANGUAGE_ID_JA_JP_JAPANESE))

            Return dictLangs

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return New Dictionary(Of Integer, String)
        End Try

    End Function

End Module
