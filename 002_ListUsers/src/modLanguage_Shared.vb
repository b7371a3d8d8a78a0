Option Explicit On

Imports System.DirectoryServices.AccountManagement
Imports System.IO

''' <summary>
''' Turns the program's language setting into the values other code needs. A language picker is
''' filled from the columns of a language table whose captions carry a numeric Windows language id
''' after a four-character prefix; each id is filtered by IsLanguageOptionEnabled and named through
''' GetLangNameGivenLangId. The other functions map between a language id, its localized name, its
''' culture name and its two-letter ISO code. Every mapping falls back to English (1033, "en-US",
''' "en") for ids it does not list, so the supported set of German, French, Italian, Spanish,
''' Turkish, Simplified Chinese and Japanese must be kept the same in every Select Case here. Errors
''' are reported through ErrorHandler, and the function then returns a neutral value instead of
''' throwing.
''' </summary>
Module modLanguage_Shared

#Region "Fields"

#End Region


#Region "Methods"

    ''' <summary>
    ''' Rebuilds the list from scratch and then tries to select SelectLangId by its tag. With the
    ''' default of -1, the tag searched for is "-1", which is not one of the listed ids.
    ''' </summary>
    Friend Sub LoadLanguageListInCombo(ByRef cbList As ComboBox, Optional SelectLangId As Integer = -1)

        Try

            '*** Clear control combo list
            cbList.DataSource = Nothing
            ' DataSource is cleared first because a Windows Forms combo does not allow its Items
            ' to be changed while it is bound.
            cbList.Items.Clear()

            '*** Load language table
            Dim tblLangList As New DataTable


            Dim i As Integer
            ' Column 0 is skipped. From column 1 on, the caption text after its first four
            ' characters is parsed as the id, so "xxxx1036" yields 1036. A shorter or non-numeric
            ' caption throws into the handler, which leaves the combo cleared.
            For i = 1 To tblLang.Columns.Count - 1

                '*** Get language id
                Dim LangId As Long = CLng(tblLang.Columns.Item(i).Caption.Substring(4))

                '*** Check special build option
                If Not IsLanguageOptionEnabled(CInt(LangId)) Then Continue For

                '*** Add to table list
                AddToTableList(tblLangList, CStr(LangId), GetLangNameGivenLangId(CInt(LangId)), False)

            Next

            '*** Load item list from table
            LoadComboBoxListFromDataTable(tblLangList, "Id", "Name", cbList, -1, False, False, "", "", "")

            '*** Re-select last item in the list
            SetComboSelectedItemGivenTag(cbList, CStr(SelectLangId))

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub
    ''' <summary>
    ''' The display name is a localized message looked up by number. Every id not listed, including
    ''' 1033, gets the English entry.
    ''' </summary>
    Friend Function GetLangNameGivenLangId(LangId As Integer) As String

        Try

            Select Case LangId
                Case LANG_ID_GERMAN : Return GetMsg(4322, "", "", eGetMsgForceCase.None, -1, False) ' German
                Case LANG_ID_FRENCH : Return GetMsg(4323, "", "", eGetMsgForceCase.None, -1, False) ' French
                Case LANG_ID_ITALIAN : Return GetMsg(4324, "", "", eGetMsgForceCase.None, -1, False) ' Italian
                Case LANG_ID_SPANISH : Return GetMsg(4325, "", "", eGetMsgForceCase.None, -1, False) ' Spanish
                Case LANG_ID_TURKISH : Return GetMsg(4326, "", "", eGetMsgForceCase.None, -1, False) ' Turkish
                Case LANG_ID_CHINESE : Return GetMsg(4327, "", "", eGetMsgForceCase.None, -1, False) ' Chinese Simplified
                Case LANG_ID_JAPANESE : Return GetMsg(4328, "", "", eGetMsgForceCase.None, -1, False) ' Japanese
                Case Else : Return GetMsg(4321, "", "", eGetMsgForceCase.None, -1, False) ' English
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Corrects ProgramOptions.LangaugeID in place. Supported ids match an empty Case, fall out of
    ''' the Select and reach Exit Sub. Any other id jumps to SetDefault1033 and is overwritten with
    ''' 1033; for example, 1035 becomes 1033.
    ''' </summary>
    Friend Sub EnsureLanguageIdSupported()

        Try

            '*** This should not happen unless the user edits the options at a folder level (through explorer)
            '*** This can happen during the beta phase when installing and re-installing alpha/beta builds.

            '*** Only the supported languages keep their id, all others are reset to the default
            Select Case CInt(ProgramOptions.LangaugeID)
                Case LANG_ID_GERMAN ' German
                Case 1032 : GoTo SetDefault1033 ' "Ελληνικά"
                Case LANG_ID_ENGLISH ' English
                Case LANG_ID_SPANISH 'Spanish - Traditional Sort
                Case 1035 : GoTo SetDefault1033 'Finnish
                Case LANG_ID_FRENCH ' French
                Case 1037 : GoTo SetDefault1033 ' "עברית"
                Case 1038 : GoTo SetDefault1033 ' Magyar
                Case 1039 : GoTo SetDefault1033 ' "Íslenska"
                Case LANG_ID_ITALIAN 'Italian
                Case LANG_ID_JAPANESE 'Japanese
                Case LANG_ID_TURKISH ' Turkish
                Case LANG_ID_CHINESE 'Chinese
                ' Any id not named above, including negative or zero values, goes to the English
                ' default.
                Case Else : GoTo SetDefault1033
            End Select

            '*** All set
            Exit Sub
' Reached only by GoTo, because straight-line flow leaves through Exit Sub before this label.
SetDefault1033:
            '*** Set default 
            ProgramOptions.LangaugeID = LANG_ID_ENGLISH

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            ' An error while checking also resets the option to English.
            ProgramOptions.LangaugeID = LANG_ID_ENGLISH
        End Try

    End Sub
    ''' <summary>
    ''' -1 means use the current program option. Unlisted ids give "en-US", and an error gives an
    ''' empty string.
    ''' </summary>
    Friend Function GetCultureInfoString(Optional LanguageId As Long = -1) As String

        Try

            '*** Set culture information default value (that is used in Windows)
            Dim local_LanguageId As Long
            ' For example, a call with no argument and the option set to 1040 returns "it-IT".
            If LanguageId = -1 Then ' Use program value
                local_LanguageId = ProgramOptions.LangaugeID
            Else ' Use argument value
                local_LanguageId = LanguageId
            End If

            Select Case local_LanguageId
                Case LANG_ID_GERMAN : Return "de-DE" '' German
                Case LANG_ID_FRENCH : Return "fr-FR" '' French
                Case LANG_ID_ITALIAN : Return "it-IT" '' Italian
                Case LANG_ID_SPANISH : Return "es-ES" '' Spanish
                Case LANG_ID_TURKISH : Return "tr-TR" ' Turkish
                Case LANG_ID_CHINESE : Return "zh-CN" '' China "Simplified"
                Case LANG_ID_JAPANESE : Return "ja-JP" '' Japanese
                Case Else : Return "en-US" ' English
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Reads the id directly from the general options file instead of from ProgramOptions. A
    ''' missing file, or one that cannot be opened, leaves the value at 1033.
    ''' </summary>
    Friend Function GetLanguageId() As Long

        Try

            '*** Set default
            Dim LangageId As Long = LANG_ID_ENGLISH

            '*** Check if general setting file exists (new program install)
            If FileExists(ProgramFolders.ProgramOptions.GeneralPathAndFilename) Then

                '*** Get language id from the options file
                Dim fileContents As String = ""
                If OpenTextFile(ProgramFolders.ProgramOptions.GeneralPathAndFilename, fileContents, True) Then

                    ' The element name must keep the same spelling as the option field, or
                    ' existing files would not be matched. "1033" is also passed as the fallback
                    ' text for a missing element.
                    GetXmlValue(fileContents, "LangaugeID", LangageId, False, False, True, False, False, CStr(LANG_ID_ENGLISH))

                End If

            End If

            Return LangageId

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return LANG_ID_ENGLISH
        End Try

    End Function
    ''' <summary>
    ''' The code is lower-cased first, so "DE" and "de" both give 1031. Unknown codes give 1033. A
    ''' Nothing argument throws a NullReferenceException into the handler, which also returns 1033.
    ''' </summary>
    Friend Function GetLanguageIdGivenIsoAlpha2(IsoAlpha2 As String) As Integer
        'Microsoft Language Code Identifiers (LCID): https://msdn.microsoft.com/en-us/library/cc233982.aspx
        'Multilingual App Toolkit: https://msdn.microsoft.com/en-us/library/windows/apps/jj171567.aspx
        'ISO codes for languages: https://msdn.microsoft.com/en-us/library/ms533052

        Try

            '*** Set return value - useable if entry for isoAlpha2 used
            Select Case IsoAlpha2.ToLower()
                ' Each pair here is the exact reverse of GetLanguageIsoAlpha2GivenLangId below, so
                ' adding a language means editing both.
                Case "de" : Return LANG_ID_GERMAN
                Case "fr" : Return LANG_ID_FRENCH
                Case "it" : Return LANG_ID_ITALIAN
                Case "es" : Return LANG_ID_SPANISH
                Case "tr" : Return LANG_ID_TURKISH
                Case "zh" : Return LANG_ID_CHINESE
                Case "ja" : Return LANG_ID_JAPANESE
                Case Else : Return LANG_ID_ENGLISH
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return LANG_ID_ENGLISH
        End Try

    End Function
    ''' <summary>
    ''' 1033 and every unlisted id give "en", so the reverse lookup of "en" returns 1033 through its
    ''' default case.
    ''' </summary>
    Friend Function GetLanguageIsoAlpha2GivenLangId(LangId As Integer) As String

        Try

            Select Case LangId
                Case LANG_ID_GERMAN : Return "de"
                Case LANG_ID_FRENCH : Return "fr"
                Case LANG_ID_ITALIAN : Return "it"
                Case LANG_ID_SPANISH : Return "es"
                Case LANG_ID_TURKISH : Return "tr"
                Case LANG_ID_CHINESE : Return "zh"
                Case LANG_ID_JAPANESE : Return "ja"
                Case Else : Return "en"
            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return "en"
        End Try

    End Function
    ''' <summary>
    ''' The dictionary is keyed by id, and its values come from GetLanguageIsoAlpha2GivenLangId, so
    ''' the codes cannot drift from that mapping.
    ''' </summary>
    Friend Function GetDictionaryOfLanguageIdsAndIsoAlpha2() As Dictionary(Of Integer, String)

        '*** No need to include enabled languages
        Dim isoAlpha2Dictionary As New Dictionary(Of Integer, String)

        Try

            ' Add throws on a duplicate key, so each id may appear only once in this list.
            isoAlpha2Dictionary.Add(LANG_ID_ENGLISH, GetLanguageIsoAlpha2GivenLangId(LANG_ID_ENGLISH)) ' English (always enabled)
            isoAlpha2Dictionary.Add(LANG_ID_GERMAN, GetLanguageIsoAlpha2GivenLangId(LANG_ID_GERMAN)) ' German
            isoAlpha2Dictionary.Add(LANG_ID_FRENCH, GetLanguageIsoAlpha2GivenLangId(LANG_ID_FRENCH)) ' French
            isoAlpha2Dictionary.Add(LANG_ID_ITALIAN, GetLanguageIsoAlpha2GivenLangId(LANG_ID_ITALIAN)) ' Italian
            isoAlpha2Dictionary.Add(LANG_ID_SPANISH, GetLanguageIsoAlpha2GivenLangId(LANG_ID_SPANISH)) ' Spanish
            isoAlpha2Dictionary.Add(LANG_ID_TURKISH, GetLanguageIsoAlpha2GivenLangId(LANG_ID_TURKISH)) ' Turkish
            isoAlpha2Dictionary.Add(LANG_ID_CHINESE, GetLanguageIsoAlpha2GivenLangId(LANG_ID_CHINESE)) ' Chinese - China (simplified)
            isoAlpha2Dictionary.Add(LANG_ID_JAPANESE, GetLanguageIsoAlpha2GivenLangId(LANG_ID_JAPANESE)) ' Japanese

            Return isoAlpha2Dictionary

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            ' If anything fails, the partly filled dictionary is discarded and an empty one is
            ' returned.
            Return New Dictionary(Of Integer, String)
        End Try

    End Function

#End Region

End Module
