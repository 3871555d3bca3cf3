''' <summary>
''' 식이코드 자료 (GetDataTable_BesikCode 의 bccode, semyung)
''' </summary>
Friend Class BesikCodeData
    Friend Class Display
        Private ReadOnly _names As New Dictionary(Of String, String)

        Public Sub New(dT As DataTable)
            For Each row As DataRow In dT.Rows
                _names(row("bccode") & "") = Trim(row("semyung") & "")
            Next
        End Sub

        ''' <summary> 코드의 이름, 빈 코드나 없는 코드는 "" </summary>
        Public Function GetName(code As String) As String
            If String.IsNullOrEmpty(code) OrElse Not _names.ContainsKey(code) Then Return ""
            Return _names(code)
        End Function
    End Class
End Class
