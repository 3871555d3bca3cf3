' Stand-in for FarPoint Spread for WinForms: the sheet model (SheetView, cells, columns, headers,
' selection), print settings, event arguments and the style/skin settings the designer sets.
' Style settings are kept as plain properties and change nothing.
Imports System.ComponentModel
Imports CT = FarPoint.Win.Spread.CellType

Namespace FarPoint.Win
    Public Enum VisualStyles
        Auto
        [On]
        Off
    End Enum
End Namespace

Namespace FarPoint.Win.Spread.Model
    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum
End Namespace

Namespace FarPoint.Win.Spread

    Public Enum ButtonDrawModes
        Always
        CurrentCell
    End Enum

    Public Enum DefaultSpreadSkins
        Classic
        Office2007
    End Enum

    Public Enum DefaultSkins
        [Default]
    End Enum

    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum

    Public Enum CellVerticalAlignment
        General
        Top
        Center
        Bottom
    End Enum

    Public Enum ScrollBarPolicy
        AsNeeded
        Never
        Always
    End Enum

    Public Enum PrintType
        All
    End Enum

    Public Enum PrintOrientation
        Auto
        Portrait
        Landscape
    End Enum

    Public Enum PrintHeader
        Show
        Hide
    End Enum

    Public Enum ResetOption
        None
        All
    End Enum

    Public Class EnhancedFocusIndicatorRenderer
    End Class

    Public Class EnhancedScrollBarRenderer
    End Class

    Public Class FpScrollBarButtonCollection
        ''' <summary>
        ''' The buttons string is ignored in this stub, so no scroll-bar buttons are set up from it,
        ''' whereas Spread builds its button list from that string.
        ''' </summary>
        Public Sub New(buttons As String)
        End Sub
    End Class

    Public Class SpreadScrollBar
        Public Property Buttons As FpScrollBarButtonCollection
        Public Property Name As String
        Public Property Renderer As Object
    End Class

    Public Class StyleInfo
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property Locked As Boolean
        Public Property Parent As String
        Public Property VisualStyles As VisualStyles
    End Class

    ''' <summary> Defaults of the rows or columns of a sheet or a header. Height (sheet rows only) is
    ''' the painted row height; talreTia sets it right after the font, which repaints. </summary>
    Public Class AxisDefault
        Public Property VisualStyles As VisualStyles
        Public Property Resizable As Boolean = True
        Public Property Height As Single = 20
    End Class

    Public Class AxisInfo
        Public ReadOnly Property [Default] As New AxisDefault
    End Class

    ''' <summary> A header or bar area of a sheet (ColumnHeader, RowHeader, ColumnFooter, FilterBar). </summary>
    Public Class SheetHeader

        Friend Sub New(sheet As SheetView)
            Cells = New Cells(sheet)
        End Sub

        Public ReadOnly Property Cells As Cells
        Public ReadOnly Property Columns As New AxisInfo
        Public ReadOnly Property Rows As New AxisInfo
        Public ReadOnly Property DefaultStyle As New StyleInfo
        Public Property RowCount As Integer = 1
    End Class

    Public Class Cell
        Private ReadOnly sheet As SheetView
        Private mValue As Object
        Private mLocked As Boolean?

        Friend Sub New(sheet As SheetView, row As Integer, column As Integer)
            Me.sheet = sheet
            Me.Row = row
            Me.Column = column
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public Property Tag As Object
        Public Property CellType As CT.BaseCellType
        Public Property RowSpan As Integer = 1
        Public Property ColumnSpan As Integer = 1

        Public Property Value As Object
            Get
                Return mValue
            End Get
            Set(value As Object)
                mValue = value
                sheet.Touch()
            End Set
        End Property

        ''' <summary> The displayed string of Value; setting it sets Value. </summary>
        Public Property Text As String
            Get
                ' Text is always Convert.ToString of Value, with no formatting by the cell type,
                ' whereas Spread formats the displayed text through the cell's CellType.
                Return If(mValue Is Nothing, "", Convert.ToString(mValue))
            End Get
            Set(value As String)
                ' Setting Text always stores the string itself as Value, so a number typed as "5"
                ' stays the string "5", whereas Spread parses the text through the cell type.
                Me.Value = value
            End Set
        End Property

        ''' <summary> The cell's own setting, else its column's. </summary>
        Public Property Locked As Boolean
            Get
                If mLocked.HasValue Then Return mLocked.Value
                Return Column < sheet.ColumnCount AndAlso sheet.Columns(Column).Locked
            End Get
            Set(value As Boolean)
                mLocked = value
            End Set
        End Property
    End Class

    Public Class Cells
        Private ReadOnly sheet As SheetView
        Friend ReadOnly map As New Dictionary(Of Long, Cell)

        Friend Sub New(sheet As SheetView)
            Me.sheet = sheet
        End Sub

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return [Get](row, column)
            End Get
        End Property

        Public Function [Get](row As Integer, column As Integer) As Cell
            Dim c As Cell = Nothing
            If Not map.TryGetValue((CLng(row) << 20) Or column, c) Then
                c = New Cell(sheet, row, column)
                map((CLng(row) << 20) Or column) = c
            End If
            Return c
        End Function

        ''' <summary> The cell if it was ever made, else Nothing. </summary>
        Friend Function Peek(row As Integer, column As Integer) As Cell
            Dim c As Cell = Nothing
            map.TryGetValue((CLng(row) << 20) Or column, c)
            Return c
        End Function

        Friend Sub TrimTo(rows As Integer, columns As Integer)
            For Each c In map.Values.Where(Function(x) x.Row >= rows OrElse x.Column >= columns).ToList()
                map.Remove((CLng(c.Row) << 20) Or c.Column)
            Next
        End Sub
    End Class

    Public Class Column
        Private ReadOnly sheet As SheetView
        Private mWidth As Single = 60
        Private mVisible As Boolean = True

        Friend Sub New(sheet As SheetView, index As Integer)
            Me.sheet = sheet
            Me.Index = index
        End Sub

        Public ReadOnly Property Index As Integer
        Public Property Label As String
        Public Property Tag As Object
        Public Property CellType As CT.BaseCellType
        Public Property Locked As Boolean
        Public Property BackColor As Color
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment

        Public Property Width As Single
            Get
                Return mWidth
            End Get
            Set(value As Single)
                mWidth = value
                sheet.Touch()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                sheet.Touch()
            End Set
        End Property

        ''' <summary> Width on screen: 0 when hidden. </summary>
        Friend ReadOnly Property ShownWidth As Integer
            Get
                Return If(mVisible, Math.Max(0, CInt(mWidth)), 0)
            End Get
        End Property
    End Class

    Public Class ColumnRange
        Private ReadOnly cols As List(Of Column)

        Friend Sub New(cols As List(Of Column))
            Me.cols = cols
        End Sub

        Public Property Visible As Boolean
            Get
                Return cols.All(Function(c) c.Visible)
            End Get
            Set(value As Boolean)
                For Each c In cols
                    c.Visible = value
                Next
            End Set
        End Property
    End Class

    Public Class Columns
        Private ReadOnly sheet As SheetView
        Private ReadOnly list As New List(Of Column)

        Friend Sub New(sheet As SheetView)
            Me.sheet = sheet
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return list(index)
            End Get
        End Property

        ''' <summary> The column whose Tag equals tag, or Nothing. </summary>
        Default Public ReadOnly Property Item(tag As String) As Column
            Get
                Return list.FirstOrDefault(Function(c) c.Tag IsNot Nothing AndAlso c.Tag.ToString() = tag)
            End Get
        End Property

        Default Public ReadOnly Property Item(first As Integer, last As Integer) As ColumnRange
            Get
                Return New ColumnRange(list.GetRange(first, last - first + 1))
            End Get
        End Property

        Public Function [Get](index As Integer) As Column
            Return list(index)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Friend Sub Resize(count As Integer)
            If count < list.Count Then list.RemoveRange(count, list.Count - count)
            Do While list.Count < count
                list.Add(New Column(sheet, list.Count))
            Loop
        End Sub
    End Class

    Public Class CellRange
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property RowCount As Integer
        Public ReadOnly Property ColumnCount As Integer

        Public Sub New(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Me.Row = row
            Me.Column = column
            Me.RowCount = rowCount
            Me.ColumnCount = columnCount
        End Sub

        ''' <summary> The block between two corner cells, in any order. </summary>
        Friend Shared Function Between(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As CellRange
            Return New CellRange(Math.Min(r1, r2), Math.Min(c1, c2), Math.Abs(r1 - r2) + 1, Math.Abs(c1 - c2) + 1)
        End Function

        Friend Function Contains(r As Integer, c As Integer) As Boolean
            Return r >= Row AndAlso r < Row + RowCount AndAlso c >= Column AndAlso c < Column + ColumnCount
        End Function
    End Class

    Public Class SheetView
        Implements ISupportInitialize

        Friend Owner As FpSpread
        Friend ReadOnly Sel As New List(Of CellRange)
        Private mRowCount As Integer

        Public Sub New()
            Reset()
        End Sub

        Public Property SheetName As String
        Public Property ReferenceStyle As Model.ReferenceStyle
        Public Property ActiveSkin As DefaultSkins
        Public Property Protect As Boolean = True
        Public Property PrintInfo As New PrintInfo
        Public ReadOnly Property Cells As Cells
        Public ReadOnly Property Columns As Columns
        Public ReadOnly Property Rows As AxisInfo
        Public ReadOnly Property ColumnHeader As SheetHeader
        Public ReadOnly Property RowHeader As SheetHeader
        Public ReadOnly Property ColumnFooter As SheetHeader
        Public ReadOnly Property FilterBar As SheetHeader
        Public ReadOnly Property DefaultStyle As StyleInfo
        Public ReadOnly Property ColumnFooterSheetCornerStyle As StyleInfo
        Public ReadOnly Property FilterBarHeaderStyle As StyleInfo
        Public ReadOnly Property SheetCornerStyle As StyleInfo
        Public Property ActiveRowIndex As Integer
        Public Property ActiveColumnIndex As Integer
        Public Property FrozenColumnCount As Integer
        Public Property GrayAreaBackColor As Color = SystemColors.ControlDark

        ''' <summary> Empties the sheet: no rows or columns, one header row, nothing selected. </summary>
        Public Sub Reset()
            _Cells = New Cells(Me)
            _Columns = New Columns(Me)
            _Rows = New AxisInfo
            _ColumnHeader = New SheetHeader(Me)
            _RowHeader = New SheetHeader(Me)
            _ColumnFooter = New SheetHeader(Me)
            _FilterBar = New SheetHeader(Me)
            _DefaultStyle = New StyleInfo
            _ColumnFooterSheetCornerStyle = New StyleInfo
            _FilterBarHeaderStyle = New StyleInfo
            _SheetCornerStyle = New StyleInfo
            mRowCount = 0
            FrozenColumnCount = 0
            ActiveRowIndex = 0
            ActiveColumnIndex = 0
            Sel.Clear()
            Touch()
        End Sub

        Public Property RowCount As Integer
            Get
                Return mRowCount
            End Get
            Set(value As Integer)
                mRowCount = Math.Max(0, value)
                Cells.TrimTo(mRowCount, Integer.MaxValue)
                Touch()
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return Columns.Count
            End Get
            Set(value As Integer)
                Columns.Resize(Math.Max(0, value))
                Cells.TrimTo(Integer.MaxValue, Columns.Count)
                Touch()
            End Set
        End Property

        ''' <summary> Makes (row, column) the active cell and scrolls it into view. The selection is kept
        ''' when the cell lies in it, else it becomes that one cell. </summary>
        Public Sub SetActiveCell(row As Integer, column As Integer)
            If Not IsSelected(row, column) Then
                Sel.Clear()
                Sel.Add(New CellRange(row, column, 1, 1))
            End If
            ActiveRowIndex = row
            ActiveColumnIndex = column
            If Owner IsNot Nothing Then Owner.ShowCell(row, column)
            Touch()
        End Sub

        Public ReadOnly Property SelectionCount As Integer
            Get
                Return Sel.Count
            End Get
        End Property

        Public Function GetSelection(index As Integer) As CellRange
            Return Sel(index)
        End Function

        Public Function IsSelected(row As Integer, column As Integer) As Boolean
            Return Sel.Any(Function(s) s.Contains(row, column))
        End Function

        Public Sub ClearSelection()
            Sel.Clear()
            Touch()
        End Sub

        Friend Sub Touch()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        ''' <summary> The top-left header cell (X = column, Y = row) whose span covers header cell (row, column). </summary>
        Friend Function HeaderAnchor(row As Integer, column As Integer) As Point
            For Each a In ColumnHeader.Cells.map.Values
                If (a.RowSpan > 1 OrElse a.ColumnSpan > 1) AndAlso a.Row <= row AndAlso row < a.Row + a.RowSpan AndAlso
                   a.Column <= column AndAlso column < a.Column + a.ColumnSpan Then Return New Point(a.Column, a.Row)
            Next
            Return New Point(column, row)
        End Function

        ''' <summary> Text of a header anchor cell; an empty bottom-row header shows the column's Label. </summary>
        Friend Function HeaderText(anchor As Point) As String
            Dim c = ColumnHeader.Cells.Peek(anchor.Y, anchor.X)
            Dim t = If(c Is Nothing, "", c.Text)
            If t = "" AndAlso anchor.Y = ColumnHeader.RowCount - 1 AndAlso anchor.X < ColumnCount Then t = Columns(anchor.X).Label
            Return t
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Touch()
        End Sub
    End Class

    Public Class SheetViewCollection
        Inherits Collections.ObjectModel.Collection(Of SheetView)
        Private ReadOnly owner As FpSpread

        Friend Sub New(owner As FpSpread)
            Me.owner = owner
        End Sub

        Public Sub AddRange(sheets As SheetView())
            For Each s In sheets
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As SheetView)
            item.Owner = owner
            MyBase.InsertItem(index, item)
            owner.Invalidate()
        End Sub
    End Class

    Public Class PrintMargin
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
    End Class

    Public Class ScaleRule
        ''' <summary>
        ''' All four arguments are dropped in this stub, so a ScaleRule carries no scaling, whereas
        ''' in Spread they set the smart-print scale range and step.
        ''' </summary>
        Public Sub New(resetOption As ResetOption, startFactor As Single, endFactor As Single, interval As Single)
        End Sub
    End Class

    Public Class SmartPrintRulesCollection
        Inherits List(Of ScaleRule)
    End Class

    Public Class PrintInfo
        Public Property PrintType As PrintType
        Public Property Orientation As PrintOrientation
        Public Property ShowRowHeader As PrintHeader
        Public Property UseSmartPrint As Boolean
        Public Property ShowGrid As Boolean = True
        Public Property ShowShadows As Boolean
        Public Property Header As String = ""
        Public Property Margin As New PrintMargin
        Public Property SmartPrintRules As SmartPrintRulesCollection
        Public Property SmartPrintPagesWide As Integer
        Public Property SmartPrintPagesTall As Integer
    End Class

    Public Class CellClickEventArgs
        Inherits EventArgs

        Public Sub New(button As MouseButtons, row As Integer, column As Integer, columnHeader As Boolean, rowHeader As Boolean)
            Me.Button = button
            Me.Row = row
            Me.Column = column
            Me.ColumnHeader = columnHeader
            Me.RowHeader = rowHeader
        End Sub

        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property ColumnHeader As Boolean
        Public ReadOnly Property RowHeader As Boolean
    End Class

    Public Class ChangeEventArgs
        Inherits EventArgs

        Public Sub New(row As Integer, column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
    End Class

    Public Class EditorNotifyEventArgs
        Inherits ChangeEventArgs

        Public Sub New(row As Integer, column As Integer, editingControl As Control)
            MyBase.New(row, column)
            Me.EditingControl = editingControl
        End Sub

        Public ReadOnly Property EditingControl As Control
    End Class

    Public Class SubEditorOpeningEventArgs
        Inherits ChangeEventArgs

        Public Sub New(row As Integer, column As Integer, subEditor As Control)
            MyBase.New(row, column)
            Me.SubEditor = subEditor
        End Sub

        Public ReadOnly Property SubEditor As Control
    End Class
End Namespace
