''' <summary>
''' 식이 기초등록: 양한방별 besikcode (구분 index 0, 코드 index 1) 관리
''' </summary>
Public Class clsDaysBesik

    ''' <summary>
    ''' 화면 위에 대화상자로 이 쪽(YangHanCode)의 식이코드를 한 표에서 추가, 수정, 삭제하고 저장한다.
    ''' </summary>
    Public Sub foodBaseLoad(con As MySqlConnection, ws As wsRecord, wks As wksRecord, usr As userRecord, YangHanCode As String)
        Dim sql As String = " SELECT bc_auto, bc_index, bc_yanghan, bc_yuhyung, bc_gubun, bc_secode, bc_semyung, bc_calory, bc_startymd, bc_endymd FROM besikcode "
        sql &= " WHERE bc_yanghan = @yanghan ORDER BY bc_gubun, bc_index, bc_secode "
        ' The adapter is kept alive for the whole dialog because the save button's Update reuses
        ' it with the commands the builder derives.
        Dim adapter As New MySqlDataAdapter(sql, con)
        adapter.SelectCommand.Parameters.AddWithValue("@yanghan", YangHanCode)
        ' MySqlCommandBuilder derives the INSERT, UPDATE and DELETE commands from this SELECT, so
        ' the select must keep returning the table's key column.
        Dim builder As New MySqlCommandBuilder(adapter)
        Dim dT As New DataTable
        adapter.Fill(dT)
        ' New grid rows take these defaults: this side's yanghan, empty code texts, and validity
        ' from today to 99999999, which leaves them open-ended.
        dT.Columns("bc_yanghan").DefaultValue = YangHanCode
        For Each col As String In {"bc_yuhyung", "bc_gubun", "bc_secode", "bc_semyung", "bc_calory"}
            dT.Columns(col).DefaultValue = ""
        Next
        dT.Columns("bc_startymd").DefaultValue = Format(Date.Now, "yyyyMMdd")
        dT.Columns("bc_endymd").DefaultValue = "99999999"

        Dim frm As New Form With {.Text = "식이 기초등록", .Size = New Size(900, 600), .StartPosition = FormStartPosition.CenterParent}
        Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .DataSource = dT}
        Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
        Dim btnClose As New Button With {.Text = "닫기", .DialogResult = DialogResult.Cancel}
        Dim btnSave As New Button With {.Text = "저장"}
        AddHandler btnSave.Click, Sub()
                                      ' EndEdit pushes the cell still being edited into dT first;
                                      ' without it, the last typed value would not be part of the
                                      ' Update.
                                      grid.EndEdit()
                                      ' Update writes the added, changed and deleted rows of dT
                                      ' according to each row's RowState.
                                      adapter.Update(dT)
                                      Msg("저장되었습니다.")
                                  End Sub
        panel.Controls.AddRange({btnClose, btnSave})
        frm.Controls.Add(grid)
        frm.Controls.Add(panel)
        frm.CancelButton = btnClose
        ' Setting ReadOnly is deferred to Shown, when the columns generated from dT exist, so that
        ' bc_auto from the database cannot be edited.
        AddHandler frm.Shown, Sub() grid.Columns("bc_auto").ReadOnly = True
        ' Changes that were not saved are dropped when the dialog closes.
        frm.ShowDialog()
        frm.Dispose()
    End Sub
End Class
