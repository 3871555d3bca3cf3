' The screen's start and its search.
Public Class ScreenTests
    ''' <summary>
    ''' Returns the displayed text of the cell in the column with this tag.
    ''' </summary>
    Private Shared Function Cell(form As talreTia.frmDaysBesik, row As Integer, tag As String) As String
        With form.sprList.Sheets(0)
            Return .Cells(row, .Columns(tag).Index).Text
        End With
    End Function

    ''' <summary>
    ''' Finds the first grid row whose column 1 text is the chart number; First throws when no row
    ''' matches.
    ''' </summary>
    Private Shared Function Row(form As talreTia.frmDaysBesik, chart As String) As Integer
        With form.sprList.Sheets(0)
            Return Enumerable.Range(0, .RowCount).First(Function(r) .Cells(r, 1).Text = chart)
        End With
    End Function

    <Fact>
    Public Sub OpensWithEveryComboFilledAndTheDayLoaded()
        ' 03 stops after today and is listed; 04 stopped yesterday and is not.
        Dim form = OpenScreen($"INSERT INTO doctor (doctor_code, doctor_myung, doctor_kwamok, doctor_ymd, doctor_jungji) VALUES
 ('03', '최내과', '03', '20200101', '{Format(Date.Now.AddDays(3), "yyyyMMdd")}'), ('04', '정내과', '04', '20200101', '{Format(Date.Now.AddDays(-1), "yyyyMMdd")}');")
        Try
            Assert.Equal("01 사업자", form.cmbSaup.Text)
            ' The station combo holds three entries.
            Assert.Equal(3, form.cmbStation.Items.Count)
            ' Doctor 03's stop date is still ahead, so it is listed; 04 stopped yesterday and is
            ' left out, and the list starts with the "00" all entry.
            Assert.Equal({"00 전체", "01 김내과", "02 이외과", "03 최내과"}, form.cmbJinchal.Items.Cast(Of KeyValuePair(Of String, String)).Select(Function(kv) kv.Value))
            ' The year combo also offers next year, while today's year is selected.
            Assert.Contains(Date.Now.Year + 1 & "년", form.cmbYear.Items.Cast(Of Object).Select(Function(o) o.ToString()))
            Assert.Equal(Date.Now.Year & "년", form.cmbYear.Text)
            Assert.Equal(Date.Today, form.DateInput.Value.Date)
            ' The grid shows every inpatient in chart order.
            Assert.Equal({"1001", "1002", "1003"}, Enumerable.Range(0, form.sprList.Sheets(0).RowCount).Select(Function(r) Cell(form, r, "차트번호")))
            Assert.Equal("본관 0201호", Cell(form, 0, "병실"))
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub TheStartRefusesAnUnknownUserAndOpensTheHanbangSide()
        ' An unknown user gets no form, only a single message naming the user id.
        Dim form = OpenScreen(userId:="nobody")
        Assert.Null(form)
        Assert.Equal("등록되지 않은 사용자입니다. (nobody)", Messages.Single())
        CloseScreen(form)
        ' With yangHan "2" the screen opens on the other side, listing only that side's doctor and
        ' its patient 1005.
        form = OpenScreen("INSERT INTO ipwon (iw_chart, iw_suname, iw_yuhyung, iw_bscode, iw_ibymd, iw_doctor) VALUES ('1005', '한환자', '01', '1010201', '20200101', '81');", yangHan:="2")
        Try
            Assert.StartsWith("한방식이등록", form.Text)
            Assert.Equal({"00 전체", "81 박한방"}, form.cmbJinchal.Items.Cast(Of KeyValuePair(Of String, String)).Select(Function(kv) kv.Value))
            Assert.Equal("1005", Cell(form, 0, "차트번호"))
            Assert.Equal(1, form.sprList.Sheets(0).RowCount)
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub AWardUserIsLockedToTheirWard()
        Dim form = OpenScreen(userId:="w1")
        Try
            ' Ward user w1 is fixed to station 101: the combo is disabled, its rooms fill the room
            ' combo, and only that ward's two patients are listed.
            Assert.Equal("101", csCombo.SelectedValue(form.cmbStation))
            Assert.False(form.cmbStation.Enabled)
            Assert.Equal(3, form.cmbDong.Items.Count)
            Assert.Equal(2, form.sprList.Sheets(0).RowCount)
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub SearchShowsTheDaysRowACarriedRowAndAnEmptyOne()
        ' Chart 1001 has a day row with a breakfast and a lunch guardian meal; chart 1002 has only
        ' a row from three days ago whose dinner is checked.
        Dim form = OpenScreen($"
INSERT INTO besiklist (bl_auto, bl_saup, bl_chart, bl_ymd, bl_b_gubun, bl_b_name, bl_b_calory, bl_b_inuser, bl_l_bgubun, bl_l_bname, bl_l_calory, bl_l_inuser)
 VALUES (7, '01', '1001', '{Today()}', '01001', '옛이름', '600', 'u1', '07001', '보호자밥', '700', 'u2');
INSERT INTO besiklist (bl_auto, bl_saup, bl_chart, bl_ymd, bl_l_gubun, bl_l_name, bl_l_calory, bl_d_gubun, bl_d_name, bl_d_calory, bl_d_inuser, bl_d_chk)
 VALUES (8, '01', '1002', '{Format(Date.Now.AddDays(-3), "yyyyMMdd")}', '01001', '일반밥', '600', '02105', '당뇨식', '500', 'u2', '1');")
        Try
            Dim r = Row(form, "1001")
            ' The name comes from code 01001, not the stored name. Each meal keeps its own
            ' processing user, and the total adds the breakfast and lunch calories: 600 + 700 =
            ' 1300.
            Assert.Equal({"일반밥", "01001", "600", "u1", "보호자밥", "07001", "700", "u2", "1300", "7"},
                         {Cell(form, r, "아침식이"), Cell(form, r, "아침식이코드"), Cell(form, r, "아침칼로리"), Cell(form, r, "아침처리자"),
                          Cell(form, r, "점심보호자"), Cell(form, r, "점심보호자코드"), Cell(form, r, "점심칼로리"), Cell(form, r, "점심처리자"),
                          Cell(form, r, "총칼로리"), Cell(form, r, "blAuto")})
            r = Row(form, "1002")
            For Each meal In {"아침", "점심", "저녁"}
                ' The old dinner 02105 fills every meal, replacing even the old lunch code. It
                ' shows no processing user, and the check mark is not carried over.
                Assert.Equal({"당뇨식", "02105", "500", "", "0"}, {Cell(form, r, meal & "식이"), Cell(form, r, meal & "식이코드"), Cell(form, r, meal & "칼로리"), Cell(form, r, meal & "처리자"), Cell(form, r, meal & "C")})
            Next
            ' Three meals of 500 each give a total of 1500, and blAuto is 0 because the day has no
            ' row yet.
            Assert.Equal({"1500", "0"}, {Cell(form, r, "총칼로리"), Cell(form, r, "blAuto")})
            r = Row(form, "1003")
            ' A chart with no row shows empty meals, a total of 0 and an empty blAuto.
            Assert.Equal({"", "0", ""}, {Cell(form, r, "아침식이"), Cell(form, r, "총칼로리"), Cell(form, r, "blAuto")})
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub StationRoomAndDoctorNarrowTheList()
        Dim form = OpenScreen()
        Try
            Dim charts = Function() String.Join(",", Enumerable.Range(0, form.sprList.Sheets(0).RowCount).Select(Function(r) Cell(form, r, "차트번호")))
            ' Station 201 holds only chart 1003.
            csCombo.SelectedValue(form.cmbStation) = "201"
            form.btnSearch.PerformClick()
            Assert.Equal("1003", charts())
            csCombo.SelectedValue(form.cmbStation) = "101"
            Assert.Equal(3, form.cmbDong.Items.Count)
            ' Room 0202 within station 101 holds only chart 1002.
            csCombo.SelectedValue(form.cmbDong) = "0202"
            form.btnSearch.PerformClick()
            Assert.Equal("1002", charts())
            ' Room "00" lifts the room filter again, so the doctor filter alone leaves chart 1001.
            csCombo.SelectedValue(form.cmbDong) = "00"
            csCombo.SelectedValue(form.cmbJinchal) = "01"
            form.btnSearch.PerformClick()
            Assert.Equal("1001", charts())
        Finally
            CloseScreen(form)
        End Try
    End Sub

    <Fact>
    Public Sub APreviousDayIsShownForADayAllCancelledWhenAsked()
        ' Every meal of the day's row 5 is cancelled, and the day before has a dinner diet.
        Dim form = OpenScreen($"
INSERT INTO besiklist (bl_auto, bl_saup, bl_chart, bl_ymd, bl_b_cancel, bl_l_cancel, bl_d_cancel, bl_k_cancel)
 VALUES (5, '01', '1001', '{Today()}', '1', '1', '1', '1');
INSERT INTO besiklist (bl_auto, bl_saup, bl_chart, bl_ymd, bl_d_gubun, bl_d_name, bl_d_calory)
 VALUES (4, '01', '1001', '{Format(Date.Now.AddDays(-1), "yyyyMMdd")}', '01002', '죽', '400');")
        Try
            ' By default the all-cancelled day shows empty meals.
            Assert.Equal("", Cell(form, 0, "저녁식이"))
            form.chkPrevDay.Checked = True
            ' With the previous-day box on, the previous day's dinner fills all three meals, and
            ' blAuto shows 0.
            Assert.Equal({"죽", "죽", "죽", "0"}, {Cell(form, 0, "아침식이"), Cell(form, 0, "점심식이"), Cell(form, 0, "저녁식이"), Cell(form, 0, "blAuto")})
            ' Saved, the meals shown go into the day's row.
            form.btnSave.PerformClick()
            ' The save writes the shown codes into the day's row 5 and clears its breakfast cancel
            ' flag.
            Assert.Equal({"01002", "01002", "01002", "0"}, Db("SELECT bl_b_gubun, bl_l_gubun, bl_d_gubun, bl_b_cancel FROM besiklist WHERE bl_auto = 5").Rows(0).ItemArray.Select(Function(o) o.ToString()))
        Finally
            CloseScreen(form)
        End Try
    End Sub
End Class
