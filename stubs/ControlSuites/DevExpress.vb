' Stand-in for the DevExpress WinForms controls that talreTia uses (XtraEditors, XtraBars, Utils):
' plain Windows Forms controls. Settings that only style a control are kept and change nothing.
Imports System.ComponentModel

Namespace DevExpress.Utils

    ''' <summary>Font setting of a control; kept only.</summary>
    Public Class AppearanceObject
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
    End Class

    Public Class StateAppearances
        Public ReadOnly Property Normal As New AppearanceObject
    End Class

    Public Class LookAndFeelSettings
        Public Property SkinName As String
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class

    ''' <summary>Image of a button or label. Image is shown by the owner; the SVG settings are kept only.</summary>
    Public Class ImageOptions
        Private ReadOnly _apply As Action(Of Image)
        Private _image As Image
        Friend Sub New(apply As Action(Of Image))
            _apply = apply
        End Sub
        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                ' Setting Image to Nothing stores Nothing but leaves the last image on the owner
                ' in this stub, whereas in DevExpress clearing the image removes it from the
                ' control.
                If value IsNot Nothing AndAlso _apply IsNot Nothing Then _apply(value)
            End Set
        End Property
        Public Property Location As DevExpress.XtraEditors.ImageLocation
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property SvgImageSize As Size
    End Class

    Public Class FlyoutPanelButtonOptions
        Public Property ButtonPanelContentAlignment As ContentAlignment
    End Class

    ''' <summary>
    ''' Panel that stays hidden until ShowBeakForm shows it below its OwnerControl, on top of the other
    ''' controls. A click anywhere outside it (or the form losing activation) hides it again.
    ''' </summary>
    Public Class FlyoutPanel
        Inherits Panel
        Implements ISupportInitialize, IMessageFilter

        Public Property OwnerControl As Control
        Public ReadOnly Property OptionsButtonPanel As New FlyoutPanelButtonOptions
        Private _form As Form

        Public Sub New()
            Visible = False
            BorderStyle = BorderStyle.FixedSingle
        End Sub

        ''' <summary>
        ''' Shows the panel inside its Parent, clamped to the parent's width, and does nothing when
        ''' there is no Parent, whereas DevExpress shows it in a separate beak-shaped popup window
        ''' that is not limited to the parent's area.
        ''' </summary>
        Public Sub ShowBeakForm()
            Dim host As Control = Parent
            If host Is Nothing Then Exit Sub
            Dim pt As Point
            If OwnerControl IsNot Nothing Then
                pt = host.PointToClient(OwnerControl.PointToScreen(New Point(0, OwnerControl.Height)))
            End If
            pt.X = Math.Max(0, Math.Min(pt.X, host.ClientSize.Width - Width))
            Location = pt
            Visible = True
            BringToFront()
            If _form Is Nothing Then
                _form = FindForm()
                If _form IsNot Nothing Then AddHandler _form.Deactivate, Sub() Visible = False
                Application.AddMessageFilter(Me)
            End If
        End Sub

        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            ' WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN and their non-client forms
            Select Case m.Msg
                Case &H201, &H204, &H207, &HA1, &HA4, &HA7
                    If Visible Then
                        Dim c As Control = Control.FromChildHandle(m.HWnd)
                        Do While c IsNot Nothing AndAlso c IsNot Me
                            c = c.Parent
                        Loop
                        If c Is Nothing Then Visible = False
                    End If
            End Select
            Return False
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _form IsNot Nothing Then Application.RemoveMessageFilter(Me)
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class FlyoutPanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public Property FlyoutPanel As FlyoutPanel
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Svg
    ''' <summary>Vector image of a label; kept only, not drawn.</summary>
    Public Class SvgImage
    End Class
End Namespace

Namespace DevExpress.Utils.Layout

    Public Enum StackPanelLayoutDirection
        LeftToRight
        RightToLeft
    End Enum

    ''' <summary>Lays its visible children out in a row, in Controls order, from the left or from the right edge.</summary>
    Public Class StackPanel
        Inherits Panel
        Implements ISupportInitialize

        Private _direction As StackPanelLayoutDirection
        Public Property LayoutDirection As StackPanelLayoutDirection
            Get
                Return _direction
            End Get
            Set(value As StackPanelLayoutDirection)
                _direction = value
                PerformLayout()
            End Set
        End Property

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim rtl = _direction = StackPanelLayoutDirection.RightToLeft
            Dim x = If(rtl, ClientSize.Width - Padding.Right, Padding.Left)
            For Each c As Control In Controls
                If Not c.Visible Then Continue For
                Dim y = (ClientSize.Height - c.Height) \ 2
                If rtl Then
                    x -= c.Margin.Right + c.Width
                    c.Location = New Point(x, y)
                    x -= c.Margin.Left
                Else
                    x += c.Margin.Left
                    c.Location = New Point(x, y)
                    x += c.Width + c.Margin.Right
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum PaintStyles
        [Default]
        Light
    End Enum
End Namespace

Namespace DevExpress.XtraEditors

    Public Enum ImageLocation
        [Default]
        MiddleCenter
    End Enum

    Public Enum ImageAlignToText
        None
        LeftCenter
    End Enum

    Public Class FormIconOptions
        Private ReadOnly _form As Form
        Friend Sub New(form As Form)
            _form = form
        End Sub
        Public Property Icon As Icon
            Get
                Return _form.Icon
            End Get
            Set(value As Icon)
                If value IsNot Nothing Then _form.Icon = value
            End Set
        End Property
    End Class

    Public Class XtraForm
        Inherits Form
        Public ReadOnly Property IconOptions As FormIconOptions
        Public ReadOnly Property LookAndFeel As New DevExpress.Utils.LookAndFeelSettings
        Public Sub New()
            IconOptions = New FormIconOptions(Me)
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property ImageOptions As DevExpress.Utils.ImageOptions
        Public Property PaintStyle As DevExpress.XtraEditors.Controls.PaintStyles
        Public Sub New()
            ImageOptions = New DevExpress.Utils.ImageOptions(Sub(img)
                                                                 Image = img
                                                                 ' The image always goes before the text here, so
                                                                 ' ImageOptions.Location (for example MiddleCenter)
                                                                 ' changes nothing, whereas DevExpress places the
                                                                 ' image by that setting.
                                                                 TextImageRelation = TextImageRelation.ImageBeforeText
                                                             End Sub)
        End Sub
    End Class

    ''' <summary>
    ''' Button whose face raises Click and whose arrow part on the right opens DropDownControl
    ''' (a PopupMenu) below the button.
    ''' </summary>
    Public Class DropDownButton
        Inherits SimpleButton
        Private Const ArrowWidth As Integer = 14
        Private _arrowHit As Boolean
        Public Property DropDownControl As DevExpress.XtraBars.PopupMenu

        Public Sub New()
            Padding = New Padding(0, 0, ArrowWidth, 0)
        End Sub

        Protected Overrides Sub OnMouseDown(mevent As MouseEventArgs)
            _arrowHit = mevent.Button = MouseButtons.Left AndAlso mevent.X >= Width - ArrowWidth
            MyBase.OnMouseDown(mevent)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            If _arrowHit Then
                _arrowHit = False
                If DropDownControl IsNot Nothing Then DropDownControl.ShowPopup(Me, New Point(0, Height))
            Else
                MyBase.OnClick(e)
            End If
        End Sub

        Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            Dim g = pevent.Graphics
            Dim x = Width - ArrowWidth
            g.DrawLine(SystemPens.ControlDark, x, 4, x, Height - 5)
            Dim cx = x + ArrowWidth \ 2, cy = Height \ 2
            g.FillPolygon(SystemBrushes.ControlText, {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)})
        End Sub
    End Class

    Public Class CheckEditProperties
        Implements ISupportInitialize
        Private ReadOnly _owner As CheckEdit
        Friend Sub New(owner As CheckEdit)
            _owner = owner
        End Sub
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Property Caption As String
            Get
                Return _owner.Text
            End Get
            Set(value As String)
                _owner.Text = value
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckEdit
        Inherits CheckBox
        Public ReadOnly Property Properties As CheckEditProperties
        Public Sub New()
            Properties = New CheckEditProperties(Me)
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        ''' <summary>
        ''' With no apply action, an image set on a LabelControl is stored but never drawn in this
        ''' stub, whereas DevExpress shows the label's image next to its text.
        ''' </summary>
        Public ReadOnly Property ImageOptions As New DevExpress.Utils.ImageOptions(Nothing)
        Public Property ImageAlignToText As ImageAlignToText
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public ReadOnly Property LookAndFeel As New DevExpress.Utils.LookAndFeelSettings
        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class BarItem
        Inherits Component
        Public Property Caption As String
        Public Property CategoryGuid As Guid
        Public Property Id As Integer
        Public Property Name As String
        Public ReadOnly Property ItemAppearance As New DevExpress.Utils.StateAppearances
        Public Event ItemClick As ItemClickEventHandler
        Friend Sub PerformClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    ''' <summary>Menu of BarItems (from LinksPersistInfo), shown as a context menu strip; a picked item raises ItemClick.</summary>
    Public Class PopupMenu
        Inherits Component
        Implements ISupportInitialize
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public Property Manager As BarManager
        Public Property Name As String
        Private _strip As ContextMenuStrip

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        Friend Sub ShowPopup(owner As Control, pt As Point)
            If _strip Is Nothing Then _strip = New ContextMenuStrip
            _strip.Items.Clear()
            For Each link In LinksPersistInfo
                Dim item = link.Item
                _strip.Items.Add(item.Caption, Nothing, Sub() item.PerformClick())
            Next
            _strip.Show(owner, pt)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _strip?.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class BarManagerCategory
        Public ReadOnly Property Name As String
        Public ReadOnly Property Guid As Guid
        Public Sub New(name As String, guid As Guid)
            Me.Name = name
            Me.Guid = guid
        End Sub
    End Class

    ''' <summary>Holds the bar settings only; no bars are shown.</summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        Public ReadOnly Property Categories As New List(Of BarManagerCategory)
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public ReadOnly Property Items As New List(Of BarItem)
        Public Property Form As Control
        Public Property MaxItemId As Integer
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Empty docking area of a BarManager (zero size).</summary>
    Public Class BarDockControl
        Inherits Control
        Public Property Manager As BarManager
    End Class

End Namespace
