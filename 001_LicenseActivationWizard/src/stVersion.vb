''' <summary>
''' Keeps the four version parts as numbers, with the release date and the display text held
''' separately as strings.
''' </summary>
Public Structure stVersion
    Public Major As Integer
    Public Minor As Integer
    Public Revision As Integer
    Public Build As Integer
    Public ReleaseDate As String
    Public VersionDisplay As String
End Structure
