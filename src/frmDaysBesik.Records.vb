' Shows or hides code columns in the meal-list spreadsheet, reacts to station and checkbox
' changes, and defines the record structures for each day's meals. A date record holds four
' meal-slot records plus patient fields.
Option Strict On

Imports pelnodexModCommon
Imports System.Windows.Forms
Imports System
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class frmDaysBesik
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Toggles the total-calorie column and the diet-code and guardian-code columns for each of the
    ''' four meal slots. Column keys are built by string interpolation, so renaming a sheet column
    ''' breaks this lookup.
    ''' </summary>
    Private WriteOnly Property CodeVisible As Boolean
        Set(ByVal value As Boolean)
            With sprList.Sheets(0)
                .Columns("총칼로리").Visible = value
                For Each Item As String In {"아침", "점심", "저녁", "기타"}
                    .Columns($"{Item}식이코드").Visible = value
                    .Columns($"{Item}보호자코드").Visible = value
                Next
            End With

        End Set
    End Property

    Private Sub sprList_KeyDown(sender As Object, e As KeyEventArgs) Handles sprList.KeyDown
        ' Ctrl+Shift+A shows the columns and Ctrl+Shift+S hides them without updating chkShowCode,
        ' so the checkbox state can disagree with what is shown.
        If e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.A Then CodeVisible = True
        If e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.S Then CodeVisible = False
    End Sub

    Private Sub cmbStation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbStation.SelectedIndexChanged
        ' Runs only while FormLoadChk is true, so combo changes made while it is false never
        ' trigger ComboSetDong.
        If FormLoadChk Then
            _controller.ComboSetDong()
        End If
    End Sub

    Private Sub chkShowCode_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowCode.CheckedChanged
        If FormLoadChk Then
            CodeVisible = chkShowCode.Checked
        End If
    End Sub

    Private Structure BesikListRecord
        Public Gubun As String
        Public Name As String
        Public BGubun As String
        Public BName As String
        Public Calory As String
        Public Memo As String
        Public Chk As String
        Public Cancel As String
        Public inUser As String

        ''' <summary>
        ''' Returns an empty string when both Gubun and BGubun are null or empty, so an empty slot
        ''' shows no entering user. For example, Gubun "" with BGubun Nothing gives "".
        ''' </summary>
        Public ReadOnly Property DataExisitingInUser As String
            Get
                If String.IsNullOrEmpty(Gubun) AndAlso String.IsNullOrEmpty(BGubun) Then
                    Return ""
                Else
                    Return inUser
                End If
            End Get
        End Property
    End Structure

    Private Structure BesikRecord
        Public Ymd As String
        Public Breakfast As BesikListRecord
        Public Lunch As BesikListRecord
        Public Dinner As BesikListRecord
        Public Etc As BesikListRecord
        Public Chart As String
        Public Suname As String
        Public Yuhyung As String
        Public BsCode As String
        Public Sex As String
        Public Nai As String
        Public BlAuto As String
        Public Ibymd As String
    End Structure

End Class
