Imports Microsoft.Win32

''' <summary>
''' Fills the salutation and role combo boxes and converts between role enum values, localized role
''' names and the message ids behind them. It also checks that the contact details saved under the
''' current user's registry are filled in, and screens e-mail address format. Role text always comes
''' from GetMsg using a message id from GetRoleMsgIdGivenTypeId, so the enum, the id table and the
''' ids loaded into the combo box must stay in step. Errors are reported through ErrorHandler and a
''' default is returned instead. IsValidEmailFormat is the exception: it returns False without
''' reporting anything.
''' </summary>
Module modUserContact_Shared
    ''' <summary>
    ''' The numeric values are the role ids put into the combo box. Other is 0 and the rest follow
    ''' in declaration order from 1 to 7, so inserting or reordering members shifts every later id.
    ''' </summary>
    Enum eRoleType
        Other = 0
        Education
        Electrical
        Mechanical
        Mechatronics
        Training
        Sales
        Software
    End Enum
    '***************************************************************************************
    'Procedure: 	 LoadSalutationsList()
    'Purpose:	 
    '
    'Inputs:	cb
    '
    'Outputs:	  
    '
    Public Sub LoadSalutationsList(ByRef cb As ComboBox)
        Try
            With cb.Items
                ' Clearing first lets the routine run again on the same box without duplicating
                ' entries. These entries are fixed text and are not localized through GetMsg.
                .Clear()
                .Add("Mr.")
                .Add("Ms.")
                .Add("Mrs.")
                .Add("Dr.")
                .Add("Prof.")
                .Add("Herr")
                .Add("Frau")
            End With
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    '***************************************************************************************
    'Procedure: 	 LoadRolesList()
    'Purpose:	 
    '
    'Inputs:	cb
    '
    'Outputs:	  
    '
    Public Sub LoadRolesList(ByRef cb As ComboBox, Optional bIncludeOther As Boolean = False)
        Try
            Dim tblRoles As New DataTable

            With cb
                ' The data source is dropped before Items.Clear because WinForms does not allow
                ' Items to be changed while a data source is bound, so a second call would throw.
                .DataSource = Nothing
                .Items.Clear()

                ' Note that these must correspond to the the list enumerated in eRoleType
                If bIncludeOther Then
                    ' Other, with id 0, is added only on request, so by default only the specific
                    ' roles are offered.
                    AddToTableList(tblRoles, CStr(eRoleType.Other), GetRoleNameGivenId(eRoleType.Other), False)
                End If
                ' The Id text is the eRoleType integer, for example "3" for Mechanical, so a
                ' selected value converts straight back to the enum.
                AddToTableList(tblRoles, CStr(eRoleType.Education), GetRoleNameGivenId(eRoleType.Education), False)
                AddToTableList(tblRoles, CStr(eRoleType.Electrical), GetRoleNameGivenId(eRoleType.Electrical), False)
                AddToTableList(tblRoles, CStr(eRoleType.Mechanical), GetRoleNameGivenId(eRoleType.Mechanical), False)
                AddToTableList(tblRoles, CStr(eRoleType.Mechatronics), GetRoleNameGivenId(eRoleType.Mechatronics), False)
                AddToTableList(tblRoles, CStr(eRoleType.Training), GetRoleNameGivenId(eRoleType.Training), False)
                AddToTableList(tblRoles, CStr(eRoleType.Sales), GetRoleNameGivenId(eRoleType.Sales), False)
                AddToTableList(tblRoles, CStr(eRoleType.Software), GetRoleNameGivenId(eRoleType.Software), False)

                ' The column names "Id" and "Name" must match the columns AddToTableList creates
                ' in tblRoles.
                LoadComboBoxListFromDataTable(tblRoles, "Id", "Name", cb, -1, False, False, "", "", "")
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    '***************************************************************************************
    'Procedure: 	 GetRoleNameGivenId()
    'Purpose:	 
    '
    'Inputs:	RoleTYpe
    '           LanguageId     - set to -1 if it is not important that your lang be correct.
    '                            For example is you are going to save this role to the db in
    '                            English!
    'Outputs:	  
    '
    Public Function GetRoleNameGivenId(RoleType As eRoleType, Optional LanguageId As Integer = -1) As String
        Try
            ' The text comes from the message table, so the result depends on LanguageId. Any
            ' error yields an empty string instead of a name.
            Return GetMsg(GetRoleMsgIdGivenTypeId(RoleType), "", "", eGetMsgForceCase.None, LanguageId, False)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function
    '***************************************************************************************
    'Procedure: 	 GetRoleMsgIdGivenTypeId()
    'Purpose:	 
    '
    'Inputs:	TypeId 
    '
    'Outputs:	  
    '
    Public Function GetRoleMsgIdGivenTypeId(TypeId As eRoleType) As String
        Try
            ' Each role maps to a fixed message id. Other, and any value outside the enum, falls
            ' to the Else id, which is also the error fallback. The function is declared As
            ' String, so each number is returned as its decimal text.
            Select Case TypeId
                Case eRoleType.Education
                    Return 2722
                Case eRoleType.Electrical
                    Return 2723
                Case eRoleType.Mechanical
                    Return 2724
                Case eRoleType.Mechatronics
                    Return 2725
                Case eRoleType.Training
                    Return 2726
                Case eRoleType.Sales
                    Return 2727
                Case eRoleType.Software
                    Return 2728
                Case Else   ' Not specified
                    Return 2163
            End Select
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return 2163
        End Try
    End Function
    '***************************************************************************************
    'Procedure: 	 GetRoleIdGivenNameAndLangId()
    'Purpose:	 This is a temporary routine just to unburden the db
    '
    'Inputs:	Name - In CURRENT Language
    '           LangId - Language of Name
    '
    'Outputs:	  
    '
    Public Function GetRoleIdGivenNameAndLangId(Name As String, LangId As Long) As Integer
        Try
            ' Roles are tried in declaration order, Other first, and the first whose text in
            ' LangId equals Name exactly is returned, so case and spacing must match. If nothing
            ' matches, the loop ends without a Return, so VB yields the Integer default 0, the
            ' same id as Other.
            Dim values As Array = System.Enum.GetValues(GetType(eRoleType))
            If values IsNot Nothing Then
                For Each intId As Integer In values
                    ' intId is passed where an eRoleType is expected, relying on the implicit
                    ' Integer-to-enum conversion.
                    If GetMsg(GetRoleMsgIdGivenTypeId(intId), "", "", eGetMsgForceCase.None, LangId, False) = Name Then
                        Return intId
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return 0
        End Try
    End Function
    '***************************************************************************************
    'Procedure:     UserLicenseContactInfoIncomplete()
    'Purpose:       Cycles through the Contact to see if all info has been entered.
    '               Typically I only check to see if the fields which
    '               all other versions of SERVOsoft (except the Trial) does not have the
    '               Contact Info (the Trial version does) 
    Public Function UserLicenseContactInfoIncomplete() As Boolean
        Try
            ' All four values must be non-empty for the details to count as complete. AndAlso
            ' stops at the first empty one: for example, Salutation "Dr." with an empty FirstName
            ' returns True without reading LastName or Email. A missing value comes back as the
            ' default "", which counts as empty.
            If ReadRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "Salutation", "") <> "" AndAlso
                        ReadRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "FirstName", "") <> "" AndAlso
                        ReadRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "LastName", "") <> "" AndAlso
                        ReadRegistry(RegistryHive.CurrentUser, DEFAULT_REG_PATH & "Contact\", "Email", "") <> "" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ' A failed registry read is treated as incomplete rather than complete.
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return True
        End Try
    End Function
    '***************************************************************************************
    'Procedure:         IsValidEmailFormat()
    'Purpose:           Determines if the format of an email is in the format "@domain"
    '
    'Inputs:            emailAddress
    '
    'Outputs:           True if proper format
    Public Function IsValidEmailFormat(emailAddress As String) As Boolean
        Try
            Dim atPos As Integer = emailAddress.IndexOf("@")
            Dim dotPos As Integer = emailAddress.LastIndexOf(".")
            If atPos > 0 AndAlso dotPos > 0 AndAlso dotPos > atPos Then
                ' MailAddress throws FormatException for text it cannot parse, and the Catch turns
                ' that into False. The object is created only for that check.
                Dim m As New System.Net.Mail.MailAddress(emailAddress)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any exception, including a Nothing address failing on IndexOf, means not valid, and
            ' no error is shown.
            Return False
        End Try
    End Function
End Module
