Imports FarPoint.Win.Spread.CellType

' Each job of the screen, run as a user would.
Public Class JobTests
    ''' <summary>
    ''' Today's date in the same string form the seeded rows store in bl_ymd; it is read once and
    ''' shared by Rows and by every query that looks for the day's row.
    ''' </summary>
    Private Shared ReadOnly Ymd As String = Today()
    ' 1001: today's row; 1002: a row three days ago, carried forward; 1003: nothing.
    Private Shared ReadOnly Rows As String = $"
INSERT INTO besiklist (bl_auto, bl_saup, bl_chart, bl_ymd, bl_b_gubun, bl_b_name, bl_b_calory, bl_b_bgubun, bl_b_bname, bl_b_inuser, bl_l_gubun, bl_l_name, bl_l_chk)
 VALUES (7, '01', '1001', '{Ymd}', '01001', '일반밥', '600', '07001', '보호자밥', 'u1', '01001', '일반밥', '1');
INSERT INTO besiklist (bl_auto, bl_saup, bl_chart, bl_ymd, bl_d_gubun, bl_d_name, bl_d_calory)
 VALUES (8, '01', '1002', '{Format(Date.Now.AddDays(-3), "yyyyMMdd")}', '02105', '당뇨식', '500');"

    ''' <summary>
    ''' Gives charts 1001 and 1002 a surname containing an apostrophe, so a save has to carry the
    ''' quote through its SQL into bl_suname intact.
    ''' </summary>
    Private Const Apostrophe As String = "UPDATE ipwon SET iw_suname = 'O''Neil' WHERE iw_chart IN ('1001', '1002');"

    ''' <summary>
    ''' Resolves a column by its tag on the first sheet, so the tests do not depend on column
    ''' positions.
    ''' </summary>
    Private Shared Function Col(form As talreTia.frmDaysBesik, tag As String) As Integer
        Return form.sprList.Sheets(0).Columns(tag).Index
    End Function

    ''' <summary>
    ''' Returns the displayed text of the cell at this row in the tagged column.
    ''' </summary>
    Private Shared Function Cell(form As talreTia.frmDaysBesik, row As Integer, tag As String) As String
        Return form.sprList.Sheets(0).Cells(row, Col(form, tag)).Text
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as a string, or Nothing when the query returns no
    ''' rows; appending "" turns a NULL column into "", so an unset field compares equal to "".
    ''' </summary>
    Private Shared Function Value(sql As String) As String
        Dim dt = Db(sql)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0) & "")
    End Function

    ''' <summary>
    ''' Right-clicks the cell so the screen builds its context menu for that cell, then reads the
    ''' menu's item texts in order.
    ''' </summary>
    Private Shared Function MenuTexts(form As talreTia.frmDaysBesik, row As Integer, tag As String) As String()
        ClickCell(form.sprList, row, Col(form, tag), MouseButtons.Right)
        Return form.sprList.ContextMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub SaveInsertsTheCarriedRowLeavesAnUnchangedOneAndSearchesAgain()
        ' Chart 1001 has the day's row 7, chart 1002 has only a dinner row from three days ago,
        ' and chart 1003 has no row at all.
        Dim form = OpenScreen(Rows & Apostrophe)
        Try
            form.btnSave.PerformClick()
            Assert.Contains("저장이 완료되었습니다.!!!", Messages)
            ' Saving must have inserted a new day row for chart 1002; its generated bl_auto is
            ' used by the checks below.
            Dim auto = Value($"SELECT bl_auto FROM besiklist WHERE bl_chart = '1002' AND bl_ymd = '{Ymd}'")
            ' The old row's single dinner code 02105 is carried into breakfast, lunch and dinner
            ' of the new row, and bl_etc10 is "2".
            Assert.Equal({"02105", "02105", "02105", "2"}, Db($"SELECT bl_b_gubun, bl_l_gubun, bl_d_gubun, bl_etc10 FROM besiklist WHERE bl_auto = {auto}").Rows(0).ItemArray.Select(Function(o) o.ToString()))
            ' Grid row 1 now shows the new bl_auto, so the save was followed by a fresh search.
            Assert.Equal(auto, Cell(form, 1, "blAuto"))
            ' Row 7 had no edits, so the save leaves its update-user column empty.
            Assert.Equal("", Value("SELECT bl_b_upuser FROM besiklist WHERE bl_auto = 7"))
            Assert.Equal({"O'Neil", "O'Neil"}, {Value("SELECT bl_suname FROM besiklist WHERE bl_auto = 7"), Value($"SELECT bl_suname FROM besiklist WHERE bl_auto = {auto}")})
            ' Chart 1003 has no diet, so the save inserts nothing for it.
            Assert.Equal("0", Value("SELECT COUNT(*) FROM besiklist WHERE bl_chart = '1003'"))
            ' The insert writes exactly one cslog entry that names the new bl_auto.
            Assert.Equal("1", Value($"SELECT COUNT(*) FROM cslog WHERE cl_table = 'besiklist' AND cl_data LIKE '%bl_auto={auto}%'"))
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub SaveAsksForADayAWeekAheadAndRefusesAnInvalidBusiness()
        ' The doctor row adds a second business code, '05', which the business combo below can
        ' select.
        Dim form = OpenScreen(Rows & "INSERT INTO doctor (doctor_code, doctor_myung, doctor_kwamok, doctor_saup, doctor_ymd) VALUES ('03', '최내과', '03', '05', '20200101');")
        Try
            form.DateInput.Value = Date.Today.AddDays(7)
            ' A date a week ahead makes the save ask for confirmation first; the queued No answers
            ' it and stops the save.
            Answers.Enqueue(DialogResult.No)
            form.btnSave.PerformClick()
            ' Only the confirmation message appeared, so the save went no further.
            Assert.StartsWith("저장할 날짜가", Messages.Single())
            form.DateInput.Value = Date.Today
            form.cmbSaup.SelectedIndex = 1
            form.btnSave.PerformClick()
            Assert.Equal("사업자를 확인하세요.", Messages.Last())
            ' Still only the two seeded rows: neither attempt wrote anything.
            Assert.Equal("2", Value("SELECT COUNT(*) FROM besiklist"))
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub DietByTheRightClickMenuIsSetAndSaved()
        Dim form = OpenScreen(Rows)
        Try
            ' The diet menu starts with the cancel and bulk-select entries and then the diet
            ' names; the guardian menu offers only the guardian meal after those two entries.
            Assert.Equal({"취소", "일괄선택(일반)", "일반밥", "죽", "선택-당뇨식"}, MenuTexts(form, 0, "아침식이").Take(5))
            Assert.Equal({"취소", "일괄선택(일반)", "보호자밥"}, MenuTexts(form, 0, "아침보호자"))
            ' Each pick keeps the row's earlier picks, from the drop-down or the menu.
            PickFromDropDown(form.sprList, 2, Col(form, "점심식이"), "일반밥")
            PickMenu(form.sprList, 2, Col(form, "저녁식이"), "죽")
            Assert.Equal("죽", Cell(form, 2, "저녁식이"))
            PickMenu(form.sprList, 2, Col(form, "아침식이"), "죽")
            form.btnSave.PerformClick()
            ' Row 2 is chart 1003. Its new row has breakfast 01002 and dinner 01002 from the menu
            ' and lunch 01001 from the drop-down, so no pick overwrote an earlier one.
            Assert.Equal({"01002", "01001", "01002", "죽"}, Db("SELECT bl_b_gubun, bl_l_gubun, bl_d_gubun, bl_d_name FROM besiklist WHERE bl_chart = '1003'").Rows(0).ItemArray.Select(Function(o) o.ToString()))
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub ABlockGetsTheDietOnlyInRowsOfTheSameTypeNotChecked()
        Dim form = OpenScreen(Rows)
        Try
            ' Gives row 1 a breakfast first, so the check below can show that the block pick
            ' leaves it alone.
            PickFromDropDown(form.sprList, 1, Col(form, "아침식이"), "일반밥")
            ' Selects rows 0 to 2 in the lunch column as a block before the menu pick.
            ClickCell(form.sprList, 0, Col(form, "점심식이"), toRow:=2)
            PickMenu(form.sprList, 0, Col(form, "점심식이"), "죽")
            ' Row 0 keeps its lunch because it is checked (bl_l_chk '1'), row 1 takes the new
            ' diet, and row 2 stays empty.
            Assert.Equal({"일반밥", "죽", ""}, Enumerable.Range(0, 3).Select(Function(r) Cell(form, r, "점심식이")))
            ' The row's Tag holds a code for each meal: lunch becomes 01002 and breakfast keeps
            ' the 01001 from the drop-down.
            Assert.Equal({"01002", "01001"}, {form.sprList.Sheets(0).Cells(1, 1).Tag.Lunch.Gubun, form.sprList.Sheets(0).Cells(1, 1).Tag.Breakfast.Gubun})
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub DietByTheDropDownSetsCodeNameCaloryAndTotalAndTheEmptyEntryClears()
        Dim form = OpenScreen(Rows)
        Try
            PickFromDropDown(form.sprList, 2, Col(form, "아침식이"), "죽")
            ' This pick sets the calory to 400, and since the row has no other meals, the total is
            ' also 400.
            Assert.Equal({"죽", "400", "400"}, {Cell(form, 2, "아침식이"), Cell(form, 2, "아침칼로리"), Cell(form, 2, "총칼로리")})
            Assert.Equal("01002", form.sprList.Sheets(0).Cells(2, 1).Tag.Breakfast.Gubun)
            PickFromDropDown(form.sprList, 2, Col(form, "아침식이"), "")
            ' The empty entry clears the name, the calory and the Tag code, and the total falls
            ' back to 0 rather than staying blank.
            Assert.Equal({"", "", "0"}, {Cell(form, 2, "아침식이"), Cell(form, 2, "아침칼로리"), Cell(form, 2, "총칼로리")})
            Assert.Equal("", form.sprList.Sheets(0).Cells(2, 1).Tag.Breakfast.Gubun)
            ' A guardian meal leaves the meal's calory and the total as they are.
            PickFromDropDown(form.sprList, 0, Col(form, "아침보호자"), "보호자밥")
            Assert.Equal({"600", "600"}, {Cell(form, 0, "아침칼로리"), Cell(form, 0, "총칼로리")})
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub CaloryAndMemoByHandChangeTheTotalAndAreSavedAsAChange()
        Dim form = OpenScreen(Rows & Apostrophe)
        Try
            ' The calory column offers 30 non-empty choices; empty entries are not counted.
            Assert.Equal(30, CType(form.sprList.Sheets(0).Columns(Col(form, "아침칼로리")).CellType, ComboBoxCellType).Items.Count(Function(i) i <> ""))
            Assert.Contains("저염", CType(form.sprList.Sheets(0).Columns(Col(form, "아침메모")).CellType, ComboBoxCellType).Items)
            TypeInto(form.sprList, 0, Col(form, "아침칼로리"), "850")
            ' Row 0 has no other calory, so typing 850 over the breakfast 600 makes the total 850.
            Assert.Equal("850", Cell(form, 0, "총칼로리"))
            TypeInto(form.sprList, 0, Col(form, "아침메모"), "저염")
            form.btnSave.PerformClick()
            Dim r = Db("SELECT bl_b_calory, bl_b_memo, bl_etc1, bl_etc5, bl_etc2, bl_b_upuser, bl_suname FROM besiklist WHERE bl_auto = 7").Rows(0)
            ' The save records the new calory and memo, bl_etc1 "1" and bl_etc2 "0", keeps the
            ' update user u1, and writes the apostrophe surname unchanged.
            Assert.Equal({"850", "저염", "1", "0", "u1", "O'Neil"}, {r(0), r(1), r(2), r(4), r(5), r(6)})
            ' bl_etc5 holds the meal as it was before the edit, including the old calory 600 and
            ' an empty memo.
            Assert.Equal("식이 : 일반밥  보호자 : 보호자밥  칼로리 : 600  참고 : ", r(3))
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub AMealIsCancelledAfterAYesAndNotAfterANo()
        Dim form = OpenScreen(Rows)
        Try
            ' The first cancel asks for confirmation; the queued No leaves the breakfast code in
            ' the database.
            Answers.Enqueue(DialogResult.No)
            PickMenu(form.sprList, 0, Col(form, "아침식이"), "취소")
            Assert.Equal("01001", Value("SELECT bl_b_gubun FROM besiklist WHERE bl_auto = 7"))
            PickMenu(form.sprList, 0, Col(form, "아침보호자"), "취소")
            ' With the guardian meal also cancelled, its code is cleared, while bl_b_cancel stays
            ' 0 because the breakfast diet remains.
            Assert.Equal({"01001", "", "0"}, Db("SELECT bl_b_gubun, bl_b_bgubun, bl_b_cancel FROM besiklist WHERE bl_auto = 7").Rows(0).ItemArray.Select(Function(o) o.ToString()))
            ' The update is logged under user u1 with the emptied guardian code.
            Assert.Contains("|bl_b_bgubun=|", Value("SELECT cl_data FROM cslog WHERE cl_kind = 'Update' AND cl_user = 'u1'"))
            Assert.Equal("", Cell(form, 0, "아침보호자"))
            ' A row carried from an earlier day has no record of the day: that day's row stays as it is.
            PickMenu(form.sprList, 1, Col(form, "저녁식이"), "취소")
            ' The cancel on chart 1002's carried row leaves the earlier day's row 8 untouched.
            Assert.Equal({"02105", "0"}, Db("SELECT bl_d_gubun, bl_d_cancel FROM besiklist WHERE bl_auto = 8").Rows(0).ItemArray.Select(Function(o) o.ToString()))
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub CancelRulesForGuardianDietCheckedBlocksAndRowsWithoutARecord()
        ' Row 9 gives chart 1002 a day row with an unchecked lunch and a memo.
        Dim form = OpenScreen(Rows & $"INSERT INTO besiklist (bl_auto, bl_saup, bl_chart, bl_ymd, bl_l_gubun, bl_l_name, bl_l_memo) VALUES (9, '01', '1002', '{Ymd}', '01001', '일반밥', '싱겁게');")
        Try
            PickMenu(form.sprList, 0, Col(form, "아침식이"), "취소")
            ' With the guardian meal still set, cancelling the diet clears only its code: the
            ' cancel flag stays 0 and no cancel user is written.
            Assert.Equal({"", "07001", "0", ""}, Db("SELECT bl_b_gubun, bl_b_bgubun, bl_b_cancel, bl_b_causer FROM besiklist WHERE bl_auto = 7").Rows(0).ItemArray.Select(Function(o) o.ToString()))
            PickMenu(form.sprList, 0, Col(form, "아침보호자"), "취소")
            ' Once the guardian meal is also cancelled, the meal is empty, so the cancel flag
            ' becomes 1 and u1 is recorded as the cancelling user.
            Assert.Equal({"", "", "1", "u1"}, Db("SELECT bl_b_gubun, bl_b_bgubun, bl_b_cancel, bl_b_causer FROM besiklist WHERE bl_auto = 7").Rows(0).ItemArray.Select(Function(o) o.ToString()))
            ' A checked meal gets no menu alone; in a block it and the row without a record stay as they are.
            ClickCell(form.sprList, 0, Col(form, "점심식이"), MouseButtons.Right)
            ' Right-clicking row 0's checked lunch builds no menu at all.
            Assert.Null(form.sprList.ContextMenuStrip)
            ClickCell(form.sprList, 0, Col(form, "점심식이"), toRow:=2)
            PickMenu(form.sprList, 0, Col(form, "점심식이"), "취소")
            ' In the block cancel, the checked lunch of row 7 keeps its code and its check.
            Assert.Equal({"01001", "1"}, Db("SELECT bl_l_gubun, bl_l_chk FROM besiklist WHERE bl_auto = 7").Rows(0).ItemArray.Select(Function(o) o.ToString()))
            ' Row 9's unchecked lunch is cleared, flagged as cancelled, and loses its memo.
            Assert.Equal({"", "1", ""}, Db("SELECT bl_l_gubun, bl_l_cancel, bl_l_memo FROM besiklist WHERE bl_auto = 9").Rows(0).ItemArray.Select(Function(o) o.ToString()))
            ' Chart 1003 has no day row, so the block cancel inserts none for it.
            Assert.Equal("0", Value("SELECT COUNT(*) FROM besiklist WHERE bl_chart = '1003'"))
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub TheCancelButtonDropsEditsAndReadsTheDayAgain()
        Dim form = OpenScreen(Rows)
        Try
            TypeInto(form.sprList, 0, Col(form, "아침칼로리"), "999")
            form.btnCancel.PerformClick()
            ' The cancel button discards the typed 999, and rereading the day restores the stored
            ' 600.
            Assert.Equal("600", Cell(form, 0, "아침칼로리"))
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub PrintsTheListAndOneMeal()
        Dim form = OpenScreen(Rows)
        Try
            form.btnPrint.PerformClick()
            ' Each print writes its page description to the file named by LastPrintFile, and the
            ' test reads that file back.
            Dim page = IO.File.ReadAllText(form.sprList.LastPrintFile)
            Assert.Contains("Orientation: Landscape", page)
            Assert.Contains(" 배 식 명 단 ", page)
            Assert.Contains("김환자", page)
            ' With no ward chosen, the whole list prints in landscape with the ward header "전체".
            Assert.Contains("병동:전체", page)
            csCombo.SelectedValue(form.cmbStation) = "101"
            form.btnSearch.PerformClick()
            ' A mouse-down near the button's right edge (Width - 3), followed by a click, opens
            ' the print drop-down instead of printing the list.
            Call_(form.btnPrint, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, form.btnPrint.Width - 3, 5, 0))
            Call_(form.btnPrint, "OnClick", EventArgs.Empty)
            ' The drop-down's menu sits in popPrint's private _strip field, so it is read by
            ' reflection.
            Dim strip As ContextMenuStrip = form.popPrint.GetType().GetField("_strip", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form.popPrint)
            strip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "저녁출력").PerformClick()
            page = IO.File.ReadAllText(form.sprList.LastPrintFile)
            Assert.Contains("Orientation: Portrait", page)
            Assert.Contains("병동:101 본관", page)
            Assert.Contains("당뇨식", page)
            ' The dinner print is portrait and shows only the dinner diet; the breakfast and lunch
            ' diets of the same rows are absent.
            Assert.DoesNotContain("일반밥", page)
            ' The breakfast column is visible again after the single-meal print.
            Assert.True(form.sprList.Sheets(0).Columns(Col(form, "아침식이")).Visible)
            ' The two prints raise exactly two messages between them.
            Assert.Equal(2, Messages.Count)
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub PrintIsRefusedWithoutTheRightOrAValidBusiness()
        ' User w1 lacks the print right, and the doctor row supplies a second business code to
        ' select.
        Dim form = OpenScreen("INSERT INTO doctor (doctor_code, doctor_myung, doctor_kwamok, doctor_saup, doctor_ymd) VALUES ('03', '최내과', '03', '05', '20200101');", "w1")
        Try
            form.btnPrint.PerformClick()
            Assert.Contains("`인쇄`권한이 없습니다", Messages.Last())
            form.cmbSaup.SelectedIndex = 1
            form.btnPrint.PerformClick()
            Assert.Equal("사업자를 확인하세요.", Messages.Last())
            ' Neither refused attempt produced a print file.
            Assert.Null(form.sprList.LastPrintFile)
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsKeepTheLayoutAndTheFontSize()
        Dim form = OpenScreen()
        Try
            form.btnSetting.PerformClick()
            Assert.True(form.flypnlSetting.Visible)
            form.cmbDong.Width = 200
            ' Saves the layout with the combo widened to 200.
            form.btn화면저장.PerformClick()
            form.iiFontSize.Value = 12
            ' Font size 12 sets the grid font to 12 and the default row height to 22.
            Assert.Equal({12.0F, 22.0F}, {form.sprList.Font.Size, form.sprList.Sheets(0).Rows.Default.Height})
            CloseScreen(form)
            form = OpenScreen()
            ' Reopening restores both the saved width and the font size.
            Assert.Equal({200, 12}, {form.cmbDong.Width, form.iiFontSize.Value})
            form.btnSetting.PerformClick()
            form.btn화면초기화.PerformClick()
            ' The reset only takes effect on the next connection, as its message says.
            Assert.Equal("화면을 초기화하였습니다. 재접속 시 적용됩니다.", Messages.Last())
            form.iiFontSize.Value = 9
            CloseScreen(form)
            form = OpenScreen()
            ' After the reset and a reopen, the combo is back at its default width of 121.
            Assert.Equal(121, form.cmbDong.Width)
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub CodeColumnsShowAndHideByTheBoxAndTheKeys()
        Dim form = OpenScreen()
        Try
            ' Reads the visibility of the total-calory column and the other-guardian-code column
            ' afresh on each call.
            Dim codes = Function() {form.sprList.Sheets(0).Columns(Col(form, "총칼로리")).Visible, form.sprList.Sheets(0).Columns(Col(form, "기타보호자코드")).Visible}
            Assert.Equal({False, False}, codes())
            form.chkShowCode.Checked = True
            Assert.Equal({True, True}, codes())
            ' Ctrl+Shift+S hides the code columns even while the check box is on, and Ctrl+Shift+A
            ' shows them again.
            Call_(form.sprList, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.S))
            Assert.Equal({False, False}, codes())
            Call_(form.sprList, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.A))
            Assert.Equal({True, True}, codes())
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub AHeaderRightClickFindsARow()
        Dim form = OpenScreen()
        Try
            ' The queued text answers the search prompt raised by the header right-click.
            Answers.Enqueue("박환")
            ' Row -1 is the column header; the search moves the active row to the first match, row
            ' 2.
            ClickCell(form.sprList, -1, Col(form, "수진자"), MouseButtons.Right)
            Assert.Equal(2, form.sprList.Sheets(0).ActiveRowIndex)
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub ExitClosesTheScreen()
        Dim form = OpenScreen()
        form.btnExit.PerformClick()
        ' Either a disposed form or a hidden one counts as closed.
        Assert.True(form.IsDisposed OrElse Not form.Visible)
        CloseScreen(form)
    End Sub

    <Fact>
    Public Sub ACodeAddedInTheBaseDialogIsOfferedByTheMenuAndTheDropDown()
        Dim form = OpenScreen()
        Try
            ' The queued action runs against the base-code dialog once it opens.
            Answers.Enqueue(New Action(Of Form)(
                Sub(dialog)
                    Dim grid = AllControls(dialog).OfType(Of DataGridView).Single()
                    ' Adds a code row to the dialog's grid table, including a calory of 300.
                    DirectCast(grid.DataSource, DataTable).Rows.Add(Nothing, "1", "1", "", "01", "03", "미음", "300", "20200101", "99999999")
                    AllControls(dialog).OfType(Of Button).Single(Function(b) b.Text = "저장").PerformClick()
                    ' Closes the dialog with Cancel after saving inside it.
                    dialog.DialogResult = DialogResult.Cancel
                End Sub))
            form.btnBase.PerformClick()
            ' The new code is stored with calory 300, index 1 and side 1.
            Assert.Equal("300", Value("SELECT bc_calory FROM besikcode WHERE bc_semyung = '미음' AND bc_index = '1' AND bc_yanghan = '1'"))
            Assert.Contains("미음", MenuTexts(form, 0, "아침식이"))
            PickFromDropDown(form.sprList, 0, Col(form, "아침식이"), "미음")
            ' The drop-down offers the new code immediately, and picking it fills in its calory of
            ' 300.
            Assert.Equal("300", Cell(form, 0, "아침칼로리"))
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub AMemoTypedInACellIsRegisteredAndAnEmptyOneIsNot()
        Dim form = OpenScreen()
        Try
            ' Row 1's lunch memo is empty, so registering it is refused with a prompt and br keeps
            ' its single row.
            PickMenu(form.sprList, 1, Col(form, "점심메모"), "식이참고사항등록")
            Assert.Equal("등록할 식이참고사항을 입력하세요.", Messages.Last())
            Assert.Equal("1", Value("SELECT COUNT(*) FROM br"))
            TypeInto(form.sprList, 0, Col(form, "아침메모"), "고기제외")
            PickMenu(form.sprList, 0, Col(form, "아침메모"), "식이참고사항등록")
            ' The typed memo is registered under br code 2002, with a kt entry of code 2020 as its
            ' category.
            Assert.Equal("고기제외", Value("SELECT br_myung FROM br WHERE br_code = '2002'"))
            Assert.Equal("식이 참고사항", Value("SELECT kt_myung FROM kt WHERE kt_code = '2020'"))
            ' The other-memo column's drop-down now lists the new memo.
            Assert.Contains("고기제외", CType(form.sprList.Sheets(0).Columns(Col(form, "기타메모")).CellType, ComboBoxCellType).Items)
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub CodesNotValidForThePatientsTypeAreCleared()
        Dim form = OpenScreen($"INSERT INTO besiklist (bl_auto, bl_saup, bl_chart, bl_ymd, bl_b_gubun, bl_b_name, bl_b_calory, bl_b_memo, bl_l_gubun, bl_l_name, bl_l_calory, bl_l_bgubun, bl_l_bname, bl_d_gubun, bl_d_name)
 VALUES (3, '01', '1003', '{Ymd}', '02105', '당뇨식', '500', '메모', '01001', '옛밥', '600', '07001', '보호자밥', '07001', '보호자밥');")
        Try
            ' The unsuitable breakfast 02105 is cleared together with its calory and memo. Lunch
            ' keeps 01001 and shows the code's current name instead of the stored one, the lunch
            ' guardian code is cleared, and a guardian code stored as the dinner diet is cleared
            ' too.
            Assert.Equal({"", "", "", "일반밥", "600", "", ""},
                         {Cell(form, 2, "아침식이"), Cell(form, 2, "아침칼로리"), Cell(form, 2, "아침메모"), Cell(form, 2, "점심식이"), Cell(form, 2, "점심칼로리"), Cell(form, 2, "점심보호자"), Cell(form, 2, "저녁식이")})
        Finally
            CloseScreen(form)
        End Try
    End Sub
End Class
