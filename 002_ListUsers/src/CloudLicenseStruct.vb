Imports System.Collections.Generic
Imports Microsoft.VisualBasic
''' <summary>
''' Dim fields in a Structure are Public, and in a new value lstUserGroupActiveUsers is Nothing
''' until a List is assigned to it.
''' </summary>
Public Structure stCloudLicense
    Dim ActiveUsers As Integer
    Dim FreeUsers As Integer
    Dim UserName As String
    Dim UserGroup As String
    Dim lstUserGroupActiveUsers As List(Of String)
    Dim bIsAdmin As Boolean
    Dim bListUsers As Boolean
    Dim LicenseParams As stCloudLicenseParams
End Structure
''' <summary>
''' Copying an stCloudLicense copies this nested structure by value, while the List in
''' lstUserGroupActiveUsers stays shared by reference.
''' </summary>
Public Structure stCloudLicenseParams
    Dim ParamsXml As String
    Dim Company As String
    Dim MaxUsers As Integer
    Dim FeatureSetId As String
    Dim PrintLogoImage As String
    Dim OptimizerPro As Boolean
    Dim ExpiresDate As Double
End Structure
