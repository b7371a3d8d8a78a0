''' <summary>
''' Pairs a display text with a separate tag string, so a list control can show one value while code
''' reads back the other.
''' </summary>
Public Class clsComboItem

    Private m_ItemDisplay As String
    Private m_ItemTag As String

    ''' <summary>
    ''' Both values go through the property setters, which store the strings exactly as given.
    ''' </summary>
    Public Sub New(DisplayItem As String, TagItem As String)

        ItemDisplay = DisplayItem
        ItemTag = TagItem

    End Sub

    Public Property ItemDisplay As String
        Get
            ItemDisplay = m_ItemDisplay
        End Get
        Set(value As String)
            m_ItemDisplay = value
        End Set
    End Property

    Public Property ItemTag As String
        Get
            ItemTag = m_ItemTag
        End Get
        Set(value As String)
            m_ItemTag = value
        End Set
    End Property

End Class
