''' <summary>
''' The countries offered in a contact-details country list. A country is known by its ISO 3166-1
''' numeric code, the id kept with the contact details; its name in each language is the language
''' table's text COUNTRY_MSG_ID_BASE + id, so Germany (276) is GetMsg(30276).
''' </summary>
Module modCountries_Shared

    Private Const COUNTRY_MSG_ID_BASE As Integer = 30000

    Private ReadOnly CountryIds() As Integer = {4, 8, 10, 12, 16, 20, 24, 28, 31, 32, 36, 40, 44, 48, 50, 51, 52, 56, 60, 64,
                                                   68, 70, 72, 74, 76, 84, 86, 90, 92, 96, 100, 104, 108, 112, 116, 120, 124, 132, 136, 140,
                                                   144, 148, 152, 156, 158, 162, 166, 170, 174, 175, 178, 180, 184, 188, 191, 192, 196, 203, 204, 208,
                                                   212, 214, 218, 222, 226, 231, 232, 233, 234, 238, 239, 242, 246, 248, 250, 254, 258, 260, 262, 266,
                                                   268, 270, 275, 276, 288, 292, 296, 300, 304, 308, 312, 316, 320, 324, 328, 332, 334, 336, 340, 344,
                                                   348, 352, 356, 360, 364, 368, 372, 376, 380, 384, 388, 392, 398, 400, 404, 408, 410, 414, 417, 418,
                                                   422, 426, 428, 430, 434, 438, 440, 442, 446, 450, 454, 458, 462, 466, 470, 474, 478, 480, 484, 492,
                                                   496, 498, 499, 500, 504, 508, 512, 516, 520, 524, 528, 531, 533, 534, 535, 540, 548, 554, 558, 562,
                                                   566, 570, 574, 578, 580, 581, 583, 584, 585, 586, 591, 598, 600, 604, 608, 612, 616, 620, 624, 626,
                                                   630, 634, 638, 642, 643, 646, 652, 654, 659, 660, 662, 663, 666, 670, 674, 678, 682, 686, 688, 690,
                                                   694, 702, 703, 704, 705, 706, 710, 716, 724, 728, 729, 732, 740, 744, 748, 752, 756, 760, 762, 764,
                                                   768, 772, 776, 780, 784, 788, 792, 795, 796, 798, 800, 804, 807, 818, 826, 831, 832, 833, 834, 840,
                                                   850, 854, 858, 860, 862, 876, 882, 887, 894}

    ''' <summary>
    ''' Fills cbList with every country named in language LangId, each item tagged with its
    ''' country id, and selects SelId when it is one of them.
    ''' </summary>
    Public Sub LoadCountriesListInComboBox(ByRef cbList As ComboBox, LangId As Integer, Optional SelId As Integer = -1, Optional bSort As Boolean = True, Optional bIncludeFirstBlank As Boolean = False, Optional bUpperCase As Boolean = False)
        Try
            Dim tbl As DataTable = New DataTable
            For Each CountryId As Integer In CountryIds
                AddToTableList(tbl, CStr(CountryId), GetCountryNameGivenId(CountryId, LangId, bUpperCase, False), False)
            Next
            LoadComboBoxListFromDataTable(tbl, "Id", "Name", cbList, SelId, bIncludeFirstBlank, bSort, "", "", "")
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' The country's name in language LangId (-1: the program's language); "" for an id that is no
    ''' country, such as the "0" of an empty list selection.
    ''' </summary>
    Public Function GetCountryNameGivenId(CountryId As Integer, LangId As Integer, Optional bUpperCase As Boolean = False, Optional bAddedExtraAmpersandForMnumonic As Boolean = False) As String
        Try
            If Array.IndexOf(CountryIds, CountryId) < 0 Then Return ""
            Return GetMsg(COUNTRY_MSG_ID_BASE + CountryId, "", "", If(bUpperCase, eGetMsgForceCase.UpperCase, eGetMsgForceCase.None), LangId, bAddedExtraAmpersandForMnumonic)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

End Module
