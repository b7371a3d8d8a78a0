''' <summary>
''' Value type: assigning it or passing it by value copies all six fields, so edits made to a copy
''' are not seen elsewhere.
''' </summary>
Public Structure stVersion
    Dim Major As Integer
    Dim Minor As Integer
    Dim Revision As Integer
    Dim Build As Integer
    Dim ReleaseDate As String 'Must be populated using a constant in order to be included in the build
    Dim VersionDisplay As String 'Must be populated using a constant in order to be included in the build
End Structure
