' Stand-in for the DevComponents DotNetBar controls that talreTia uses (DotNetBar, DotNetBar.Controls,
' Editors, Editors.DateTimeAdv): plain Windows Forms controls. Settings that only style a control are
' kept and change nothing.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Enum eDotNetBarStyle
        StyleManagerControlled
    End Enum

    Public Enum eCornerType
        Square
    End Enum

    Public Enum eButtonColor
        Office2007WithBackground
        Magenta
    End Enum

    Public Enum eShortcut
        None
        F2
        AltDown
    End Enum

    Public Enum eColorSchemePart
        None
        PanelBackground
        PanelBackground2
        BarBackground
        BarBackground2
        BarDockedBorder
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
    End Enum

    ''' <summary>Background and border settings; kept only.</summary>
    Public Class ElementStyle
        Public Property [Class] As String
        Public Property CornerType As eCornerType
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorGradientAngle As Integer
        Public Property BorderTop As eStyleBorderType
        Public Property BorderTopColorSchemePart As eColorSchemePart
        Public Property BorderTopWidth As Integer
    End Class

    Public Class LabelX
        Inherits Label
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property SymbolSize As Single
        Public Property FontBold As Boolean
            Get
                Return Font.Bold
            End Get
            Set(value As Boolean)
                Font = New Font(Font, If(value, Font.Style Or FontStyle.Bold, Font.Style And Not FontStyle.Bold))
            End Set
        End Property
    End Class

    Public Class ButtonX
        Inherits Button
        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
    End Class

    Public Class SubItemsCollection
        Inherits Collection(Of BaseItem)
        Public Sub AddRange(items As BaseItem())
            For Each i In items
                Add(i)
            Next
        End Sub
    End Class

    ''' <summary>Entry of a ContextMenuBar menu.</summary>
    Public MustInherit Class BaseItem
        Public Property Name As String
        Public Property Text As String
        Public Property Tag As Object
        Public ReadOnly Property SubItems As New SubItemsCollection
        Public Event Click As EventHandler
        Friend Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
        ''' <summary>The menu line shown for this item.</summary>
        Friend MustOverride Function CreateMenuItem() As ToolStripItem
    End Class

    Public Class ButtonItem
        Inherits BaseItem
        Public Property AutoExpandOnClick As Boolean
        Public Property ColorTable As eButtonColor
        Friend Overrides Function CreateMenuItem() As ToolStripItem
            Return New ToolStripMenuItem(Text, Nothing, Sub() PerformClick())
        End Function
    End Class

    ''' <summary>Non-clickable label line of a menu.</summary>
    Public Class LabelItem
        Inherits BaseItem
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Friend Overrides Function CreateMenuItem() As ToolStripItem
            Dim l As New ToolStripLabel(Text)
            If Not ForeColor.IsEmpty Then l.ForeColor = ForeColor
            If Font IsNot Nothing Then l.Font = Font
            Return l
        End Function
    End Class

    ''' <summary>
    ''' Holds menus (Items) and, through SetContextMenuEx, makes an item's SubItems a control's
    ''' right-click menu. Takes no space on the form.
    ''' </summary>
    Public Class ContextMenuBar
        Inherits Control
        Implements ISupportInitialize
        Public ReadOnly Property Items As New SubItemsCollection
        Public Property AntiAlias As Boolean
        Public Property IsMaximized As Boolean
        Public Property Stretch As Boolean
        Public Property Style As eDotNetBarStyle

        Public Sub New()
            Visible = False
        End Sub

        ''' <summary>Sets control's ContextMenuStrip to a menu of item's SubItems as they are now, or removes it for Nothing.</summary>
        Public Sub SetContextMenuEx(control As Control, item As BaseItem)
            Dim old = control.ContextMenuStrip
            control.ContextMenuStrip = Nothing
            If old IsNot Nothing AndAlso old.Tag Is Me AndAlso Not old.Visible Then old.Dispose()
            If item Is Nothing Then Exit Sub
            Dim strip As New ContextMenuStrip With {.Tag = Me, .Font = Font}
            For Each i In item.SubItems
                strip.Items.Add(i.CreateMenuItem())
            Next
            control.ContextMenuStrip = strip
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Controls

    Public Enum eFlyoutDisplayMode
        MouseClick
    End Enum

    Public Enum ePointerSide
        Top
    End Enum

    ''' <summary>Holds its settings only; shows nothing.</summary>
    Public Class Flyout
        Inherits Component
        Public Property DisplayMode As eFlyoutDisplayMode
        Public Property DropShadow As Boolean
        Public Property Parent As Control
        Public Property PointerSide As ePointerSide
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
    End Class

    ''' <summary>ComboBox; the owner-draw setting is kept only, so items show their text.</summary>
    Public Class ComboBoxEx
        Inherits ComboBox
        Public Property Style As eDotNetBarStyle
        Public Shadows Property DrawMode As DrawMode
    End Class

    Public Class CheckBoxX
        Inherits CheckBox
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property Style As eDotNetBarStyle
    End Class

End Namespace

Namespace DevComponents.Editors

    Public Enum eDateTimePickerFormat
        [Long] = 1
        [Short] = 2
        Custom = 8
    End Enum

    Public Enum eHorizontalAlignment
        Left
        Center
        Right
    End Enum

    ''' <summary>Item of a ComboBoxEx; shows its Text.</summary>
    Public Class ComboItem
        Public Property Text As String
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>Settings of an input button; Text and Visible show on the button when there is one.</summary>
    Public Class InputButtonSettings
        Private ReadOnly _button As Button
        Private _visible As Boolean
        Friend Sub New(button As Button)
            _button = button
        End Sub
        ''' <summary>
        ''' Shortcut is kept only, so no key press ever presses the button in this stub, whereas
        ''' DotNetBar uses it to trigger the button from the keyboard.
        ''' </summary>
        Public Property Shortcut As DevComponents.DotNetBar.eShortcut
        Public Property Text As String
            Get
                Return _button?.Text
            End Get
            Set(value As String)
                If _button IsNot Nothing Then _button.Text = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If _button IsNot Nothing Then _button.Visible = value
            End Set
        End Property
    End Class

    ''' <summary>Number box (a NumericUpDown) kept between MinValue and MaxValue.</summary>
    Public Class IntegerInput
        Inherits UserControl
        Implements ISupportInitialize
        Private ReadOnly _num As New NumericUpDown With {.Dock = DockStyle.Fill, .Maximum = Integer.MaxValue, .Minimum = Integer.MinValue}
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        ''' <summary>
        ''' There is no button behind ButtonFreeText, so text set on it is dropped and reads back as
        ''' Nothing in this stub, whereas DotNetBar keeps the text.
        ''' </summary>
        Public ReadOnly Property ButtonFreeText As New InputButtonSettings(Nothing)
        ''' <summary>
        ''' ShowUpDown is kept only: the NumericUpDown always shows its arrows, whereas in DotNetBar
        ''' this property decides whether the spin buttons appear.
        ''' </summary>
        Public Property ShowUpDown As Boolean
        Public Event ValueChanged As EventHandler

        Public Sub New()
            Controls.Add(_num)
            AddHandler _num.ValueChanged, Sub() RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Property Value As Integer
            Get
                Return CInt(_num.Value)
            End Get
            Set(value As Integer)
                _num.Value = Math.Max(_num.Minimum, Math.Min(_num.Maximum, value))
            End Set
        End Property
        Public Property MinValue As Integer
            Get
                Return CInt(_num.Minimum)
            End Get
            Set(value As Integer)
                _num.Minimum = value
            End Set
        End Property
        Public Property MaxValue As Integer
            Get
                Return CInt(_num.Maximum)
            End Get
            Set(value As Integer)
                _num.Maximum = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevComponents.Editors.DateTimeAdv

    ''' <summary>Calendar settings of a DateTimeInput; kept only.</summary>
    Public Class MonthCalendarSettings
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public ReadOnly Property CommandsBackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public ReadOnly Property NavigationBackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public Property CalendarDimensions As Size
        Public Property ClearButtonVisible As Boolean
        Public Property TodayButtonVisible As Boolean
        Public Property DisplayMonth As Date
    End Class

    ''' <summary>
    ''' Date box (a DateTimePicker) with two custom buttons on its right, ButtonCustom and
    ''' ButtonCustom2, which raise ButtonCustomClick and ButtonCustom2Click.
    ''' </summary>
    Public Class DateTimeInput
        Inherits UserControl
        Implements ISupportInitialize
        Private ReadOnly _picker As New DateTimePicker With {.Dock = DockStyle.Fill}
        Private ReadOnly _btn1 As New Button With {.Dock = DockStyle.Right, .Visible = False, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Font = New Font(Control.DefaultFont.FontFamily, 8.0!)}
        Private ReadOnly _btn2 As New Button With {.Dock = DockStyle.Right, .Visible = False, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Font = New Font(Control.DefaultFont.FontFamily, 8.0!)}
        Public ReadOnly Property ButtonCustom As New InputButtonSettings(_btn1)
        Public ReadOnly Property ButtonCustom2 As New InputButtonSettings(_btn2)
        ''' <summary>
        ''' ButtonDropDown has no button behind it, so its Visible and Text change nothing, and the
        ''' DateTimePicker always shows its own drop-down, whereas in DotNetBar this setting
        ''' controls the calendar drop-down button.
        ''' </summary>
        Public ReadOnly Property ButtonDropDown As New InputButtonSettings(Nothing)
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public ReadOnly Property MonthCalendar As New MonthCalendarSettings
        ''' <summary>
        ''' AllowEmptyState is kept only, because a DateTimePicker always holds a date, whereas
        ''' DotNetBar lets the value be cleared to an empty state when this is set.
        ''' </summary>
        Public Property AllowEmptyState As Boolean
        Public Property InputHorizontalAlignment As eHorizontalAlignment
        ''' <summary>
        ''' Setting IsPopupCalendarOpen opens or closes nothing here, whereas in DotNetBar it shows
        ''' or hides the pop-up calendar.
        ''' </summary>
        Public Property IsPopupCalendarOpen As Boolean
        Public Property Style As DevComponents.DotNetBar.eDotNetBarStyle
        Public Event ValueChanged As EventHandler
        Public Event ButtonCustomClick As EventHandler
        Public Event ButtonCustom2Click As EventHandler

        Public Sub New()
            ' Docked last-added first: the picker fills what the buttons leave, ButtonCustom2 sits rightmost.
            Controls.Add(_picker)
            Controls.Add(_btn1)
            Controls.Add(_btn2)
            AddHandler _picker.ValueChanged, Sub() RaiseEvent ValueChanged(Me, EventArgs.Empty)
            AddHandler _btn1.Click, Sub() RaiseEvent ButtonCustomClick(Me, EventArgs.Empty)
            AddHandler _btn2.Click, Sub() RaiseEvent ButtonCustom2Click(Me, EventArgs.Empty)
        End Sub

        Public Property Value As Date
            Get
                Return _picker.Value
            End Get
            Set(value As Date)
                _picker.Value = value
            End Set
        End Property
        Public Property CustomFormat As String
            Get
                Return _picker.CustomFormat
            End Get
            Set(value As String)
                _picker.CustomFormat = value
            End Set
        End Property
        Public Property Format As eDateTimePickerFormat
            Get
                Return CType(_picker.Format, eDateTimePickerFormat)
            End Get
            Set(value As eDateTimePickerFormat)
                _picker.Format = CType(value, DateTimePickerFormat)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
