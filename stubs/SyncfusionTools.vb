' Stand-in for the third-party Windows Forms tools library (tab control, image check box, tool bar,
' date picker), built on the Windows Forms counterparts with the members that the programs use.

Imports System.ComponentModel

Namespace Syncfusion.Windows.Forms.Tools

    ''' <summary>The 2D tab renderer; only its type is handed to TabControlAdv.TabStyle.</summary>
    Public Class TabRenderer2D
    End Class

    ''' <summary>A tab page with the extra members of the third-party page.</summary>
    Public Class TabPageAdv
        Inherits TabPage

        Public Property Image As Image
        Public Property ImageSize As Size = New Size(16, 16)
        Public Property ShowCloseButton As Boolean
        Public Property ThemesEnabled As Boolean
        Public Property TabVisible As Boolean = True
        Public Property TabFont As Font
    End Class

    ''' <summary>The pages of a TabControlAdv, typed as TabPageAdv.</summary>
    Public Class TabPageAdvCollection
        Implements IEnumerable

        Private ReadOnly m_Pages As TabControl.TabPageCollection

        Public Sub New(pages As TabControl.TabPageCollection)
            m_Pages = pages
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As TabPageAdv
            Get
                Return DirectCast(m_Pages(index), TabPageAdv)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Pages.Count
            End Get
        End Property

        Public Function IndexOf(page As TabPageAdv) As Integer
            Return m_Pages.IndexOf(page)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Pages.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' A TabControl whose strip disappears when ItemSize is set to a zero height (how the wizards hide
    ''' their tabs and move between pages in code).
    ''' </summary>
    Public Class TabControlAdv
        Inherits TabControl
        Implements ISupportInitialize

        Public Property BeforeTouchSize As Size
        Public Property BorderStyle As BorderStyle
        Public Property FocusOnTabClick As Boolean = True
        Public Property ShowScroll As Boolean = True
        Public Property TabStyle As Type
        Public Property ActiveTabFont As Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        Public Shadows Property Padding As Point = New Point(6, 3)

        Public Shadows ReadOnly Property TabPages As TabPageAdvCollection
            Get
                Return New TabPageAdvCollection(MyBase.TabPages)
            End Get
        End Property

        Public Shadows Property ItemSize As Size
            Get
                Return MyBase.ItemSize
            End Get
            Set(value As Size)
                If value.Height <= 0 Then
                    ' No strip: flat buttons of one pixel take no room above the pages.
                    Appearance = TabAppearance.FlatButtons
                    MyBase.SizeMode = TabSizeMode.Fixed
                    MyBase.ItemSize = New Size(0, 1)
                ElseIf value.Width > 0 Then
                    MyBase.ItemSize = value
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                If Appearance = TabAppearance.FlatButtons AndAlso MyBase.ItemSize.Height <= 1 Then Return ClientRectangle
                Return MyBase.DisplayRectangle
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A check box that, with ImageCheckBox, is drawn as one of its images: CheckedImage or
    ''' UncheckedImage, or their mouse-over forms while the pointer is over it.
    ''' </summary>
    Public Class CheckBoxAdv
        Inherits CheckBox
        Implements ISupportInitialize

        Private m_MouseOver As Boolean

        Public Property BeforeTouchSize As Size
        Public Property ImageCheckBox As Boolean
        Public Property ImageCheckBoxSize As Size = New Size(16, 16)
        Public Property CheckedImage As Image
        Public Property UncheckedImage As Image
        Public Property MouseOverCheckedImage As Image
        Public Property MouseOverUncheckedImage As Image
        Public Property StretchImage As Boolean

        ''' <summary>The image drawn for the current state, or Nothing when no image serves it.</summary>
        Public ReadOnly Property CurrentImage As Image
            Get
                If Checked Then
                    If m_MouseOver AndAlso MouseOverCheckedImage IsNot Nothing Then Return MouseOverCheckedImage
                    Return CheckedImage
                End If
                If m_MouseOver AndAlso MouseOverUncheckedImage IsNot Nothing Then Return MouseOverUncheckedImage
                Return UncheckedImage
            End Get
        End Property

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            m_MouseOver = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            m_MouseOver = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
            Invalidate()
            MyBase.OnCheckStateChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim img As Image = CurrentImage
            If Not ImageCheckBox OrElse img Is Nothing Then
                MyBase.OnPaint(e)
                Return
            End If
            e.Graphics.Clear(If(Parent IsNot Nothing, Parent.BackColor, BackColor))
            Dim sz As Size = If(StretchImage, ClientSize, ImageCheckBoxSize)
            e.Graphics.DrawImage(img, New Rectangle((ClientSize.Width - sz.Width) \ 2, (ClientSize.Height - sz.Height) \ 2, sz.Width, sz.Height))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A date picker that shows its dates in a given culture.</summary>
    Public Class DateTimePickerAdv
        Inherits DateTimePicker

        Private m_Culture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture

        Public Property Culture As Globalization.CultureInfo
            Get
                Return m_Culture
            End Get
            Set(value As Globalization.CultureInfo)
                m_Culture = value
                Format = DateTimePickerFormat.Custom
                CustomFormat = value.DateTimeFormat.ShortDatePattern
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A text box for a masked entry such as "#-#######": typed digits fill the '#' places, the
    ''' literals stay, and empty places show PaddingCharacter.
    ''' </summary>
    Public Class MaskedEditBox
        Inherits MaskedTextBox
        Implements ISupportInitialize

        ''' <summary>Text keeps the padding character in every unfilled position, as "1-23#####".</summary>
        Public Sub New()
            TextMaskFormat = MaskFormat.IncludePromptAndLiterals
        End Sub

        ''' <summary>Setting the mask keeps that text format (Mono's MaskedTextBox resets it).</summary>
        Public Shadows Property Mask As String
            Get
                Return MyBase.Mask
            End Get
            Set(value As String)
                MyBase.Mask = value
                TextMaskFormat = MaskFormat.IncludePromptAndLiterals
            End Set
        End Property

        Public Property BeforeTouchSize As Size
        Public Property PassivePromptCharacterInt As Integer
        Public Property ThemeName As String

        Public Property PaddingCharacterInt As Integer
            Get
                Return AscW(PromptChar)
            End Get
            Set(value As Integer)
                PromptChar = ChrW(value)
            End Set
        End Property

        Public Property PromptCharacterInt As Integer
            Get
                Return AscW(PromptChar)
            End Get
            Set(value As Integer)
                PromptChar = ChrW(value)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property PaddingCharacter As Char
            Get
                Return PromptChar
            End Get
            Set(value As Char)
                PromptChar = value
            End Set
        End Property
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Tools.XPMenus

    ''' <summary>An item of an XPToolBar.</summary>
    Public Class BarItem
        Public Property Text As String = ""
        Public Property Tooltip As String = ""
        Public Property Tag As Object
    End Class

    ''' <summary>A tool bar whose items are not controls, reached through Items.</summary>
    Public Class XPToolBar
        Inherits Control

        Public Shadows ReadOnly Property Items As New List(Of BarItem)
    End Class

End Namespace
