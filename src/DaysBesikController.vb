''' <summary>
''' 식이일괄등록 화면의 병동/병실 콤보 설정
''' </summary>
Friend Class DaysBesikController
    Private ReadOnly _form As frmDaysBesik

    Public Sub New(form As frmDaysBesik)
        _form = form
    End Sub

    ''' <summary> 병동: "00 전체" 와 bsbase 의 스테이션 (값: 스테이션 코드) </summary>
    Public Sub ComboSetStation()
        Dim dic As New Dictionary(Of String, String) From {{"00", "00 전체"}}
        For Each kv In SetWardStation_Dictionary()
            dic.Add(kv.Key, kv.Key & " " & kv.Value)
        Next
        _form.cmbStation.DataSource = New BindingSource(dic, Nothing)
        _form.cmbStation.DisplayMember = "Value"
        _form.cmbStation.ValueMember = "Key"
        _form.cmbStation.SelectedIndex = 0
    End Sub

    ''' <summary> 병실: "00 전체" 와 선택된 병동의 병실 (전체이면 병실 없음) </summary>
    Public Sub ComboSetDong()
        Dim dic As New Dictionary(Of String, String) From {{"00", "00 전체"}}
        Dim station As String = csCombo.SelectedValue(_form.cmbStation) & ""
        If station <> "" AndAlso station <> "00" Then
            Dim sql As String = " SELECT bsb_ward FROM bsbase WHERE bsb_index = '2' AND bsb_station = @station ORDER BY bsb_ward "
            For Each row As DataRow In QueryTable(sql, New With {station}).Rows
                dic.Add(Trim(row("bsb_ward")), Trim(row("bsb_ward")) & "호")
            Next
        End If
        _form.cmbDong.DataSource = New BindingSource(dic, Nothing)
        _form.cmbDong.DisplayMember = "Value"
        _form.cmbDong.ValueMember = "Key"
        _form.cmbDong.SelectedIndex = 0
    End Sub
End Class
