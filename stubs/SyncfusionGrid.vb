' Stand-in for the third-party grid library: the grouping grid control (GridGroupingControl) with
' its table, descriptor, options, appearance and cell-style event, the grouping engine types
' (records, groups, selections), the cell style and font types, and a plain grid (GridControl).
' The grouping grid is an owner-drawn Windows Forms control: it shows the bound DataTable's visible
' columns, groups the records by the grouped columns with one caption row per group, reading
' "<column header>: <value> - <n> Items", and raises QueryCellStyleInfo for every cell it draws so
' that the program can restyle it. GridControl and the metro colours only hold what is set on them.

Imports System.ComponentModel
Imports System.Data
Imports System.Drawing.Drawing2D

Namespace Syncfusion.Windows.Forms

    ''' <summary>The visual style names a grid can be given.</summary>
    Public Enum GridVisualStyles
        SystemTheme
        Office2007Blue
        Office2007Silver
        Office2007Black
        Office2010Blue
        Office2010Silver
        Office2010Black
        Metro
        Office2016White
    End Enum

End Namespace

Namespace Syncfusion.Windows.Forms.Grid

    Public Enum GridShowButtons
        Show
        ShowCurrentRow
        ShowCurrentCell
        Hide
    End Enum

    Public Enum GridVerticalAlignment
        Top
        Middle
        Bottom
    End Enum

    Public Enum GridHorizontalAlignment
        Left
        Center
        Right
    End Enum

    <Flags>
    Public Enum GridSelectionFlags
        None = 0
        Row = 1
        Column = 2
        Table = 4
        Cell = 8
        Multiple = 16
        Shift = 32
        Keyboard = 64
        AlphaBlend = 128
        Any = Row Or Column Or Table Or Cell Or Multiple Or Shift Or Keyboard Or AlphaBlend
    End Enum

    Public Enum GridListBoxSelectionCurrentCellOptions
        None
        HideCurrentCell
        WhiteCurrentCell
        MoveCurrentCellWithMouse
    End Enum

    Public Enum GridShowCurrentCellBorder
        [Default] = 0
        AlwaysVisible = 1
        HideAlways = 2
        WhenGridActive = 3
        GrayWhenLostFocus = 4
    End Enum

    Public Enum GridBorderStyle
        NotSet
        None
        Solid
        Dashed
        Dotted
        DashDot
        DashDotDot
    End Enum

    Public Enum GridBorderWeight
        ExtraThin
        Thin
        Medium
        Thick
        ExtraThick
    End Enum

    Public Enum GridBottomBorderWeight
        None
        OnePixel
        TwoPixel
        ThreePixel
    End Enum

    Public Enum GridRangeInfoType
        Empty
        Cells
        Rows
        Cols
        Table
    End Enum

#Region "Styles"

    ''' <summary>
    ''' A cell font given by parts; only the parts that were set override the font beneath it.
    ''' </summary>
    Public Class GridFontInfo
        ''' <summary>
        ''' No public property sets the face name here, so it comes only from a Font given to the
        ''' constructor or from a merge. The real GridFontInfo also exposes it as Facename.
        ''' </summary>
        Private m_Facename As String
        Private m_Size As Single?
        Private m_Bold As Boolean?
        Private m_Italic As Boolean?
        Private m_Underline As Boolean?
        Private m_Strikeout As Boolean?

        Public Sub New()
        End Sub

        Public Sub New(font As System.Drawing.Font)
            If font Is Nothing Then Return
            m_Facename = font.Name
            m_Size = font.SizeInPoints
            m_Bold = font.Bold
            m_Italic = font.Italic
            m_Underline = font.Underline
            m_Strikeout = font.Strikeout
        End Sub

        Public Property Size As Single
            Get
                Return m_Size.GetValueOrDefault()
            End Get
            Set(value As Single)
                m_Size = value
            End Set
        End Property

        Public Property Bold As Boolean
            Get
                Return m_Bold.GetValueOrDefault()
            End Get
            Set(value As Boolean)
                m_Bold = value
            End Set
        End Property

        Public Property Italic As Boolean
            Get
                Return m_Italic.GetValueOrDefault()
            End Get
            Set(value As Boolean)
                m_Italic = value
            End Set
        End Property

        Public Property Underline As Boolean
            Get
                Return m_Underline.GetValueOrDefault()
            End Get
            Set(value As Boolean)
                m_Underline = value
            End Set
        End Property

        Public Property Strikeout As Boolean
            Get
                Return m_Strikeout.GetValueOrDefault()
            End Get
            Set(value As Boolean)
                m_Strikeout = value
            End Set
        End Property

        ''' <summary>Copies the parts that are set in other over this font's parts.</summary>
        Friend Sub MergeFrom(other As GridFontInfo)
            If other Is Nothing Then Return
            If other.m_Facename IsNot Nothing Then m_Facename = other.m_Facename
            If other.m_Size.HasValue Then m_Size = other.m_Size
            If other.m_Bold.HasValue Then m_Bold = other.m_Bold
            If other.m_Italic.HasValue Then m_Italic = other.m_Italic
            If other.m_Underline.HasValue Then m_Underline = other.m_Underline
            If other.m_Strikeout.HasValue Then m_Strikeout = other.m_Strikeout
        End Sub

        ''' <summary>A key naming the font that GetGdiFont makes from baseFont.</summary>
        Friend Function GetKey(baseFont As System.Drawing.Font) As String
            Dim style As FontStyle = GetStyle(baseFont)
            Return If(m_Facename, baseFont.Name) & "|" & m_Size.GetValueOrDefault(baseFont.SizeInPoints).ToString(Globalization.CultureInfo.InvariantCulture) & "|" & CInt(style).ToString()
        End Function

        Private Function GetStyle(baseFont As System.Drawing.Font) As FontStyle
            Dim style As FontStyle = FontStyle.Regular
            If m_Bold.GetValueOrDefault(baseFont.Bold) Then style = style Or FontStyle.Bold
            If m_Italic.GetValueOrDefault(baseFont.Italic) Then style = style Or FontStyle.Italic
            If m_Underline.GetValueOrDefault(baseFont.Underline) Then style = style Or FontStyle.Underline
            If m_Strikeout.GetValueOrDefault(baseFont.Strikeout) Then style = style Or FontStyle.Strikeout
            Return style
        End Function

        ''' <summary>A new font: baseFont with the parts that are set here replaced.</summary>
        Public Function GetGdiFont(baseFont As System.Drawing.Font) As System.Drawing.Font
            If baseFont Is Nothing Then baseFont = Control.DefaultFont
            Dim size As Single = m_Size.GetValueOrDefault(baseFont.SizeInPoints)
            If size <= 0 Then size = baseFont.SizeInPoints
            Return New System.Drawing.Font(If(m_Facename, baseFont.Name), size, GetStyle(baseFont), GraphicsUnit.Point)
        End Function

        Public Function GetGdiFont() As System.Drawing.Font
            Return GetGdiFont(Control.DefaultFont)
        End Function
    End Class

    ''' <summary>One side of a cell border.</summary>
    Public Class GridBorder
        Public Sub New()
            Me.New(GridBorderStyle.None, Color.Empty, GridBorderWeight.Thin)
        End Sub

        Public Sub New(style As GridBorderStyle)
            Me.New(style, Color.Black, GridBorderWeight.Thin)
        End Sub

        Public Sub New(style As GridBorderStyle, color As Color)
            Me.New(style, color, GridBorderWeight.Thin)
        End Sub

        Public Sub New(style As GridBorderStyle, color As Color, weight As GridBorderWeight)
            Me.Style = style
            Me.Color = color
            Me.Weight = weight
        End Sub

        Public Property Style As GridBorderStyle
        Public Property Color As Color
        Public Property Weight As GridBorderWeight

        ''' <summary>The line width in pixels: 1 for extra thin and thin, 2 medium, 3 thick and more.</summary>
        Public ReadOnly Property Width As Integer
            Get
                Select Case Weight
                    Case GridBorderWeight.Medium
                        Return 2
                    Case GridBorderWeight.Thick, GridBorderWeight.ExtraThick
                        Return 3
                    Case Else
                        Return 1
                End Select
            End Get
        End Property
    End Class

    ''' <summary>The four borders of a cell; a side left Nothing is not drawn.</summary>
    Public Class GridBordersInfo
        Public Property Top As GridBorder
        Public Property Bottom As GridBorder
        Public Property Left As GridBorder
        Public Property Right As GridBorder

        Public WriteOnly Property All As GridBorder
            Set(value As GridBorder)
                Top = value
                Bottom = value
                Left = value
                Right = value
            End Set
        End Property

        Friend Sub MergeFrom(other As GridBordersInfo)
            If other Is Nothing Then Return
            If other.Top IsNot Nothing Then Top = other.Top
            If other.Bottom IsNot Nothing Then Bottom = other.Bottom
            If other.Left IsNot Nothing Then Left = other.Left
            If other.Right IsNot Nothing Then Right = other.Right
        End Sub
    End Class

    ''' <summary>
    ''' The style of a cell. Only the properties that were set count: a cell's style is built by
    ''' laying the more general styles (any cell, any header cell …) under the more particular ones,
    ''' each overriding only what it sets.
    ''' </summary>
    Public Class GridStyleInfo
        Private ReadOnly m_Values As New Dictionary(Of String, Object)

        Public Sub New()
        End Sub

        Public Sub New(style As GridStyleInfo)
            ModifyStyle(style)
        End Sub

        Protected Function GetStyleValue(Of T)(name As String, defaultValue As T) As T
            Dim v As Object = Nothing
            If m_Values.TryGetValue(name, v) Then Return DirectCast(v, T)
            Return defaultValue
        End Function

        Protected Sub SetStyleValue(name As String, value As Object)
            m_Values(name) = value
        End Sub

        ''' <summary>Whether the named property was set on this style.</summary>
        Public Function HasValue(name As String) As Boolean
            Return m_Values.ContainsKey(name)
        End Function

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return m_Values.Count = 0
            End Get
        End Property

        ''' <summary>Lays the properties set in style over this one (fonts and borders by parts).</summary>
        Public Sub ModifyStyle(style As GridStyleInfo)
            If style Is Nothing Then Return
            For Each kv As KeyValuePair(Of String, Object) In style.m_Values
                Select Case kv.Key
                    Case "Font"
                        Font.MergeFrom(DirectCast(kv.Value, GridFontInfo))
                    Case "Borders"
                        Borders.MergeFrom(DirectCast(kv.Value, GridBordersInfo))
                    Case Else
                        m_Values(kv.Key) = kv.Value
                End Select
            Next
        End Sub

        ''' <summary>The shown text: the text set, else the cell value as text, else "".</summary>
        Public Property Text As String
            Get
                Dim v As Object = Nothing
                If m_Values.TryGetValue("Text", v) Then Return CStr(v)
                If m_Values.TryGetValue("CellValue", v) AndAlso v IsNot Nothing AndAlso Not IsDBNull(v) Then Return Convert.ToString(v)
                Return ""
            End Get
            Set(value As String)
                SetStyleValue("Text", If(value, ""))
            End Set
        End Property

        Public Property CellValue As Object
            Get
                Return GetStyleValue(Of Object)("CellValue", Nothing)
            End Get
            Set(value As Object)
                SetStyleValue("CellValue", value)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return GetStyleValue("BackColor", Color.Empty)
            End Get
            Set(value As Color)
                SetStyleValue("BackColor", value)
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return GetStyleValue("TextColor", Color.Empty)
            End Get
            Set(value As Color)
                SetStyleValue("TextColor", value)
            End Set
        End Property

        ''' <summary>The font parts of this style; reading it when unset gives an empty font to fill in.</summary>
        Public Property Font As GridFontInfo
            Get
                Dim v As Object = Nothing
                If Not m_Values.TryGetValue("Font", v) Then
                    v = New GridFontInfo()
                    m_Values("Font") = v
                End If
                Return DirectCast(v, GridFontInfo)
            End Get
            Set(value As GridFontInfo)
                If value Is Nothing Then m_Values.Remove("Font") Else m_Values("Font") = value
            End Set
        End Property

        Public Property Borders As GridBordersInfo
            Get
                Dim v As Object = Nothing
                If Not m_Values.TryGetValue("Borders", v) Then
                    v = New GridBordersInfo()
                    m_Values("Borders") = v
                End If
                Return DirectCast(v, GridBordersInfo)
            End Get
            Set(value As GridBordersInfo)
                If value Is Nothing Then m_Values.Remove("Borders") Else m_Values("Borders") = value
            End Set
        End Property

        Public Property HorizontalAlignment As GridHorizontalAlignment
            Get
                Return GetStyleValue("HorizontalAlignment", GridHorizontalAlignment.Left)
            End Get
            Set(value As GridHorizontalAlignment)
                SetStyleValue("HorizontalAlignment", value)
            End Set
        End Property

        Public Property VerticalAlignment As GridVerticalAlignment
            Get
                Return GetStyleValue("VerticalAlignment", GridVerticalAlignment.Middle)
            End Get
            Set(value As GridVerticalAlignment)
                SetStyleValue("VerticalAlignment", value)
            End Set
        End Property

        Public Property WrapText As Boolean
            Get
                Return GetStyleValue("WrapText", True)
            End Get
            Set(value As Boolean)
                SetStyleValue("WrapText", value)
            End Set
        End Property

        Public Property ShowButtons As GridShowButtons
            Get
                Return GetStyleValue("ShowButtons", GridShowButtons.Show)
            End Get
            Set(value As GridShowButtons)
                SetStyleValue("ShowButtons", value)
            End Set
        End Property

        Public Property Themed As Boolean
            Get
                Return GetStyleValue("Themed", True)
            End Get
            Set(value As Boolean)
                SetStyleValue("Themed", value)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return GetStyleValue("Enabled", True)
            End Get
            Set(value As Boolean)
                SetStyleValue("Enabled", value)
            End Set
        End Property

        ''' <summary>
        ''' Format is kept but this stub never applies it: a field's text is the value's plain
        ''' conversion. The real grid formats the cell value with it when drawing.
        ''' </summary>
        Public Property Format As String
            Get
                Return GetStyleValue("Format", "")
            End Get
            Set(value As String)
                SetStyleValue("Format", value)
            End Set
        End Property

        Public Property CellType As String
            Get
                Return GetStyleValue("CellType", "TextBox")
            End Get
            Set(value As String)
                SetStyleValue("CellType", value)
            End Set
        End Property

        Public Property Description As String
            Get
                Return GetStyleValue("Description", "")
            End Get
            Set(value As String)
                SetStyleValue("Description", value)
            End Set
        End Property
    End Class

    ''' <summary>A named base style of a GridControl.</summary>
    Public Class GridBaseStyle
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property StyleInfo As New GridStyleInfo()
    End Class

    ''' <summary>The base styles of a GridControl by name; a name asked for is created.</summary>
    Public Class GridBaseStylesMap
        Private ReadOnly m_Styles As New Dictionary(Of String, GridBaseStyle)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(name As String) As GridBaseStyle
            Get
                Dim s As GridBaseStyle = Nothing
                If Not m_Styles.TryGetValue(name, s) Then
                    s = New GridBaseStyle(name)
                    m_Styles(name) = s
                End If
                Return s
            End Get
        End Property
    End Class

    ''' <summary>The colours of the metro look; they are kept and the header colours used.</summary>
    Public Class GridMetroColors
        Public Class BackColorInfo
            Public Property BackColor As Color
        End Class

        Public Class HeaderColorInfo
            Public Property NormalColor As Color = Color.FromArgb(240, 240, 240)
            Public Property HoverColor As Color
            Public Property PressedColor As Color
        End Class

        Public Class HeaderTextColorInfo
            Public Property NormalTextColor As Color = Color.Black
            Public Property HoverTextColor As Color = Color.Black
            Public Property PressedTextColor As Color = Color.Black
        End Class

        Public Class SortIconColorInfo
            Public Property NormalSortIconColor As Color = Color.DimGray
            Public Property HoverSortIconColor As Color = Color.DimGray
        End Class

        Public Class CheckBoxColorInfo
            Public Property BackColor As Color = Color.White
            Public Property BorderColor As Color = Color.Black
            Public Property CheckColor As Color = Color.Black
        End Class

        Public ReadOnly Property GroupDropAreaColor As New BackColorInfo()
        Public Property HeaderBottomBorderColor As Color = Color.DarkGray
        Public Property HeaderBottomBorderWeight As GridBottomBorderWeight = GridBottomBorderWeight.OnePixel
        Public ReadOnly Property HeaderColor As New HeaderColorInfo()
        Public ReadOnly Property HeaderTextColor As New HeaderTextColorInfo()
        Public ReadOnly Property SortIconColor As New SortIconColorInfo()
        Public ReadOnly Property CheckBoxColor As New CheckBoxColorInfo()
    End Class

#End Region

#Region "Ranges and selections"

    ''' <summary>A block of cells, whole rows, whole columns or the whole table.</summary>
    Public Class GridRangeInfo
        Public Sub New(rangeType As GridRangeInfoType, top As Integer, left As Integer, bottom As Integer, right As Integer)
            Me.RangeType = rangeType
            Me.Top = top
            Me.Left = left
            Me.Bottom = bottom
            Me.Right = right
        End Sub

        Public ReadOnly Property RangeType As GridRangeInfoType
        Public ReadOnly Property Top As Integer
        Public ReadOnly Property Left As Integer
        Public ReadOnly Property Bottom As Integer
        Public ReadOnly Property Right As Integer

        Public ReadOnly Property IsRows As Boolean
            Get
                Return RangeType = GridRangeInfoType.Rows
            End Get
        End Property

        Public ReadOnly Property IsCols As Boolean
            Get
                Return RangeType = GridRangeInfoType.Cols
            End Get
        End Property

        Public ReadOnly Property IsTable As Boolean
            Get
                Return RangeType = GridRangeInfoType.Table
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return RangeType = GridRangeInfoType.Empty
            End Get
        End Property

        Public Shared Function Cells(top As Integer, left As Integer, bottom As Integer, right As Integer) As GridRangeInfo
            Return New GridRangeInfo(GridRangeInfoType.Cells, Math.Min(top, bottom), Math.Min(left, right), Math.Max(top, bottom), Math.Max(left, right))
        End Function

        Public Shared Function Cell(row As Integer, col As Integer) As GridRangeInfo
            Return Cells(row, col, row, col)
        End Function

        Public Shared Function Rows(top As Integer, bottom As Integer) As GridRangeInfo
            Return New GridRangeInfo(GridRangeInfoType.Rows, Math.Min(top, bottom), 0, Math.Max(top, bottom), 0)
        End Function

        Public Shared Function Row(rowIndex As Integer) As GridRangeInfo
            Return Rows(rowIndex, rowIndex)
        End Function

        Public Shared Function Cols(left As Integer, right As Integer) As GridRangeInfo
            Return New GridRangeInfo(GridRangeInfoType.Cols, 0, Math.Min(left, right), 0, Math.Max(left, right))
        End Function

        Public Shared Function Col(colIndex As Integer) As GridRangeInfo
            Return Cols(colIndex, colIndex)
        End Function

        Public Shared Function Table() As GridRangeInfo
            Return New GridRangeInfo(GridRangeInfoType.Table, 0, 0, 0, 0)
        End Function

        Public Overrides Function ToString() As String
            Return RangeType.ToString() & "(" & Top & "," & Left & "," & Bottom & "," & Right & ")"
        End Function
    End Class

    ''' <summary>A list of ranges.</summary>
    Public Class GridRangeInfoList
        Inherits System.Collections.ObjectModel.Collection(Of GridRangeInfo)
    End Class

    ''' <summary>The selected ranges of a grid.</summary>
    Public Class GridSelections
        Private ReadOnly m_Ranges As New GridRangeInfoList()
        Private ReadOnly m_Changed As Action

        Public Sub New()
        End Sub

        Friend Sub New(changed As Action)
            m_Changed = changed
        End Sub

        Public ReadOnly Property Ranges As GridRangeInfoList
            Get
                Return m_Ranges
            End Get
        End Property

        Public Sub Clear()
            m_Ranges.Clear()
            If m_Changed IsNot Nothing Then m_Changed()
        End Sub

        Public Sub Add(range As GridRangeInfo)
            If range Is Nothing Then Return
            m_Ranges.Add(range)
            If m_Changed IsNot Nothing Then m_Changed()
        End Sub
    End Class

    ''' <summary>The current cell of a grid.</summary>
    Public Class GridCurrentCell
        Private ReadOnly m_GetRow As Func(Of Integer)
        Private ReadOnly m_GetCol As Func(Of Integer)

        Public Sub New()
        End Sub

        Friend Sub New(getRow As Func(Of Integer), getCol As Func(Of Integer))
            m_GetRow = getRow
            m_GetCol = getCol
        End Sub

        Public ReadOnly Property RowIndex As Integer
            Get
                Return If(m_GetRow Is Nothing, 0, m_GetRow())
            End Get
        End Property

        Public ReadOnly Property ColIndex As Integer
            Get
                Return If(m_GetCol Is Nothing, 0, m_GetCol())
            End Get
        End Property
    End Class

    ''' <summary>Row heights or column widths by index; a grid's own or computed by its owner.</summary>
    Public Class GridRowColSizeIndexer
        Private ReadOnly m_Sizes As New Dictionary(Of Integer, Integer)
        Private ReadOnly m_Default As Func(Of Integer)
        Private ReadOnly m_Get As Func(Of Integer, Integer)

        Friend Sub New(defaultSize As Func(Of Integer))
            m_Default = defaultSize
        End Sub

        Friend Sub New(getSize As Func(Of Integer, Integer), dummy As Boolean)
            m_Get = getSize
        End Sub

        Default Public Property Item(index As Integer) As Integer
            Get
                If m_Get IsNot Nothing Then Return m_Get(index)
                Dim v As Integer
                If m_Sizes.TryGetValue(index, v) Then Return v
                Return If(m_Default IsNot Nothing, m_Default(), 0)
            End Get
            Set(value As Integer)
                If m_Get Is Nothing Then m_Sizes(index) = value
            End Set
        End Property
    End Class

    ''' <summary>Hidden flags of rows or columns by index.</summary>
    Public Class GridRowColHiddenIndexer
        Private ReadOnly m_Hidden As New Dictionary(Of Integer, Boolean)

        Default Public Property Item(index As Integer) As Boolean
            Get
                Dim v As Boolean
                If m_Hidden.TryGetValue(index, v) Then Return v
                Return False
            End Get
            Set(value As Boolean)
                m_Hidden(index) = value
            End Set
        End Property
    End Class

#End Region

#Region "Plain grid"

    ''' <summary>The model of a GridControl.</summary>
    Public Class GridModel
        Private ReadOnly m_Grid As GridControl

        Friend Sub New(grid As GridControl)
            m_Grid = grid
        End Sub

        Public Property EnableLegacyStyle As Boolean = True

        Public Property RowCount As Integer
            Get
                Return m_Grid.RowCount
            End Get
            Set(value As Integer)
                m_Grid.RowCount = value
            End Set
        End Property

        Public Property ColCount As Integer
            Get
                Return m_Grid.ColCount
            End Get
            Set(value As Integer)
                m_Grid.ColCount = value
            End Set
        End Property

        Default Public ReadOnly Property Item(row As Integer, col As Integer) As GridStyleInfo
            Get
                Return m_Grid.Item(row, col)
            End Get
        End Property
    End Class

    ''' <summary>Copies the text of grid ranges to the clipboard.</summary>
    Public Class GridCutPaste
        Private ReadOnly m_Grid As GridControl

        Friend Sub New(grid As GridControl)
            m_Grid = grid
        End Sub

        ''' <summary>Puts the ranges' cell texts on the clipboard, tab between cells and CRLF between rows.</summary>
        Public Function CopyTextToClipboard(ranges As GridRangeInfoList) As Boolean
            Try
                Dim sb As New System.Text.StringBuilder()
                For Each r As GridRangeInfo In ranges
                    Dim top As Integer = r.Top, bottom As Integer = r.Bottom, left As Integer = r.Left, right As Integer = r.Right
                    If r.IsTable OrElse r.IsCols Then
                        top = 1
                        bottom = m_Grid.RowCount
                    End If
                    If r.IsTable OrElse r.IsRows Then
                        left = 1
                        right = m_Grid.ColCount
                    End If
                    For row As Integer = top To bottom
                        For col As Integer = left To right
                            If col > left Then sb.Append(ControlChars.Tab)
                            sb.Append(m_Grid.Item(row, col).Text)
                        Next
                        sb.Append(ControlChars.CrLf)
                    Next
                Next
                If sb.Length = 0 Then Return False
                Clipboard.SetText(sb.ToString())
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' A plain grid of cells held in memory (row and column 0 are the headers). It keeps what is set
    ''' on it; it draws nothing.
    ''' </summary>
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_Cells As New Dictionary(Of Long, GridStyleInfo)

        Public Sub New()
            ColWidths = New GridRowColSizeIndexer(Function() DefaultColWidth)
            RowHeights = New GridRowColSizeIndexer(Function() DefaultRowHeight)
            Model = New GridModel(Me)
            CutPaste = New GridCutPaste(Me)
        End Sub

        Public Property RowCount As Integer
        Public Property ColCount As Integer
        Public Property DefaultRowHeight As Integer = 20
        Public Property DefaultColWidth As Integer = 65
        Public ReadOnly Property ColWidths As GridRowColSizeIndexer
        Public ReadOnly Property RowHeights As GridRowColSizeIndexer
        Public ReadOnly Property HideCols As New GridRowColHiddenIndexer()
        Public ReadOnly Property HideRows As New GridRowColHiddenIndexer()
        Public ReadOnly Property Selections As New GridSelections()
        Public ReadOnly Property CurrentCell As New GridCurrentCell()
        Public ReadOnly Property CutPaste As GridCutPaste
        Public ReadOnly Property Model As GridModel
        Public ReadOnly Property BaseStylesMap As New GridBaseStylesMap()
        Public ReadOnly Property TableStyle As New GridStyleInfo()
        Public Property ThemesEnabled As Boolean
        Public Property GridVisualStyles As Global.Syncfusion.Windows.Forms.GridVisualStyles
        Public Property MetroColors As GridMetroColors

        Public Sub SetMetroStyle(colors As GridMetroColors)
            MetroColors = colors
        End Sub

        ''' <summary>The style of a cell; the same object each time, so setting its Text keeps it.</summary>
        Default Public ReadOnly Property Item(row As Integer, col As Integer) As GridStyleInfo
            Get
                Dim key As Long = (CLng(row) << 32) Or (CLng(col) And &HFFFFFFFFL)
                Dim s As GridStyleInfo = Nothing
                If Not m_Cells.TryGetValue(key, s) Then
                    s = New GridStyleInfo()
                    m_Cells(key) = s
                End If
                Return s
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

#End Region

End Namespace

Namespace Syncfusion.Grouping

    ''' <summary>What a displayed element (a row of the grouping grid) is.</summary>
    Public Enum DisplayElementKind
        None
        ColumnHeader
        Caption
        Record
        Group
        AddNewRecord
        Summary
    End Enum

    ''' <summary>A part of the grouped table: a row that is shown, or a group.</summary>
    Public MustInherit Class Element
        Friend ReadOnly m_Table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable

        Friend Sub New(table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable)
            m_Table = table
        End Sub

        Public MustOverride ReadOnly Property Kind As DisplayElementKind

        Public Overridable ReadOnly Property ParentGroup As Group
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property IsRecord As Boolean
            Get
                Return Kind = DisplayElementKind.Record
            End Get
        End Property

        ''' <summary>The record this element is, or Nothing.</summary>
        Public Overridable Function GetRecord() As Record
            Return Nothing
        End Function
    End Class

    ''' <summary>The column header row.</summary>
    Public Class ColumnHeaderRow
        Inherits Element

        Friend Sub New(table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable)
            MyBase.New(table)
        End Sub

        Public Overrides ReadOnly Property Kind As DisplayElementKind
            Get
                Return DisplayElementKind.ColumnHeader
            End Get
        End Property
    End Class

    ''' <summary>The caption row of a group.</summary>
    Public Class CaptionRow
        Inherits Element

        Private ReadOnly m_Group As Group

        Friend Sub New(group As Group)
            MyBase.New(group.m_Table)
            m_Group = group
        End Sub

        Public Overrides ReadOnly Property Kind As DisplayElementKind
            Get
                Return DisplayElementKind.Caption
            End Get
        End Property

        Public Overrides ReadOnly Property ParentGroup As Group
            Get
                Return m_Group
            End Get
        End Property
    End Class

    ''' <summary>A record: one row of the bound table.</summary>
    Public Class Record
        Inherits Element

        Friend ReadOnly m_Row As DataRow
        Friend m_Group As Group
        Friend m_IndexInGroup As Integer

        Friend Sub New(table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable, row As DataRow)
            MyBase.New(table)
            m_Row = row
        End Sub

        Public Overrides ReadOnly Property Kind As DisplayElementKind
            Get
                Return DisplayElementKind.Record
            End Get
        End Property

        Public Overrides ReadOnly Property ParentGroup As Group
            Get
                Return m_Group
            End Get
        End Property

        Public Overrides Function GetRecord() As Record
            Return Me
        End Function

        ''' <summary>The value of the named field; Nothing for a database null.</summary>
        Public Function GetValue(fieldName As String) As Object
            If m_Row.RowState = DataRowState.Deleted OrElse m_Row.RowState = DataRowState.Detached Then Return Nothing
            Dim v As Object = m_Row(fieldName)
            If IsDBNull(v) Then Return Nothing
            Return v
        End Function

        Public Sub SetValue(fieldName As String, value As Object)
            m_Row(fieldName) = If(value, DBNull.Value)
        End Sub

        Default Public Property Item(fieldName As String) As Object
            Get
                Return GetValue(fieldName)
            End Get
            Set(value As Object)
                SetValue(fieldName, value)
            End Set
        End Property
    End Class

    ''' <summary>A group: the records sharing one value of a grouped column, or the whole table.</summary>
    Public Class Group
        Inherits Element

        Friend ReadOnly m_Parent As Group
        Friend ReadOnly m_Column As SortColumnDescriptor
        Friend ReadOnly m_Category As Object
        Friend ReadOnly m_Level As Integer
        Friend ReadOnly m_Key As String
        Friend ReadOnly m_Groups As New List(Of Group)
        Friend ReadOnly m_Records As New List(Of Record)
        Friend m_RecordCount As Integer
        Private ReadOnly m_Caption As CaptionRow

        Friend Sub New(table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable, parent As Group, column As SortColumnDescriptor, category As Object, level As Integer, key As String)
            MyBase.New(table)
            m_Parent = parent
            m_Column = column
            m_Category = category
            m_Level = level
            m_Key = key
            m_Caption = New CaptionRow(Me)
        End Sub

        Public Overrides ReadOnly Property Kind As DisplayElementKind
            Get
                Return DisplayElementKind.Group
            End Get
        End Property

        Public Overrides ReadOnly Property ParentGroup As Group
            Get
                Return m_Parent
            End Get
        End Property

        ''' <summary>The grouped column's value shared by this group's records.</summary>
        Public ReadOnly Property Category As Object
            Get
                Return m_Category
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Convert.ToString(m_Category)
            End Get
        End Property

        ''' <summary>The grouped column (Nothing for the whole table's group).</summary>
        Public ReadOnly Property GroupedColumn As SortColumnDescriptor
            Get
                Return m_Column
            End Get
        End Property

        ''' <summary>0 for the whole table, 1 for groups of the first grouped column, and so on.</summary>
        Public ReadOnly Property Level As Integer
            Get
                Return m_Level
            End Get
        End Property

        Public ReadOnly Property IsTopLevelGroup As Boolean
            Get
                Return m_Parent Is Nothing
            End Get
        End Property

        Public ReadOnly Property Groups As IList(Of Group)
            Get
                Return m_Groups.AsReadOnly()
            End Get
        End Property

        ''' <summary>The records directly in this group (none when it has subgroups).</summary>
        Public ReadOnly Property Records As IList(Of Record)
            Get
                Return m_Records.AsReadOnly()
            End Get
        End Property

        Public ReadOnly Property Caption As CaptionRow
            Get
                Return m_Caption
            End Get
        End Property

        ''' <summary>All records in this group and its subgroups.</summary>
        Public Function GetRecordCount() As Integer
            Return m_RecordCount
        End Function

        Public Property IsExpanded As Boolean
            Get
                Return m_Table.GetGroupExpanded(Me)
            End Get
            Set(value As Boolean)
                m_Table.SetGroupExpanded(Me, value)
            End Set
        End Property
    End Class

    ''' <summary>A record in the selection.</summary>
    Public Class SelectedRecord
        Friend Sub New(record As Record)
            Me.Record = record
        End Sub

        Public ReadOnly Property Record As Record
    End Class

    ''' <summary>The selected records of a table.</summary>
    Public Class SelectedRecordsCollection
        Implements IEnumerable(Of SelectedRecord)

        Private ReadOnly m_Items As New List(Of SelectedRecord)
        Private ReadOnly m_Changed As Action

        Friend Sub New(changed As Action)
            m_Changed = changed
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As SelectedRecord
            Get
                Return m_Items(index)
            End Get
        End Property

        Public Function Contains(record As Record) As Boolean
            Return IndexOf(record) >= 0
        End Function

        Public Function IndexOf(record As Record) As Integer
            For i As Integer = 0 To m_Items.Count - 1
                If m_Items(i).Record Is record Then Return i
            Next
            Return -1
        End Function

        Public Sub Add(record As Record)
            If record Is Nothing OrElse Contains(record) Then Return
            m_Items.Add(New SelectedRecord(record))
            m_Changed()
        End Sub

        Public Sub Remove(record As Record)
            Dim i As Integer = IndexOf(record)
            If i < 0 Then Return
            m_Items.RemoveAt(i)
            m_Changed()
        End Sub

        Public Sub Clear()
            If m_Items.Count = 0 Then Return
            m_Items.Clear()
            m_Changed()
        End Sub

        ''' <summary>Drops the selected records that keep fails for (without raising a change).</summary>
        Friend Sub Prune(keep As Func(Of Record, Boolean))
            m_Items.RemoveAll(Function(s) Not keep(s.Record))
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of SelectedRecord) Implements IEnumerable(Of SelectedRecord).GetEnumerator
            Return New List(Of SelectedRecord)(m_Items).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The records of a table, in the order shown (groups and sorting applied, collapsed groups included).</summary>
    Public Class RecordsInTableCollection
        Implements IEnumerable(Of Record)

        Friend ReadOnly m_Table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable

        Friend Sub New(table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable)
            m_Table = table
        End Sub

        Private ReadOnly Property Items As List(Of Record)
            Get
                Return m_Table.OrderedRecords
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Record
            Get
                Return Items(index)
            End Get
        End Property

        Public Function IndexOf(record As Record) As Integer
            Return Items.IndexOf(record)
        End Function

        Public Function Contains(record As Record) As Boolean
            Return Items.Contains(record)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Record) Implements IEnumerable(Of Record).GetEnumerator
            Return New List(Of Record)(Items).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The records that pass the table's filter (there is no filter: all records).</summary>
    Public Class FilteredRecordsInTableCollection
        Inherits RecordsInTableCollection

        Friend Sub New(table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable)
            MyBase.New(table)
        End Sub
    End Class

    ''' <summary>The rows shown by the table, the column header row first.</summary>
    Public Class DisplayElementsInTableCollection
        Implements IEnumerable(Of Element)

        Private ReadOnly m_Table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable

        Friend Sub New(table As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTable)
            m_Table = table
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Table.DisplayList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Element
            Get
                Return m_Table.DisplayList(index)
            End Get
        End Property

        Public Function IndexOf(element As Element) As Integer
            Return m_Table.DisplayList.IndexOf(element)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Element) Implements IEnumerable(Of Element).GetEnumerator
            Return New List(Of Element)(m_Table.DisplayList).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A column that the records are sorted or grouped by.</summary>
    Public Class SortColumnDescriptor
        Private m_SortDirection As ListSortDirection
        Friend m_Owner As SortColumnDescriptorCollection

        Public Sub New(name As String)
            Me.New(name, ListSortDirection.Ascending)
        End Sub

        Public Sub New(name As String, direction As ListSortDirection)
            Me.Name = name
            m_SortDirection = direction
        End Sub

        Public ReadOnly Property Name As String

        Public Property SortDirection As ListSortDirection
            Get
                Return m_SortDirection
            End Get
            Set(value As ListSortDirection)
                m_SortDirection = value
                If m_Owner IsNot Nothing Then m_Owner.OnChanged()
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' Descriptors kept in order and found by name (in any case); each change to the list calls
    ''' the owner's change handler.
    ''' </summary>
    Public MustInherit Class NamedDescriptorCollection(Of T)
        Implements IEnumerable(Of T)

        Friend ReadOnly m_Items As New List(Of T)
        Private ReadOnly m_Changed As Action
        Private ReadOnly m_NameOf As Func(Of T, String)

        Friend Sub New(changed As Action, getName As Func(Of T, String))
            m_Changed = changed
            m_NameOf = getName
        End Sub

        Friend Sub OnChanged()
            m_Changed()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return m_Items(index)
            End Get
        End Property

        ''' <summary>The named descriptor, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As T
            Get
                Dim i As Integer = IndexOf(name)
                Return If(i >= 0, m_Items(i), Nothing)
            End Get
        End Property

        Public Function IndexOf(name As String) As Integer
            For i As Integer = 0 To m_Items.Count - 1
                If String.Equals(m_NameOf(m_Items(i)), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Function Contains(name As String) As Boolean
            Return IndexOf(name) >= 0
        End Function

        ''' <summary>Adds the descriptor at index (at the end when -1) unless its name is there.</summary>
        Friend Function AddItem(descriptor As T, Optional index As Integer = -1) As Integer
            Dim i As Integer = IndexOf(m_NameOf(descriptor))
            If i >= 0 Then Return i
            i = If(index < 0, m_Items.Count, Math.Min(index, m_Items.Count))
            m_Items.Insert(i, descriptor)
            m_Changed()
            Return i
        End Function

        Public Overridable Sub Remove(name As String)
            Dim i As Integer = IndexOf(name)
            If i < 0 Then Return
            m_Items.RemoveAt(i)
            m_Changed()
        End Sub

        Public Sub Clear()
            If m_Items.Count = 0 Then Return
            m_Items.Clear()
            m_Changed()
        End Sub

        ''' <summary>Drops the descriptors keep fails for (without raising a change).</summary>
        Friend Sub Prune(keep As Func(Of String, Boolean))
            m_Items.RemoveAll(Function(d) Not keep(m_NameOf(d)))
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return New List(Of T)(m_Items).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The sorted or the grouped columns of a table descriptor, in order.</summary>
    Public Class SortColumnDescriptorCollection
        Inherits NamedDescriptorCollection(Of SortColumnDescriptor)

        Friend Sub New(changed As Action)
            MyBase.New(changed, Function(d) d.Name)
        End Sub

        Public Function Add(name As String) As Integer
            Return Add(New SortColumnDescriptor(name))
        End Function

        Public Function Add(name As String, direction As ListSortDirection) As Integer
            Return Add(New SortColumnDescriptor(name, direction))
        End Function

        Public Function Add(descriptor As SortColumnDescriptor) As Integer
            If Not Contains(descriptor.Name) Then descriptor.m_Owner = Me
            Return AddItem(descriptor)
        End Function

        Public Overrides Sub Remove(name As String)
            If Contains(name) Then Item(name).m_Owner = Nothing
            MyBase.Remove(name)
        End Sub
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping

    ''' <summary>What a cell of the grouping grid is.</summary>
    Public Enum GridTableCellType
        None
        ColumnHeaderCell
        ColumnHeaderRowHeaderCell
        ColumnHeaderIndentCell
        GroupCaptionCell
        GroupCaptionRowHeaderCell
        GroupIndentCell
        RecordFieldCell
        AlternateRecordFieldCell
        RecordRowHeaderCell
    End Enum

    Public Delegate Sub GridTableCellStyleInfoEventHandler(sender As Object, e As GridTableCellStyleInfoEventArgs)

    ''' <summary>Which cell a style is for: its row and column, the row's element and its kind.</summary>
    Public Class GridTableCellStyleInfoIdentity
        Friend Sub New(table As GridTable, rowIndex As Integer, colIndex As Integer, element As Global.Syncfusion.Grouping.Element)
            Me.Table = table
            Me.RowIndex = rowIndex
            Me.ColIndex = colIndex
            Me.DisplayElement = element
        End Sub

        Public ReadOnly Property Table As GridTable
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColIndex As Integer
        ''' <summary>The row's element: the column header row, a group's caption row or a record.</summary>
        Public ReadOnly Property DisplayElement As Global.Syncfusion.Grouping.Element
        Public Property TableCellType As GridTableCellType
        ''' <summary>For a record field or column header cell, its column.</summary>
        Public Property Column As GridColumnDescriptor
        ''' <summary>For a group caption cell, the column the group is grouped by.</summary>
        Public Property GroupedColumn As Global.Syncfusion.Grouping.SortColumnDescriptor
    End Class

    ''' <summary>The style of a grouping grid cell.</summary>
    Public Class GridTableCellStyleInfo
        Inherits GridStyleInfo

        Public Property TableCellIdentity As GridTableCellStyleInfoIdentity
    End Class

    Public Class GridTableCellStyleInfoEventArgs
        Inherits EventArgs

        Public Sub New(identity As GridTableCellStyleInfoIdentity, style As GridTableCellStyleInfo)
            TableCellIdentity = identity
            Me.Style = style
        End Sub

        Public ReadOnly Property TableCellIdentity As GridTableCellStyleInfoIdentity
        Public ReadOnly Property Style As GridTableCellStyleInfo
    End Class

    ''' <summary>The styles laid under the cells of each kind, general ones first.</summary>
    Public Class GridAppearance
        Public ReadOnly Property AnyCell As New GridTableCellStyleInfo()
        Public ReadOnly Property AnyHeaderCell As New GridTableCellStyleInfo()
        Public ReadOnly Property ColumnHeaderCell As New GridTableCellStyleInfo()
        Public ReadOnly Property RowHeaderCell As New GridTableCellStyleInfo()
        Public ReadOnly Property AnyGroupCell As New GridTableCellStyleInfo()
        Public ReadOnly Property GroupCaptionCell As New GridTableCellStyleInfo()
        Public ReadOnly Property GroupIndentCell As New GridTableCellStyleInfo()
        Public ReadOnly Property AnyRecordFieldCell As New GridTableCellStyleInfo()
        Public ReadOnly Property RecordFieldCell As New GridTableCellStyleInfo()
        Public ReadOnly Property AlternateRecordFieldCell As New GridTableCellStyleInfo()
    End Class

    ''' <summary>Whether a group level shows its caption row and add-new rows.</summary>
    Public Class GridGroupOptionsStyleInfo
        Private ReadOnly m_Grid As GridGroupingControl
        Private m_ShowCaption As Boolean = True
        Private m_ShowCaptionPlusMinus As Boolean = True

        Friend Sub New(grid As GridGroupingControl)
            m_Grid = grid
        End Sub

        ''' <summary>
        ''' No add-new row is ever shown in this stub, whatever these two say. The real grid shows a
        ''' row for entering a new record before or after the records when they are set.
        ''' </summary>
        Public Property ShowAddNewRecordAfterDetails As Boolean
        Public Property ShowAddNewRecordBeforeDetails As Boolean

        Public Property ShowCaption As Boolean
            Get
                Return m_ShowCaption
            End Get
            Set(value As Boolean)
                m_ShowCaption = value
                m_Grid.Table.InvalidateLayout()
            End Set
        End Property

        Public Property ShowCaptionPlusMinus As Boolean
            Get
                Return m_ShowCaptionPlusMinus
            End Get
            Set(value As Boolean)
                m_ShowCaptionPlusMinus = value
                m_Grid.Table.InvalidateLayout()
            End Set
        End Property
    End Class

    ''' <summary>Row heights, the row header, selection and sorting of the grouping grid.</summary>
    Public Class GridTableOptions
        Private ReadOnly m_Grid As GridGroupingControl
        Private m_ColumnHeaderRowHeight As Integer = 22
        Private m_RecordRowHeight As Integer = 20
        Private m_CaptionRowHeight As Integer = 22
        Private m_RowHeaderWidth As Integer = 17
        Private m_ShowRowHeader As Boolean = True
        Private m_ShowColumnHeaders As Boolean = True
        Private m_SelectionBackColor As Color = Color.Empty
        Private m_SelectionTextColor As Color = Color.Empty

        Friend Sub New(grid As GridGroupingControl)
            m_Grid = grid
        End Sub

        Private Sub Changed()
            m_Grid.Table.InvalidateLayout()
        End Sub

        Public Property ListBoxSelectionMode As SelectionMode = SelectionMode.None
        ''' <summary>
        ''' AllowSelection and ListBoxSelectionCurrentCellOptions are kept but unused here. A click
        ''' selects records only as ListBoxSelectionMode says, and no cell ranges are selected,
        ''' whereas the real grid lets the user select cell ranges as these flags allow.
        ''' </summary>
        Public Property AllowSelection As GridSelectionFlags = GridSelectionFlags.Any
        Public Property ListBoxSelectionCurrentCellOptions As GridListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.None
        ''' <summary>
        ''' Column headers cannot be dragged in this stub, so AllowDragColumns changes nothing. The
        ''' real grid lets the user move columns by dragging their headers.
        ''' </summary>
        Public Property AllowDragColumns As Boolean = True
        Public Property AllowSortColumns As Boolean = True

        Public Property SelectionBackColor As Color
            Get
                Return m_SelectionBackColor
            End Get
            Set(value As Color)
                m_SelectionBackColor = value
                Changed()
            End Set
        End Property

        Public Property SelectionTextColor As Color
            Get
                Return m_SelectionTextColor
            End Get
            Set(value As Color)
                m_SelectionTextColor = value
                Changed()
            End Set
        End Property

        Public Property ColumnHeaderRowHeight As Integer
            Get
                Return m_ColumnHeaderRowHeight
            End Get
            Set(value As Integer)
                m_ColumnHeaderRowHeight = Math.Max(0, value)
                Changed()
            End Set
        End Property

        Public Property RecordRowHeight As Integer
            Get
                Return m_RecordRowHeight
            End Get
            Set(value As Integer)
                m_RecordRowHeight = Math.Max(1, value)
                Changed()
            End Set
        End Property

        Public Property CaptionRowHeight As Integer
            Get
                Return m_CaptionRowHeight
            End Get
            Set(value As Integer)
                m_CaptionRowHeight = Math.Max(1, value)
                Changed()
            End Set
        End Property

        Public Property RowHeaderWidth As Integer
            Get
                Return m_RowHeaderWidth
            End Get
            Set(value As Integer)
                m_RowHeaderWidth = Math.Max(0, value)
                Changed()
            End Set
        End Property

        Public Property ShowRowHeader As Boolean
            Get
                Return m_ShowRowHeader
            End Get
            Set(value As Boolean)
                m_ShowRowHeader = value
                Changed()
            End Set
        End Property

        Public Property ShowColumnHeaders As Boolean
            Get
                Return m_ShowColumnHeaders
            End Get
            Set(value As Boolean)
                m_ShowColumnHeaders = value
                Changed()
            End Set
        End Property
    End Class

#Region "Descriptor"

    ''' <summary>A column of the bound table as the grid shows it: its header text and width.</summary>
    Public Class GridColumnDescriptor
        Private m_HeaderText As String
        Private m_Width As Integer = 100
        Friend m_SourceCaption As String
        Friend m_Owner As GridTableDescriptor

        Public Sub New(name As String)
            Me.Name = name
            MappingName = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property MappingName As String
        Public Property AllowSort As Boolean = True
        Public ReadOnly Property Appearance As New GridAppearance()

        ''' <summary>The header text set, else the bound column's caption, else the name.</summary>
        Public Property HeaderText As String
            Get
                If m_HeaderText IsNot Nothing Then Return m_HeaderText
                If Not String.IsNullOrEmpty(m_SourceCaption) Then Return m_SourceCaption
                Return Name
            End Get
            Set(value As String)
                m_HeaderText = value
                If m_Owner IsNot Nothing Then m_Owner.OnChanged()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(value As Integer)
                m_Width = Math.Max(0, value)
                If m_Owner IsNot Nothing Then m_Owner.OnChanged()
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>All columns of the bound table, by name or position.</summary>
    Public Class GridColumnDescriptorCollection
        Inherits Global.Syncfusion.Grouping.NamedDescriptorCollection(Of GridColumnDescriptor)

        Private ReadOnly m_Owner As GridTableDescriptor

        Friend Sub New(owner As GridTableDescriptor)
            MyBase.New(AddressOf owner.OnChanged, Function(c) c.Name)
            m_Owner = owner
        End Sub

        Public Function Add(name As String) As Integer
            Return Add(New GridColumnDescriptor(name))
        End Function

        Public Function Add(column As GridColumnDescriptor) As Integer
            If Not Contains(column.Name) Then column.m_Owner = m_Owner
            Return AddItem(column)
        End Function
    End Class

    ''' <summary>A column that is shown, by name.</summary>
    Public Class GridVisibleColumnDescriptor
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>The shown columns, in the order shown.</summary>
    Public Class GridVisibleColumnDescriptorCollection
        Inherits Global.Syncfusion.Grouping.NamedDescriptorCollection(Of GridVisibleColumnDescriptor)

        Friend Sub New(owner As GridTableDescriptor)
            MyBase.New(AddressOf owner.OnChanged, Function(c) c.Name)
        End Sub

        Public Overloads Function IndexOf(column As GridVisibleColumnDescriptor) As Integer
            Return m_Items.IndexOf(column)
        End Function

        Public Function Add(name As String) As Integer
            Return AddItem(New GridVisibleColumnDescriptor(name))
        End Function

        Public Sub Insert(index As Integer, name As String)
            AddItem(New GridVisibleColumnDescriptor(name), Math.Max(0, index))
        End Sub
    End Class

    ''' <summary>
    ''' How the bound table is shown: its columns, which are shown and in what order, and which the
    ''' records are grouped and sorted by. It is filled from the bound table's schema and kept when a
    ''' table of the same columns is bound again.
    ''' </summary>
    Public Class GridTableDescriptor
        Private ReadOnly m_Grid As GridGroupingControl

        Friend Sub New(grid As GridGroupingControl)
            m_Grid = grid
            Columns = New GridColumnDescriptorCollection(Me)
            VisibleColumns = New GridVisibleColumnDescriptorCollection(Me)
            GroupedColumns = New Global.Syncfusion.Grouping.SortColumnDescriptorCollection(AddressOf OnChanged)
            SortedColumns = New Global.Syncfusion.Grouping.SortColumnDescriptorCollection(AddressOf OnChanged)
        End Sub

        Public Property Name As String = ""
        Public ReadOnly Property Columns As GridColumnDescriptorCollection
        Public ReadOnly Property VisibleColumns As GridVisibleColumnDescriptorCollection
        Public ReadOnly Property GroupedColumns As Global.Syncfusion.Grouping.SortColumnDescriptorCollection
        Public ReadOnly Property SortedColumns As Global.Syncfusion.Grouping.SortColumnDescriptorCollection

        Public Function GetColumnDescriptor(name As String) As GridColumnDescriptor
            Return Columns(name)
        End Function

        Friend Sub OnChanged()
            m_Grid.Table.InvalidateLayout()
        End Sub

        ''' <summary>Adds the bound table's new columns (shown) and drops the columns it lacks.</summary>
        Friend Sub SyncWithSchema(tbl As DataTable)
            If tbl Is Nothing Then Return
            For Each dc As DataColumn In tbl.Columns
                Dim cd As GridColumnDescriptor = Columns(dc.ColumnName)
                If cd Is Nothing Then
                    cd = New GridColumnDescriptor(dc.ColumnName)
                    cd.m_SourceCaption = dc.Caption
                    Columns.Add(cd)
                    VisibleColumns.Add(dc.ColumnName)
                Else
                    cd.m_SourceCaption = dc.Caption
                End If
            Next
            Dim keep As Func(Of String, Boolean) = Function(n) tbl.Columns.Contains(n)
            Columns.Prune(keep)
            VisibleColumns.Prune(keep)
            GroupedColumns.Prune(keep)
            SortedColumns.Prune(keep)
            OnChanged()
        End Sub

        Friend Sub Reset()
            Columns.Clear()
            VisibleColumns.Clear()
            GroupedColumns.Clear()
            SortedColumns.Clear()
        End Sub
    End Class

#End Region

#Region "Table"

    ''' <summary>
    ''' The grouped table: its records in the bound table's order, grouped by the grouped columns and
    ''' sorted by the sorted columns, the rows shown (collapsed groups show only their caption), the
    ''' current record and the selected records. It is rebuilt lazily after a change.
    ''' </summary>
    Public Class GridTable
        Private ReadOnly m_Grid As GridGroupingControl
        Private ReadOnly m_Records As New List(Of Global.Syncfusion.Grouping.Record)
        Private ReadOnly m_Ordered As New List(Of Global.Syncfusion.Grouping.Record)
        Private ReadOnly m_Display As New List(Of Global.Syncfusion.Grouping.Element)
        Private ReadOnly m_HeaderRow As Global.Syncfusion.Grouping.ColumnHeaderRow
        Private ReadOnly m_Expanded As New Dictionary(Of String, Boolean)
        Private m_DefaultExpanded As Boolean
        Private m_Root As Global.Syncfusion.Grouping.Group
        Private m_Current As Global.Syncfusion.Grouping.Record
        Private m_RecordsDirty As Boolean = True
        Private m_LayoutDirty As Boolean = True
        Private m_Building As Boolean
        Friend m_GroupLevels As Integer
        Friend ReadOnly m_Fields As New List(Of GridColumnDescriptor)

        Friend Sub New(grid As GridGroupingControl)
            m_Grid = grid
            m_HeaderRow = New Global.Syncfusion.Grouping.ColumnHeaderRow(Me)
            Records = New Global.Syncfusion.Grouping.RecordsInTableCollection(Me)
            FilteredRecords = New Global.Syncfusion.Grouping.FilteredRecordsInTableCollection(Me)
            SelectedRecords = New Global.Syncfusion.Grouping.SelectedRecordsCollection(AddressOf OnSelectionChanged)
            DisplayElements = New Global.Syncfusion.Grouping.DisplayElementsInTableCollection(Me)
        End Sub

        Public ReadOnly Property Records As Global.Syncfusion.Grouping.RecordsInTableCollection
        Public ReadOnly Property FilteredRecords As Global.Syncfusion.Grouping.FilteredRecordsInTableCollection
        Public ReadOnly Property SelectedRecords As Global.Syncfusion.Grouping.SelectedRecordsCollection
        Public ReadOnly Property DisplayElements As Global.Syncfusion.Grouping.DisplayElementsInTableCollection

        Public ReadOnly Property TableDescriptor As GridTableDescriptor
            Get
                Return m_Grid.TableDescriptor
            End Get
        End Property

        Public ReadOnly Property Appearance As GridAppearance
            Get
                Return m_Grid.Appearance
            End Get
        End Property

        ''' <summary>The current record; setting it expands the groups that hold it.</summary>
        Public Property CurrentRecord As Global.Syncfusion.Grouping.Record
            Get
                Return m_Current
            End Get
            Set(value As Global.Syncfusion.Grouping.Record)
                m_Current = value
                If value IsNot Nothing Then ExpandGroupsOf(value)
                m_Grid.OnTableChanged()
            End Set
        End Property

        Public Sub ExpandAllGroups()
            m_Expanded.Clear()
            m_DefaultExpanded = True
            InvalidateLayout()
        End Sub

        Friend Sub ResetGroupState()
            m_Expanded.Clear()
            m_DefaultExpanded = False
        End Sub

        Friend Sub ExpandGroupsOf(rec As Global.Syncfusion.Grouping.Record)
            EnsureBuilt()
            Dim g As Global.Syncfusion.Grouping.Group = rec.ParentGroup
            While g IsNot Nothing
                If g.ParentGroup IsNot Nothing AndAlso Not g.IsExpanded Then g.IsExpanded = True
                g = g.ParentGroup
            End While
        End Sub

        Friend Function GetGroupExpanded(g As Global.Syncfusion.Grouping.Group) As Boolean
            If g.ParentGroup Is Nothing Then Return True
            Dim v As Boolean
            If m_Expanded.TryGetValue(g.m_Key, v) Then Return v
            Return m_DefaultExpanded
        End Function

        Friend Sub SetGroupExpanded(g As Global.Syncfusion.Grouping.Group, value As Boolean)
            If g.ParentGroup Is Nothing Then Return
            m_Expanded(g.m_Key) = value
            InvalidateLayout()
        End Sub

        Private Sub OnSelectionChanged()
            m_Grid.OnTableChanged()
        End Sub

        Friend Sub InvalidateRecords()
            m_RecordsDirty = True
            m_Grid.OnTableChanged()
        End Sub

        Friend Sub InvalidateLayout()
            m_LayoutDirty = True
            m_Grid.OnTableChanged()
        End Sub

        Friend ReadOnly Property OrderedRecords As List(Of Global.Syncfusion.Grouping.Record)
            Get
                EnsureBuilt()
                Return m_Ordered
            End Get
        End Property

        ''' <summary>The rows shown: the column header row, then captions and records.</summary>
        Friend ReadOnly Property DisplayList As List(Of Global.Syncfusion.Grouping.Element)
            Get
                EnsureBuilt()
                Return m_Display
            End Get
        End Property

        Friend Sub EnsureBuilt()
            If m_Building OrElse Not (m_RecordsDirty OrElse m_LayoutDirty) Then Return
            m_Building = True
            Try
                If m_RecordsDirty Then
                    m_RecordsDirty = False
                    BuildRecords()
                    m_LayoutDirty = True
                End If
                If m_LayoutDirty Then
                    m_LayoutDirty = False
                    BuildLayout()
                End If
            Finally
                m_Building = False
            End Try
        End Sub

        ''' <summary>One record per row of the bound view; a row already known keeps its record.</summary>
        Private Sub BuildRecords()
            Dim old As New Dictionary(Of DataRow, Global.Syncfusion.Grouping.Record)
            For Each r As Global.Syncfusion.Grouping.Record In m_Records
                old(r.m_Row) = r
            Next
            m_Records.Clear()
            Dim view As DataView = m_Grid.BoundView
            If view IsNot Nothing Then
                For i As Integer = 0 To view.Count - 1
                    Dim row As DataRow = view(i).Row
                    Dim rec As Global.Syncfusion.Grouping.Record = Nothing
                    If Not old.TryGetValue(row, rec) Then rec = New Global.Syncfusion.Grouping.Record(Me, row)
                    m_Records.Add(rec)
                Next
            End If
            Dim present As New HashSet(Of Global.Syncfusion.Grouping.Record)(m_Records)
            SelectedRecords.Prune(Function(r) present.Contains(r))
            If m_Current IsNot Nothing AndAlso Not present.Contains(m_Current) Then m_Current = Nothing
        End Sub

        ''' <summary>Orders values: Nothing first, then by the default comparer, else by text.</summary>
        Friend Shared Function CompareValues(a As Object, b As Object) As Integer
            If a Is Nothing Then Return If(b Is Nothing, 0, -1)
            If b Is Nothing Then Return 1
            Try
                Return Comparer.Default.Compare(a, b)
            Catch
                Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture)
            End Try
        End Function

        Private Sub BuildLayout()
            Dim desc As GridTableDescriptor = m_Grid.TableDescriptor
            Dim view As DataView = m_Grid.BoundView
            Dim schema As DataTable = If(view IsNot Nothing, view.Table, Nothing)
            Dim hasColumn As Func(Of String, Boolean) = Function(n) schema IsNot Nothing AndAlso schema.Columns.Contains(n)

            Dim grouped As New List(Of Global.Syncfusion.Grouping.SortColumnDescriptor)
            For Each sc As Global.Syncfusion.Grouping.SortColumnDescriptor In desc.GroupedColumns
                If hasColumn(sc.Name) Then grouped.Add(sc)
            Next
            Dim keys As New List(Of Global.Syncfusion.Grouping.SortColumnDescriptor)(grouped)
            For Each sc As Global.Syncfusion.Grouping.SortColumnDescriptor In desc.SortedColumns
                If hasColumn(sc.Name) AndAlso Not keys.Exists(Function(k) String.Equals(k.Name, sc.Name, StringComparison.OrdinalIgnoreCase)) Then keys.Add(sc)
            Next
            m_GroupLevels = grouped.Count

            m_Fields.Clear()
            For Each vc As GridVisibleColumnDescriptor In desc.VisibleColumns
                Dim cd As GridColumnDescriptor = desc.Columns(vc.Name)
                If cd IsNot Nothing AndAlso hasColumn(cd.Name) Then m_Fields.Add(cd)
            Next

            ' Sorted by the grouped then the sorted columns; ties keep the bound order.
            Dim position As New Dictionary(Of Global.Syncfusion.Grouping.Record, Integer)
            For i As Integer = 0 To m_Records.Count - 1
                position(m_Records(i)) = i
            Next
            Dim list As New List(Of Global.Syncfusion.Grouping.Record)(m_Records)
            If keys.Count > 0 Then
                list.Sort(Function(a, b)
                              For Each k As Global.Syncfusion.Grouping.SortColumnDescriptor In keys
                                  Dim c As Integer = CompareValues(a.GetValue(k.Name), b.GetValue(k.Name))
                                  If k.SortDirection = ListSortDirection.Descending Then c = -c
                                  If c <> 0 Then Return c
                              Next
                              Return position(a).CompareTo(position(b))
                          End Function)
            End If

            m_Root = New Global.Syncfusion.Grouping.Group(Me, Nothing, Nothing, Nothing, 0, "")
            BuildGroups(m_Root, list, grouped, 0)

            m_Ordered.Clear()
            CollectRecords(m_Root)
            m_Display.Clear()
            m_Display.Add(m_HeaderRow)
            AddDisplayRows(m_Root)
        End Sub

        Private Sub BuildGroups(parent As Global.Syncfusion.Grouping.Group, recs As List(Of Global.Syncfusion.Grouping.Record), grouped As List(Of Global.Syncfusion.Grouping.SortColumnDescriptor), level As Integer)
            parent.m_RecordCount = recs.Count
            If level >= grouped.Count Then
                For i As Integer = 0 To recs.Count - 1
                    recs(i).m_Group = parent
                    recs(i).m_IndexInGroup = i
                    parent.m_Records.Add(recs(i))
                Next
                Return
            End If
            Dim col As Global.Syncfusion.Grouping.SortColumnDescriptor = grouped(level)
            Dim current As Global.Syncfusion.Grouping.Group = Nothing
            Dim currentRecs As List(Of Global.Syncfusion.Grouping.Record) = Nothing
            Dim parts As New List(Of KeyValuePair(Of Global.Syncfusion.Grouping.Group, List(Of Global.Syncfusion.Grouping.Record)))
            For Each r As Global.Syncfusion.Grouping.Record In recs
                Dim v As Object = r.GetValue(col.Name)
                If current Is Nothing OrElse CompareValues(current.Category, v) <> 0 Then
                    current = New Global.Syncfusion.Grouping.Group(Me, parent, col, v, level + 1, parent.m_Key & ChrW(1) & col.Name & "=" & Convert.ToString(v))
                    currentRecs = New List(Of Global.Syncfusion.Grouping.Record)
                    parent.m_Groups.Add(current)
                    parts.Add(New KeyValuePair(Of Global.Syncfusion.Grouping.Group, List(Of Global.Syncfusion.Grouping.Record))(current, currentRecs))
                End If
                currentRecs.Add(r)
            Next
            For Each p As KeyValuePair(Of Global.Syncfusion.Grouping.Group, List(Of Global.Syncfusion.Grouping.Record)) In parts
                BuildGroups(p.Key, p.Value, grouped, level + 1)
            Next
        End Sub

        Private Sub CollectRecords(g As Global.Syncfusion.Grouping.Group)
            If g.m_Groups.Count > 0 Then
                For Each sg As Global.Syncfusion.Grouping.Group In g.m_Groups
                    CollectRecords(sg)
                Next
            Else
                m_Ordered.AddRange(g.m_Records)
            End If
        End Sub

        Private Sub AddDisplayRows(g As Global.Syncfusion.Grouping.Group)
            Dim isRoot As Boolean = g.ParentGroup Is Nothing
            Dim showCaption As Boolean = If(isRoot, m_Grid.TopLevelGroupOptions.ShowCaption, m_Grid.ChildGroupOptions.ShowCaption)
            If showCaption Then m_Display.Add(g.Caption)
            If isRoot OrElse Not showCaption OrElse g.IsExpanded Then
                If g.m_Groups.Count > 0 Then
                    For Each sg As Global.Syncfusion.Grouping.Group In g.m_Groups
                        AddDisplayRows(sg)
                    Next
                Else
                    m_Display.AddRange(g.m_Records)
                End If
            End If
        End Sub
    End Class

    ''' <summary>The grouped table seen as rows and columns of cells.</summary>
    Public Class GridTableModel
        Private ReadOnly m_Grid As GridGroupingControl

        Friend Sub New(grid As GridGroupingControl)
            m_Grid = grid
            RowHeights = New GridRowColSizeIndexer(Function(i) m_Grid.TableControl.RowHeightAt(i), True)
            ColWidths = New GridRowColSizeIndexer(Function(i) m_Grid.TableControl.ColWidthAt(i), True)
        End Sub

        Public ReadOnly Property Table As GridTable
            Get
                Return m_Grid.Table
            End Get
        End Property

        Public Property EnableLegacyStyle As Boolean = True

        ''' <summary>The number of rows shown (row 1 is the column header row).</summary>
        Public ReadOnly Property RowCount As Integer
            Get
                Return m_Grid.Table.DisplayList.Count
            End Get
        End Property

        ''' <summary>Group indent columns plus shown columns (column 0 is the row header).</summary>
        Public ReadOnly Property ColCount As Integer
            Get
                Return m_Grid.TableControl.ModelColCount
            End Get
        End Property

        Public ReadOnly Property RowHeights As GridRowColSizeIndexer
        Public ReadOnly Property ColWidths As GridRowColSizeIndexer

        Public ReadOnly Property SelectedRanges As GridRangeInfoList
            Get
                Return m_Grid.TableControl.Selections.Ranges
            End Get
        End Property

        ''' <summary>The style of a cell, as it is drawn (QueryCellStyleInfo is raised for it).</summary>
        Default Public ReadOnly Property Item(rowIndex As Integer, colIndex As Integer) As GridStyleInfo
            Get
                Return m_Grid.TableControl.QueryCellStyle(rowIndex, colIndex)
            End Get
        End Property
    End Class

#End Region

#Region "Drawing surface"

    ''' <summary>
    ''' Draws the grouped table and handles the mouse and keys. The column header row stays at the top;
    ''' the rows below it scroll. Columns: 0 the row header, 1 … G the group indents (one per grouped
    ''' column), then the shown columns. Rows: 1 the column header row, then the rows shown.
    ''' </summary>
    Public Class GridTableControl
        Inherits Control

        Private Const INDENT_WIDTH As Integer = 18
        Private Shared ReadOnly HeaderBack As Color = Color.FromArgb(240, 240, 240)
        Private Shared ReadOnly HeaderLine As Color = Color.FromArgb(190, 190, 190)
        Private Shared ReadOnly GridLine As Color = Color.FromArgb(218, 218, 218)
        Private Shared ReadOnly CaptionBack As Color = Color.FromArgb(228, 233, 240)

        Private ReadOnly m_Grid As GridGroupingControl
        Private ReadOnly m_VScroll As New VScrollBar()
        Private ReadOnly m_HScroll As New HScrollBar()
        Private ReadOnly m_Fonts As New Dictionary(Of String, System.Drawing.Font)
        Private m_VOffset As Integer
        Private m_HOffset As Integer
        Private m_InUpdate As Boolean
        Private m_PendingScroll As Global.Syncfusion.Grouping.Record
        Friend m_ScrollDirty As Boolean = True

        Friend Sub New(grid As GridGroupingControl)
            m_Grid = grid
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            TabStop = True
            Selections = New GridSelections(AddressOf Invalidate)
            CurrentCell = New GridCurrentCell(AddressOf CurrentRowIndex, Function() If(m_Grid.Table.CurrentRecord Is Nothing, 0, m_Grid.Table.m_GroupLevels + 1))
            m_VScroll.Visible = False
            m_HScroll.Visible = False
            AddHandler m_VScroll.ValueChanged, AddressOf OnScrollValueChanged
            AddHandler m_HScroll.ValueChanged, AddressOf OnScrollValueChanged
            Controls.Add(m_VScroll)
            Controls.Add(m_HScroll)
        End Sub

        Public ReadOnly Property Selections As GridSelections
        Public ReadOnly Property CurrentCell As GridCurrentCell

        Public ReadOnly Property Table As GridTable
            Get
                Return m_Grid.Table
            End Get
        End Property

        Public ReadOnly Property TableDescriptor As GridTableDescriptor
            Get
                Return m_Grid.TableDescriptor
            End Get
        End Property

        Private ReadOnly Property Options As GridTableOptions
            Get
                Return m_Grid.TableOptions
            End Get
        End Property

        ''' <summary>Expands the groups holding the record and scrolls it into view.</summary>
        Public Sub ScrollInView(record As Global.Syncfusion.Grouping.Record)
            If record Is Nothing Then Return
            m_Grid.Table.ExpandGroupsOf(record)
            m_PendingScroll = record
            UpdateScrollBars()
            Invalidate()
        End Sub

        Private Function CurrentRowIndex() As Integer
            Dim cur As Global.Syncfusion.Grouping.Record = m_Grid.Table.CurrentRecord
            If cur Is Nothing Then Return 0
            Return m_Grid.Table.DisplayList.IndexOf(cur) + 1
        End Function

#Region "Metrics"

        Friend ReadOnly Property ModelColCount As Integer
            Get
                Dim t As GridTable = m_Grid.Table
                t.EnsureBuilt()
                Return t.m_GroupLevels + t.m_Fields.Count
            End Get
        End Property

        Friend Function ColWidthAt(col As Integer) As Integer
            Dim t As GridTable = m_Grid.Table
            t.EnsureBuilt()
            If col = 0 Then Return If(Options.ShowRowHeader, Options.RowHeaderWidth, 0)
            If col <= t.m_GroupLevels Then Return INDENT_WIDTH
            Dim f As Integer = col - t.m_GroupLevels - 1
            If f < t.m_Fields.Count Then Return t.m_Fields(f).Width
            Return 0
        End Function

        Friend Function RowHeightAt(row As Integer) As Integer
            Dim list As List(Of Global.Syncfusion.Grouping.Element) = m_Grid.Table.DisplayList
            If row < 1 OrElse row > list.Count Then Return 0
            Return HeightOf(list(row - 1))
        End Function

        Private Function HeightOf(el As Global.Syncfusion.Grouping.Element) As Integer
            Select Case el.Kind
                Case Global.Syncfusion.Grouping.DisplayElementKind.ColumnHeader
                    Return If(Options.ShowColumnHeaders, Options.ColumnHeaderRowHeight, 0)
                Case Global.Syncfusion.Grouping.DisplayElementKind.Caption
                    Return Options.CaptionRowHeight
                Case Else
                    Return Options.RecordRowHeight
            End Select
        End Function

        ''' <summary>The left edge of each column (0 … ColCount) and, last, the total width.</summary>
        Private Function ColumnLefts() As Integer()
            Dim n As Integer = ModelColCount
            Dim x(n + 1) As Integer
            For c As Integer = 0 To n
                x(c + 1) = x(c) + ColWidthAt(c)
            Next
            Return x
        End Function

        Private Function BodyHeight() As Integer
            Dim list As List(Of Global.Syncfusion.Grouping.Element) = m_Grid.Table.DisplayList
            Dim h As Integer = 0
            For i As Integer = 1 To list.Count - 1
                h += HeightOf(list(i))
            Next
            Return h
        End Function

        Private Function HeaderHeight() As Integer
            Return HeightOf(m_Grid.Table.DisplayList(0))
        End Function

        ''' <summary>The client area less the scroll bars shown.</summary>
        Private Function DataArea() As Rectangle
            Dim w As Integer = ClientSize.Width - If(m_VScroll.Visible, m_VScroll.Width, 0)
            Dim h As Integer = ClientSize.Height - If(m_HScroll.Visible, m_HScroll.Height, 0)
            Return New Rectangle(0, 0, Math.Max(0, w), Math.Max(0, h))
        End Function

        ''' <summary>Shows the scroll bars that are needed and keeps the offsets in range.</summary>
        Friend Sub UpdateScrollBars()
            If m_InUpdate Then Return
            m_InUpdate = True
            Try
                m_Grid.Table.EnsureBuilt()
                Dim cw As Integer = ClientSize.Width, ch As Integer = ClientSize.Height
                Dim totalW As Integer = ColumnLefts().Last()
                Dim headerH As Integer = HeaderHeight(), bodyH As Integer = BodyHeight()
                Dim sbw As Integer = SystemInformation.VerticalScrollBarWidth
                Dim sbh As Integer = SystemInformation.HorizontalScrollBarHeight
                Dim needV As Boolean = False, needH As Boolean = False
                For pass As Integer = 1 To 2
                    needV = bodyH > ch - If(needH, sbh, 0) - headerH
                    needH = totalW > cw - If(needV, sbw, 0)
                Next
                Dim areaW As Integer = Math.Max(0, cw - If(needV, sbw, 0))
                Dim areaH As Integer = Math.Max(0, ch - If(needH, sbh, 0))
                Dim viewBody As Integer = Math.Max(0, areaH - headerH)

                If m_PendingScroll IsNot Nothing Then
                    Dim list As List(Of Global.Syncfusion.Grouping.Element) = m_Grid.Table.DisplayList
                    Dim y As Integer = 0
                    For i As Integer = 1 To list.Count - 1
                        Dim h As Integer = HeightOf(list(i))
                        If list(i) Is m_PendingScroll Then
                            If y < m_VOffset Then
                                m_VOffset = y
                            ElseIf y + h > m_VOffset + viewBody Then
                                m_VOffset = y + h - viewBody
                            End If
                            Exit For
                        End If
                        y += h
                    Next
                End If
                m_VOffset = Math.Max(0, Math.Min(m_VOffset, bodyH - viewBody))
                m_HOffset = Math.Max(0, Math.Min(m_HOffset, totalW - areaW))

                m_VScroll.Visible = needV
                If needV Then
                    m_VScroll.SetBounds(cw - sbw, 0, sbw, areaH)
                    m_VScroll.Minimum = 0
                    m_VScroll.Maximum = Math.Max(0, bodyH - 1)
                    m_VScroll.LargeChange = Math.Max(1, viewBody)
                    m_VScroll.SmallChange = Math.Max(1, Options.RecordRowHeight)
                    m_VScroll.Value = m_VOffset
                End If
                m_HScroll.Visible = needH
                If needH Then
                    m_HScroll.SetBounds(0, ch - sbh, areaW, sbh)
                    m_HScroll.Minimum = 0
                    m_HScroll.Maximum = Math.Max(0, totalW - 1)
                    m_HScroll.LargeChange = Math.Max(1, areaW)
                    m_HScroll.SmallChange = 20
                    m_HScroll.Value = m_HOffset
                End If
                m_ScrollDirty = False
            Finally
                m_InUpdate = False
            End Try
        End Sub

        Private Sub OnScrollValueChanged(sender As Object, e As EventArgs)
            If m_InUpdate Then Return
            m_PendingScroll = Nothing
            m_VOffset = m_VScroll.Value
            m_HOffset = m_HScroll.Value
            Invalidate()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            UpdateScrollBars()
            Invalidate()
        End Sub

#End Region

#Region "Cell styles"

        Private Shared Function FormatValue(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return Convert.ToString(v, Globalization.CultureInfo.CurrentCulture)
        End Function

        ''' <summary>The caption text of a group: "&lt;column header&gt;: &lt;value&gt; - &lt;n&gt; Items".</summary>
        Private Function CaptionText(g As Global.Syncfusion.Grouping.Group) As String
            Dim n As String = g.GetRecordCount().ToString() & " Items"
            If g.GroupedColumn Is Nothing Then Return n
            Dim cd As GridColumnDescriptor = m_Grid.TableDescriptor.Columns(g.GroupedColumn.Name)
            Dim header As String = If(cd IsNot Nothing, cd.HeaderText, g.GroupedColumn.Name)
            Return header & ": " & FormatValue(g.Category) & " - " & n
        End Function

        Private Sub ApplyHeaderDefaults(st As GridTableCellStyleInfo)
            Dim mc As GridMetroColors = m_Grid.MetroColors
            st.BackColor = If(mc IsNot Nothing AndAlso Not mc.HeaderColor.NormalColor.IsEmpty, mc.HeaderColor.NormalColor, HeaderBack)
            st.TextColor = If(mc IsNot Nothing AndAlso Not mc.HeaderTextColor.NormalTextColor.IsEmpty, mc.HeaderTextColor.NormalTextColor, Color.Black)
        End Sub

        ''' <summary>
        ''' The style of a cell: built from the appearance styles for its kind, given its text, and then
        ''' handed to QueryCellStyleInfo.
        ''' </summary>
        Friend Function QueryCellStyle(rowIndex As Integer, colIndex As Integer) As GridTableCellStyleInfo
            Dim t As GridTable = m_Grid.Table
            Dim list As List(Of Global.Syncfusion.Grouping.Element) = t.DisplayList
            Dim el As Global.Syncfusion.Grouping.Element = If(rowIndex >= 1 AndAlso rowIndex <= list.Count, list(rowIndex - 1), Nothing)
            Dim id As New GridTableCellStyleInfoIdentity(t, rowIndex, colIndex, el)
            Dim st As New GridTableCellStyleInfo()
            st.TableCellIdentity = id
            Dim app As GridAppearance = m_Grid.Appearance
            Dim levels As Integer = t.m_GroupLevels
            Dim field As GridColumnDescriptor = Nothing
            If colIndex > levels AndAlso colIndex - levels - 1 < t.m_Fields.Count Then field = t.m_Fields(colIndex - levels - 1)

            If el Is Nothing Then
                id.TableCellType = GridTableCellType.None
                st.ModifyStyle(app.AnyCell)
            Else
                Select Case el.Kind
                    Case Global.Syncfusion.Grouping.DisplayElementKind.ColumnHeader
                        ApplyHeaderDefaults(st)
                        st.ModifyStyle(app.AnyCell)
                        st.ModifyStyle(app.AnyHeaderCell)
                        If colIndex = 0 Then
                            id.TableCellType = GridTableCellType.ColumnHeaderRowHeaderCell
                            st.ModifyStyle(app.RowHeaderCell)
                        ElseIf field Is Nothing Then
                            id.TableCellType = GridTableCellType.ColumnHeaderIndentCell
                            st.ModifyStyle(app.ColumnHeaderCell)
                        Else
                            id.TableCellType = GridTableCellType.ColumnHeaderCell
                            id.Column = field
                            st.ModifyStyle(app.ColumnHeaderCell)
                            st.ModifyStyle(field.Appearance.AnyHeaderCell)
                            st.ModifyStyle(field.Appearance.ColumnHeaderCell)
                            st.Text = field.HeaderText
                        End If
                    Case Global.Syncfusion.Grouping.DisplayElementKind.Caption
                        Dim g As Global.Syncfusion.Grouping.Group = el.ParentGroup
                        Dim first As Integer = Math.Max(1, g.Level)
                        If colIndex = 0 Then
                            id.TableCellType = GridTableCellType.GroupCaptionRowHeaderCell
                            ApplyHeaderDefaults(st)
                            st.ModifyStyle(app.AnyCell)
                            st.ModifyStyle(app.AnyHeaderCell)
                            st.ModifyStyle(app.RowHeaderCell)
                        ElseIf colIndex < first Then
                            id.TableCellType = GridTableCellType.GroupIndentCell
                            st.BackColor = Color.White
                            st.ModifyStyle(app.AnyCell)
                            st.ModifyStyle(app.AnyGroupCell)
                            st.ModifyStyle(app.GroupIndentCell)
                        Else
                            id.TableCellType = GridTableCellType.GroupCaptionCell
                            id.GroupedColumn = g.GroupedColumn
                            If g.GroupedColumn IsNot Nothing Then id.Column = m_Grid.TableDescriptor.Columns(g.GroupedColumn.Name)
                            st.BackColor = CaptionBack
                            st.TextColor = Color.Black
                            st.WrapText = False
                            st.ModifyStyle(app.AnyCell)
                            st.ModifyStyle(app.AnyGroupCell)
                            st.ModifyStyle(app.GroupCaptionCell)
                            st.CellValue = g.Category
                            st.Text = CaptionText(g)
                        End If
                    Case Else
                        Dim rec As Global.Syncfusion.Grouping.Record = el.GetRecord()
                        If colIndex = 0 Then
                            id.TableCellType = GridTableCellType.RecordRowHeaderCell
                            ApplyHeaderDefaults(st)
                            st.ModifyStyle(app.AnyCell)
                            st.ModifyStyle(app.AnyHeaderCell)
                            st.ModifyStyle(app.RowHeaderCell)
                        ElseIf field Is Nothing Then
                            id.TableCellType = GridTableCellType.GroupIndentCell
                            st.BackColor = Color.White
                            st.ModifyStyle(app.AnyCell)
                            st.ModifyStyle(app.AnyGroupCell)
                            st.ModifyStyle(app.GroupIndentCell)
                        Else
                            Dim alternate As Boolean = rec IsNot Nothing AndAlso rec.m_IndexInGroup Mod 2 = 1
                            id.TableCellType = If(alternate, GridTableCellType.AlternateRecordFieldCell, GridTableCellType.RecordFieldCell)
                            id.Column = field
                            st.BackColor = Color.White
                            st.TextColor = Color.Black
                            st.ModifyStyle(app.AnyCell)
                            st.ModifyStyle(app.AnyRecordFieldCell)
                            st.ModifyStyle(app.RecordFieldCell)
                            If alternate Then st.ModifyStyle(app.AlternateRecordFieldCell)
                            st.ModifyStyle(field.Appearance.AnyCell)
                            st.ModifyStyle(field.Appearance.AnyRecordFieldCell)
                            Dim v As Object = If(rec IsNot Nothing, rec.GetValue(field.Name), Nothing)
                            st.CellValue = v
                            st.Text = FormatValue(v)
                        End If
                End Select
            End If
            m_Grid.RaiseQueryCellStyleInfo(New GridTableCellStyleInfoEventArgs(id, st))
            Return st
        End Function

        Private Function SafeQueryCellStyle(rowIndex As Integer, colIndex As Integer) As GridTableCellStyleInfo
            Try
                Return QueryCellStyle(rowIndex, colIndex)
            Catch ex As Exception
                Debug.WriteLine("Grid cell style: " & ex.Message)
                Return New GridTableCellStyleInfo()
            End Try
        End Function

        Private Function GetFont(st As GridStyleInfo) As System.Drawing.Font
            If Not st.HasValue("Font") Then Return Font
            Dim key As String = st.Font.GetKey(Font)
            Dim f As System.Drawing.Font = Nothing
            If Not m_Fonts.TryGetValue(key, f) Then
                f = st.Font.GetGdiFont(Font)
                m_Fonts(key) = f
            End If
            Return f
        End Function

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            ClearFonts()
            MyBase.OnFontChanged(e)
        End Sub

        Private Sub ClearFonts()
            For Each f As System.Drawing.Font In m_Fonts.Values
                f.Dispose()
            Next
            m_Fonts.Clear()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then ClearFonts()
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region "Painting"

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If m_ScrollDirty Then UpdateScrollBars()
            Dim g As Graphics = e.Graphics
            Dim t As GridTable = m_Grid.Table
            Dim list As List(Of Global.Syncfusion.Grouping.Element) = t.DisplayList
            Using b As New SolidBrush(BackColor)
                g.FillRectangle(b, ClientRectangle)
            End Using
            Dim area As Rectangle = DataArea()
            Dim xs() As Integer = ColumnLefts()
            Dim headerH As Integer = HeaderHeight()

            Dim body As New Rectangle(area.X, area.Y + headerH, area.Width, Math.Max(0, area.Height - headerH))
            If body.Height > 0 Then
                g.SetClip(body)
                Dim y As Integer = body.Y - m_VOffset
                For i As Integer = 1 To list.Count - 1
                    Dim h As Integer = HeightOf(list(i))
                    If y + h > body.Top Then PaintRow(g, i + 1, list(i), y, h, xs)
                    y += h
                    If y >= body.Bottom Then Exit For
                Next
                g.ResetClip()
            End If
            If headerH > 0 AndAlso area.Height > 0 Then
                g.SetClip(New Rectangle(area.X, area.Y, area.Width, Math.Min(headerH, area.Height)))
                PaintRow(g, 1, list(0), area.Y, headerH, xs)
                g.ResetClip()
            End If
            If m_VScroll.Visible AndAlso m_HScroll.Visible Then
                Using b As New SolidBrush(SystemColors.Control)
                    g.FillRectangle(b, New Rectangle(m_VScroll.Left, m_HScroll.Top, m_VScroll.Width, m_HScroll.Height))
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintRow(g As Graphics, rowIndex As Integer, el As Global.Syncfusion.Grouping.Element, y As Integer, h As Integer, xs() As Integer)
            Dim x0 As Integer = -m_HOffset
            Dim n As Integer = xs.Length - 2
            If el.Kind = Global.Syncfusion.Grouping.DisplayElementKind.Caption Then
                Dim first As Integer = Math.Max(1, el.ParentGroup.Level)
                For c As Integer = 0 To Math.Min(first - 1, n)
                    Dim w As Integer = xs(c + 1) - xs(c)
                    If w > 0 Then PaintCell(g, New Rectangle(x0 + xs(c), y, w, h), SafeQueryCellStyle(rowIndex, c), el)
                Next
                If first <= n Then
                    Dim rect As New Rectangle(x0 + xs(first), y, xs(n + 1) - xs(first), h)
                    If rect.Width > 0 Then PaintCaption(g, rect, SafeQueryCellStyle(rowIndex, first), el.ParentGroup)
                End If
            Else
                For c As Integer = 0 To n
                    Dim w As Integer = xs(c + 1) - xs(c)
                    If w > 0 Then PaintCell(g, New Rectangle(x0 + xs(c), y, w, h), SafeQueryCellStyle(rowIndex, c), el)
                Next
            End If
        End Sub

        Private Shared Sub FillRect(g As Graphics, color As Color, rect As Rectangle)
            If color.IsEmpty OrElse color.A = 0 Then Return
            Using b As New SolidBrush(color)
                g.FillRectangle(b, rect)
            End Using
        End Sub

        Private Shared Sub DrawLine(g As Graphics, color As Color, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
            Using p As New Pen(color)
                g.DrawLine(p, x1, y1, x2, y2)
            End Using
        End Sub

        Private Sub DrawText(g As Graphics, st As GridStyleInfo, color As Color, rect As Rectangle)
            Dim text As String = st.Text
            If String.IsNullOrEmpty(text) OrElse rect.Width <= 0 OrElse rect.Height <= 0 Then Return
            Using sf As New StringFormat()
                Select Case st.HorizontalAlignment
                    Case GridHorizontalAlignment.Center
                        sf.Alignment = StringAlignment.Center
                    Case GridHorizontalAlignment.Right
                        sf.Alignment = StringAlignment.Far
                    Case Else
                        sf.Alignment = StringAlignment.Near
                End Select
                Select Case st.VerticalAlignment
                    Case GridVerticalAlignment.Top
                        sf.LineAlignment = StringAlignment.Near
                    Case GridVerticalAlignment.Bottom
                        sf.LineAlignment = StringAlignment.Far
                    Case Else
                        sf.LineAlignment = StringAlignment.Center
                End Select
                sf.Trimming = StringTrimming.EllipsisCharacter
                If Not st.WrapText Then sf.FormatFlags = StringFormatFlags.NoWrap
                Using b As New SolidBrush(If(color.IsEmpty, Color.Black, color))
                    g.DrawString(text, GetFont(st), b, New RectangleF(rect.X + 3, rect.Y + 1, rect.Width - 6, rect.Height - 2), sf)
                End Using
            End Using
        End Sub

        Private Shared Sub DrawStyleBorders(g As Graphics, st As GridStyleInfo, rect As Rectangle)
            If Not st.HasValue("Borders") Then Return
            Dim b As GridBordersInfo = st.Borders
            Dim draw As Action(Of GridBorder, Integer, Integer, Integer, Integer) =
                Sub(bd, x1, y1, x2, y2)
                    If bd Is Nothing OrElse bd.Style = GridBorderStyle.None OrElse bd.Style = GridBorderStyle.NotSet Then Return
                    Using p As New Pen(If(bd.Color.IsEmpty, Color.Black, bd.Color), bd.Width)
                        Select Case bd.Style
                            Case GridBorderStyle.Dashed
                                p.DashStyle = DashStyle.Dash
                            Case GridBorderStyle.Dotted
                                p.DashStyle = DashStyle.Dot
                            Case GridBorderStyle.DashDot
                                p.DashStyle = DashStyle.DashDot
                            Case GridBorderStyle.DashDotDot
                                p.DashStyle = DashStyle.DashDotDot
                        End Select
                        g.DrawLine(p, x1, y1, x2, y2)
                    End Using
                End Sub
            draw(b.Top, rect.Left, rect.Top, rect.Right - 1, rect.Top)
            draw(b.Bottom, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
            draw(b.Left, rect.Left, rect.Top, rect.Left, rect.Bottom - 1)
            draw(b.Right, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
        End Sub

        Private Function SelectionBack() As Color
            Dim c As Color = Options.SelectionBackColor
            If c.IsEmpty Then c = m_Grid.AlphaBlendSelectionColor
            Return c
        End Function

        Private Sub PaintCell(g As Graphics, rect As Rectangle, st As GridTableCellStyleInfo, el As Global.Syncfusion.Grouping.Element)
            Dim id As GridTableCellStyleInfoIdentity = st.TableCellIdentity
            Dim kind As GridTableCellType = If(id IsNot Nothing, id.TableCellType, GridTableCellType.None)
            Dim textColor As Color = st.TextColor
            FillRect(g, If(st.BackColor.IsEmpty, Color.White, st.BackColor), rect)

            Select Case kind
                Case GridTableCellType.ColumnHeaderCell, GridTableCellType.ColumnHeaderIndentCell, GridTableCellType.ColumnHeaderRowHeaderCell,
                     GridTableCellType.GroupCaptionRowHeaderCell, GridTableCellType.RecordRowHeaderCell
                    DrawLine(g, HeaderLine, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                    DrawLine(g, HeaderLine, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
                    If kind = GridTableCellType.RecordRowHeaderCell AndAlso el IsNot Nothing AndAlso el Is m_Grid.Table.CurrentRecord Then
                        Dim cx As Integer = rect.Left + rect.Width \ 2, cy As Integer = rect.Top + rect.Height \ 2
                        Using b As New SolidBrush(Color.Black)
                            g.FillPolygon(b, {New Point(cx - 2, cy - 4), New Point(cx + 2, cy), New Point(cx - 2, cy + 4)})
                        End Using
                    End If
                    If kind = GridTableCellType.ColumnHeaderCell AndAlso id.Column IsNot Nothing Then
                        Dim sc As Global.Syncfusion.Grouping.SortColumnDescriptor = m_Grid.TableDescriptor.SortedColumns(id.Column.Name)
                        If sc IsNot Nothing Then
                            Dim cx As Integer = rect.Right - 9, cy As Integer = rect.Top + rect.Height \ 2
                            Dim pts() As Point
                            If sc.SortDirection = ListSortDirection.Ascending Then
                                pts = {New Point(cx - 4, cy + 2), New Point(cx + 4, cy + 2), New Point(cx, cy - 2)}
                            Else
                                pts = {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)}
                            End If
                            Using b As New SolidBrush(Color.DimGray)
                                g.FillPolygon(b, pts)
                            End Using
                            rect = New Rectangle(rect.X, rect.Y, rect.Width - 14, rect.Height)
                        End If
                    End If
                Case GridTableCellType.RecordFieldCell, GridTableCellType.AlternateRecordFieldCell
                    Dim rec As Global.Syncfusion.Grouping.Record = el.GetRecord()
                    If rec IsNot Nothing AndAlso m_Grid.Table.SelectedRecords.Contains(rec) Then
                        FillRect(g, SelectionBack(), rect)
                        If Not Options.SelectionTextColor.IsEmpty Then textColor = Options.SelectionTextColor
                    End If
                    DrawLine(g, GridLine, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                    DrawLine(g, GridLine, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
                Case GridTableCellType.GroupIndentCell
                    ' The indent column stays open, like the space left of a tree's branches.
            End Select
            DrawText(g, st, textColor, rect)
            DrawStyleBorders(g, st, rect)
        End Sub

        Private Sub PaintCaption(g As Graphics, rect As Rectangle, st As GridTableCellStyleInfo, grp As Global.Syncfusion.Grouping.Group)
            FillRect(g, If(st.BackColor.IsEmpty, CaptionBack, st.BackColor), rect)
            Dim textColor As Color = If(st.TextColor.IsEmpty, Color.Black, st.TextColor)
            DrawLine(g, HeaderLine, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
            Dim textRect As Rectangle = rect
            If Not grp.IsTopLevelGroup AndAlso m_Grid.ChildGroupOptions.ShowCaptionPlusMinus Then
                ' A plus or minus box in the first indent width shows and switches the group's state.
                Dim box As New Rectangle(rect.Left + (INDENT_WIDTH - 9) \ 2, rect.Top + (rect.Height - 9) \ 2, 8, 8)
                Using p As New Pen(textColor)
                    g.DrawRectangle(p, box)
                    g.DrawLine(p, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4)
                    If Not grp.IsExpanded Then g.DrawLine(p, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2)
                End Using
                textRect = New Rectangle(rect.Left + INDENT_WIDTH, rect.Top, rect.Width - INDENT_WIDTH, rect.Height)
            End If
            DrawText(g, st, textColor, textRect)
            DrawStyleBorders(g, st, rect)
        End Sub

#End Region

#Region "Mouse and keys"

        ''' <summary>The row (1 = column header row) and column under a point, or row 0.</summary>
        Private Function HitTest(pt As Point, ByRef colIndex As Integer) As Integer
            colIndex = -1
            Dim area As Rectangle = DataArea()
            If Not area.Contains(pt) Then Return 0
            Dim xs() As Integer = ColumnLefts()
            Dim x As Integer = pt.X + m_HOffset
            For c As Integer = 0 To xs.Length - 2
                If x >= xs(c) AndAlso x < xs(c + 1) Then colIndex = c
            Next
            Dim headerH As Integer = HeaderHeight()
            If pt.Y < area.Y + headerH Then Return 1
            Dim list As List(Of Global.Syncfusion.Grouping.Element) = m_Grid.Table.DisplayList
            Dim y As Integer = area.Y + headerH - m_VOffset
            For i As Integer = 1 To list.Count - 1
                Dim h As Integer = HeightOf(list(i))
                If pt.Y >= y AndAlso pt.Y < y + h Then Return i + 1
                y += h
            Next
            Return 0
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CanFocus AndAlso Not Focused Then Focus()
            If e.Button <> MouseButtons.Left Then Return
            Dim col As Integer
            Dim row As Integer = HitTest(e.Location, col)
            If row < 1 Then Return
            Dim el As Global.Syncfusion.Grouping.Element = m_Grid.Table.DisplayList(row - 1)
            m_PendingScroll = Nothing
            Select Case el.Kind
                Case Global.Syncfusion.Grouping.DisplayElementKind.ColumnHeader
                    Dim levels As Integer = m_Grid.Table.m_GroupLevels
                    If e.Clicks = 1 AndAlso Options.AllowSortColumns AndAlso col > levels Then
                        Dim field As GridColumnDescriptor = m_Grid.Table.m_Fields(col - levels - 1)
                        If field.AllowSort Then ToggleSort(field.Name)
                    End If
                Case Global.Syncfusion.Grouping.DisplayElementKind.Caption
                    Dim grp As Global.Syncfusion.Grouping.Group = el.ParentGroup
                    If e.Clicks = 1 AndAlso Not grp.IsTopLevelGroup Then grp.IsExpanded = Not grp.IsExpanded
                Case Global.Syncfusion.Grouping.DisplayElementKind.Record
                    SelectByUser(el.GetRecord(), ModifierKeys)
            End Select
        End Sub

        Private Sub ToggleSort(name As String)
            Dim sorted As Global.Syncfusion.Grouping.SortColumnDescriptorCollection = m_Grid.TableDescriptor.SortedColumns
            Dim sc As Global.Syncfusion.Grouping.SortColumnDescriptor = sorted(name)
            If sc IsNot Nothing AndAlso sorted.Count = 1 Then
                sc.SortDirection = If(sc.SortDirection = ListSortDirection.Ascending, ListSortDirection.Descending, ListSortDirection.Ascending)
            Else
                sorted.Clear()
                sorted.Add(name)
            End If
        End Sub

        ''' <summary>Selects a record as the list box selection mode says and makes it current.</summary>
        Private Sub SelectByUser(rec As Global.Syncfusion.Grouping.Record, mods As Keys)
            If rec Is Nothing Then Return
            Dim sel As Global.Syncfusion.Grouping.SelectedRecordsCollection = m_Grid.Table.SelectedRecords
            Select Case Options.ListBoxSelectionMode
                Case SelectionMode.One
                    sel.Clear()
                    sel.Add(rec)
                Case SelectionMode.MultiSimple
                    If sel.Contains(rec) Then sel.Remove(rec) Else sel.Add(rec)
                Case SelectionMode.MultiExtended
                    If (mods And Keys.Control) = Keys.Control Then
                        If sel.Contains(rec) Then sel.Remove(rec) Else sel.Add(rec)
                    ElseIf (mods And Keys.Shift) = Keys.Shift AndAlso m_Grid.Table.CurrentRecord IsNot Nothing Then
                        Dim ordered As List(Of Global.Syncfusion.Grouping.Record) = m_Grid.Table.OrderedRecords
                        Dim a As Integer = ordered.IndexOf(m_Grid.Table.CurrentRecord), b As Integer = ordered.IndexOf(rec)
                        sel.Clear()
                        For i As Integer = Math.Min(a, b) To Math.Max(a, b)
                            If i >= 0 Then sel.Add(ordered(i))
                        Next
                    Else
                        sel.Clear()
                        sel.Add(rec)
                    End If
            End Select
            m_Grid.Table.CurrentRecord = rec
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            m_PendingScroll = Nothing
            m_VOffset -= Math.Sign(e.Delta) * 3 * Options.RecordRowHeight
            UpdateScrollBars()
            Invalidate()
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>The arrow, page and home/end keys move the current record among the rows shown.</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim shown As New List(Of Global.Syncfusion.Grouping.Record)
            For Each el As Global.Syncfusion.Grouping.Element In m_Grid.Table.DisplayList
                If el.IsRecord Then shown.Add(el.GetRecord())
            Next
            If shown.Count = 0 Then Return
            Dim i As Integer = shown.IndexOf(m_Grid.Table.CurrentRecord)
            Dim page As Integer = Math.Max(1, (DataArea().Height - HeaderHeight()) \ Math.Max(1, Options.RecordRowHeight))
            Select Case e.KeyCode
                Case Keys.Up
                    i = If(i < 0, 0, i - 1)
                Case Keys.Down
                    i += 1
                Case Keys.PageUp
                    i = If(i < 0, 0, i - page)
                Case Keys.PageDown
                    i += page
                Case Keys.Home
                    i = 0
                Case Keys.End
                    i = shown.Count - 1
                Case Else
                    Return
            End Select
            i = Math.Max(0, Math.Min(i, shown.Count - 1))
            ' The modifier keys are not passed on, so Shift or Ctrl with an arrow key still
            ' selects one record. With MultiExtended the real grid extends the selection on Shift
            ' with an arrow key.
            SelectByUser(shown(i), Keys.None)
            ScrollInView(shown(i))
            e.Handled = True
        End Sub

#End Region

    End Class

#End Region

    ''' <summary>
    ''' The grouping grid: binds a DataTable (DataSource), shows it through TableDescriptor, groups
    ''' it with one caption row per group and raises QueryCellStyleInfo for each cell it draws.
    ''' </summary>
    Public Class GridGroupingControl
        Inherits Control
        Implements ISupportInitialize

        Private m_DataSource As Object
        Private m_View As DataView
        Private m_BorderStyle As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Private m_Appearance As New GridAppearance()
        Private m_AlphaBlendSelectionColor As Color = Color.FromArgb(64, 0, 120, 215)

        Public Event QueryCellStyleInfo As GridTableCellStyleInfoEventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            TableOptions = New GridTableOptions(Me)
            TopLevelGroupOptions = New GridGroupOptionsStyleInfo(Me)
            ChildGroupOptions = New GridGroupOptionsStyleInfo(Me)
            TableDescriptor = New GridTableDescriptor(Me)
            Table = New GridTable(Me)
            TableModel = New GridTableModel(Me)
            TableControl = New GridTableControl(Me)
            Controls.Add(TableControl)
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Table As GridTable
        Public ReadOnly Property TableModel As GridTableModel
        Public ReadOnly Property TableControl As GridTableControl
        Public ReadOnly Property TableDescriptor As GridTableDescriptor
        Public ReadOnly Property TableOptions As GridTableOptions
        Public ReadOnly Property TopLevelGroupOptions As GridGroupOptionsStyleInfo
        Public ReadOnly Property ChildGroupOptions As GridGroupOptionsStyleInfo

        Public ReadOnly Property Appearance As GridAppearance
            Get
                Return m_Appearance
            End Get
        End Property

        ''' <summary>
        ''' No group drop area is ever drawn here, so a column cannot be grouped by dragging its
        ''' header. The real grid shows that area above the table when this is True.
        ''' </summary>
        Public Property ShowGroupDropArea As Boolean
        Public Property AllowSetCurrentRecordOnFocus As Boolean = True
        ''' <summary>
        ''' Cells are never edited in this stub, whatever BrowseOnly says. The real grid edits cells
        ''' in place unless BrowseOnly is set.
        ''' </summary>
        Public Property BrowseOnly As Boolean
        ''' <summary>
        ''' No current cell border is drawn in this stub, whatever this is set to. The real grid
        ''' draws one as this behaviour says.
        ''' </summary>
        Public Property ShowCurrentCellBorderBehavior As GridShowCurrentCellBorder
        Public Property UseRightToLeftCompatibleTextBox As Boolean
        Public Property VersionInfo As String = ""
        ''' <summary>
        ''' ThemesEnabled and GridVisualStyles are kept but do not change the drawing here. The real
        ''' grid draws in the chosen visual style.
        ''' </summary>
        Public Property ThemesEnabled As Boolean
        Public Property GridVisualStyles As Global.Syncfusion.Windows.Forms.GridVisualStyles = Global.Syncfusion.Windows.Forms.GridVisualStyles.SystemTheme
        Public Property MetroColors As GridMetroColors

        ''' <summary>Laid over selected records' cells when TableOptions.SelectionBackColor is empty.</summary>
        Public Property AlphaBlendSelectionColor As Color
            Get
                Return m_AlphaBlendSelectionColor
            End Get
            Set(value As Color)
                m_AlphaBlendSelectionColor = value
                TableControl.Invalidate()
            End Set
        End Property

        Public Property BorderStyle As System.Windows.Forms.BorderStyle
            Get
                Return m_BorderStyle
            End Get
            Set(value As System.Windows.Forms.BorderStyle)
                m_BorderStyle = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        ''' <summary>The bound DataTable or DataView; binding a table keeps the descriptor if its columns match.</summary>
        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                If m_View IsNot Nothing Then RemoveHandler m_View.ListChanged, AddressOf OnListChanged
                m_DataSource = value
                m_View = Nothing
                ' A source that is neither a DataTable nor a DataView leaves the grid empty in
                ' this stub. The real control also binds other lists, such as collections of
                ' objects.
                If TypeOf value Is DataTable Then
                    m_View = DirectCast(value, DataTable).DefaultView
                ElseIf TypeOf value Is DataView Then
                    m_View = DirectCast(value, DataView)
                End If
                If m_View IsNot Nothing Then
                    AddHandler m_View.ListChanged, AddressOf OnListChanged
                    TableDescriptor.SyncWithSchema(m_View.Table)
                End If
                Table.InvalidateRecords()
            End Set
        End Property

        Friend ReadOnly Property BoundView As DataView
            Get
                Return m_View
            End Get
        End Property

        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.PropertyDescriptorAdded OrElse e.ListChangedType = ListChangedType.PropertyDescriptorDeleted OrElse e.ListChangedType = ListChangedType.PropertyDescriptorChanged Then
                TableDescriptor.SyncWithSchema(m_View.Table)
            End If
            Table.InvalidateRecords()
        End Sub

        Public Sub ResetAppearance()
            m_Appearance = New GridAppearance()
            TableControl.Invalidate()
        End Sub

        ''' <summary>Empties the descriptor (and group states); it is filled again from the bound table.</summary>
        Public Sub ResetTableDescriptor()
            TableDescriptor.Reset()
            Table.ResetGroupState()
            If m_View IsNot Nothing Then TableDescriptor.SyncWithSchema(m_View.Table)
            Table.InvalidateLayout()
        End Sub

        Public Sub SetMetroStyle(colors As GridMetroColors)
            MetroColors = colors
            TableControl.Invalidate()
        End Sub

        Protected Overridable Sub OnQueryCellStyleInfo(e As GridTableCellStyleInfoEventArgs)
            RaiseEvent QueryCellStyleInfo(Me, e)
        End Sub

        Friend Sub RaiseQueryCellStyleInfo(e As GridTableCellStyleInfoEventArgs)
            OnQueryCellStyleInfo(e)
        End Sub

        ''' <summary>Called after any change to the table, descriptor, options or selection.</summary>
        Friend Sub OnTableChanged()
            If TableControl Is Nothing Then Return
            TableControl.m_ScrollDirty = True
            TableControl.Invalidate()
        End Sub

        Private ReadOnly Property BorderWidth As Integer
            Get
                Select Case m_BorderStyle
                    Case System.Windows.Forms.BorderStyle.FixedSingle
                        Return 1
                    Case System.Windows.Forms.BorderStyle.Fixed3D
                        Return 2
                    Case Else
                        Return 0
                End Select
            End Get
        End Property

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If TableControl Is Nothing Then Return
            Dim b As Integer = BorderWidth
            TableControl.SetBounds(b, b, Math.Max(0, ClientSize.Width - 2 * b), Math.Max(0, ClientSize.Height - 2 * b))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            Select Case m_BorderStyle
                Case System.Windows.Forms.BorderStyle.FixedSingle
                    Using p As New Pen(Color.FromArgb(130, 135, 144))
                        e.Graphics.DrawRectangle(p, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                    End Using
                Case System.Windows.Forms.BorderStyle.Fixed3D
                    ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Sunken)
            End Select
            MyBase.OnPaint(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
