' Stand-in for FarPoint Spread for WinForms: the cell types (FarPoint.Win.Spread.CellType). Each one
' makes the plain Windows Forms control FpSpread puts over a cell to edit it.
Namespace FarPoint.Win.Spread.CellType

    Public MustInherit Class BaseCellType
        Friend Overridable Function MakeEditor() As Control
            Return New TextBox
        End Function
    End Class

    Public Class TextCellType
        Inherits BaseCellType
    End Class

    ''' <summary> Edits with a drop-down list of Items; Editable also takes typed text. </summary>
    Public Class ComboBoxCellType
        Inherits BaseCellType

        Public Property Items As String()
        Public Property Editable As Boolean
        Public Property ListWidth As Integer

        Friend Overrides Function MakeEditor() As Control
            Dim cb As New ComboBox With {.DropDownStyle = If(Editable, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)}
            If Items IsNot Nothing Then cb.Items.AddRange(Items.Where(Function(s) s IsNot Nothing).ToArray())
            If ListWidth > 0 Then cb.DropDownWidth = ListWidth
            Return cb
        End Function
    End Class
End Namespace
