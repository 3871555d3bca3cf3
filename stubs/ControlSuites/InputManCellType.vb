' Stand-in for the Spread InputMan cell types (GrapeCity.Win.Spread.InputMan.CellType): a combo cell
' type whose items each have a value and a text, edited with a plain Windows Forms ComboBox.
Imports FarPoint.Win.Spread.CellType

Namespace GrapeCity.Win.Spread.InputMan.CellType

    Public Class ListItem
        Public Property Value As Object
        Public Property Text As String

        Public Sub New()
        End Sub

        Public Sub New(value As Object, text As String)
            Me.Value = value
            Me.Text = text
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class GcComboBoxCellType
        Inherits BaseCellType

        Public ReadOnly Property Items As New List(Of ListItem)

        Friend Overrides Function MakeEditor() As Control
            Dim ed As New GcComboBoxEditingControl With {.DropDownStyle = ComboBoxStyle.DropDownList}
            ed.Items.AddRange(Items.ToArray())
            Return ed
        End Function
    End Class

    ''' <summary> A ComboBox of ListItem: SelectedValue is the chosen item's Value, Text its Text. </summary>
    Public Class GcComboBox
        Inherits ComboBox

        Public Shadows Property SelectedValue As Object
            Get
                Dim it = TryCast(SelectedItem, ListItem)
                Return If(it Is Nothing, Nothing, it.Value)
            End Get
            Set(value As Object)
                SelectedIndex = Items.Cast(Of Object).ToList().FindIndex(Function(o) TypeOf o Is ListItem AndAlso Equals(DirectCast(o, ListItem).Value, value))
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Dim it = TryCast(SelectedItem, ListItem)
                Return If(it Is Nothing, MyBase.Text, it.Text)
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property
    End Class

    Public Class GcComboBoxEditingControl
        Inherits GcComboBox
    End Class
End Namespace
