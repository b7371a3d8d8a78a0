Imports Microsoft.VisualBasic
''' <summary>
''' Dim fields are Public: the numbers default to 0 and the strings to Nothing until they are
''' filled.
''' </summary>
Public Structure stVersion
    Dim Major As Integer
    Dim Minor As Integer
    Dim Revision As Integer
    Dim Build As Integer
    Dim ReleaseDate As String
    Dim VersionDisplay As String
End Structure
