' Fills the daily diet sheet for every inpatient present on the chosen date by loading that
' patient's most recent diet-list row up to that date. mSearch drives the flow: it queries ipwon,
' then for each patient calls besikSeek (which may call TrySetLastBesik), ClearCode, SetNameToBl
' and SetBesikToSheet, in that order. The searched yyyyMMdd date sits in the form field SearchYmd,
' which mSearch sets from GetYmd before any row is read. FormLoadChk is held at False while rows
' are filled and is put back to its previous value at the end.
Imports DevExpress.XtraEditors
Imports pelnodexModCommon.modCommon
Imports pelnodexModCommon
Imports System.Globalization
Imports MySql.Data.MySqlClient

Partial Public Class frmDaysBesik
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Set only by mSearch; besikSeek takes a parameter of the same name that hides this field, so
    ''' inside it the date passed in wins.
    ''' </summary>
    Dim SearchYmd As String

#Region "종전식이 조회 processBesik"
    ''' <summary>
    ''' Loads the newest besiklist row for the chart dated from one month before admission up to
    ''' SearchYmd and copies its four meals into bR. With no matching row, bR comes back unchanged.
    ''' </summary>
    Private Function besikSeek(bR As BesikRecord, SearchYmd As String) As BesikRecord
        Dim Sql As String
        Dim fr As String

        Dim dT As DataTable

        ' Suffix shared by every column alias in the query, so "b_gubun" & fr reads the alias
        ' b_gubun0.
        fr = "0"

        ' ParseExact throws if Ibymd is not an exact yyyyMMdd string, so the admission date must
        ' be filled before this is called.
        Dim startDate = Date.ParseExact(bR.Ibymd, "yyyyMMdd", CultureInfo.InvariantCulture)

        ' Lower bound of the search window, e.g. admission 20240315 gives 20240215; AddMonths
        ' clamps month ends, so 20240331 gives 20240229.
        Dim WYmd = startDate.AddMonths(-1)
        Dim week_ymd = WYmd.ToString("yyyyMMdd")

        ' Dates are compared as yyyyMMdd strings, whose text order matches date order; DESC with
        ' limit 1 keeps only the latest row in the window.
        Sql = String.Format("  SELECT  bl_ymd blymd0, 
            bl_b_chk b_chk0, bl_b_gubun b_gubun0, bl_b_name b_name0, bl_b_bgubun b_bgubun0, bl_b_bname b_bname0, bl_b_calory b_calory0, bl_b_memo b_memo0, bl_b_inuser b_inuser0, bl_b_cancel b_cancel0,
            bl_l_chk l_chk0, bl_l_gubun l_gubun0, bl_l_name l_name0, bl_l_bgubun l_bgubun0, bl_l_bname l_bname0, bl_l_calory l_calory0, bl_l_memo l_memo0, bl_l_inuser l_inuser0, bl_l_cancel l_cancel0,
            bl_d_chk d_chk0, bl_d_gubun d_gubun0, bl_d_name d_name0, bl_d_bgubun d_bgubun0, bl_d_bname d_bname0, bl_d_calory d_calory0, bl_d_memo d_memo0, bl_d_inuser d_inuser0, bl_d_cancel d_cancel0,
            bl_k_chk k_chk0, bl_k_gubun k_gubun0, bl_k_name k_name0, bl_k_bgubun k_bgubun0, bl_k_bname k_bname0, bl_k_calory k_calory0, bl_k_memo k_memo0, bl_k_inuser k_inuser0, bl_k_cancel k_cancel0,
            bl_ycheck blycheck0, bl_ymemo blymemo0, bl_yuser blyuser0, bl_auto blauto0
            FROM besiklist WHERE bl_chart = '{0}' AND bl_ymd >= '{1}' AND bl_ymd <= '{2}' ORDER by bl_ymd DESC limit 1 ", MySqlHelper.EscapeString(bR.Chart & ""), week_ymd, MySqlHelper.EscapeString(SearchYmd & ""))

        dT = My_SELECT(myCon, Sql, WSREC.DBDir)

        If dT.Rows.Count = 0 Then
        Else
            ' Runs at most once because the query is limited to one row.
            For Each oRow As DataRow In dT.Rows
                bR.Ymd = Trim(oRow("blymd" & fr) & "")
                bR.BlAuto = CStr(Val(oRow("blauto" & fr) & ""))

                bR.Breakfast.Gubun = Trim(oRow("b_gubun" & fr) & "")
                bR.Breakfast.Name = Trim(oRow("b_name" & fr) & "")
                bR.Breakfast.BGubun = Trim(oRow("b_bgubun" & fr) & "")
                bR.Breakfast.BName = Trim(oRow("b_bname" & fr) & "")
                bR.Breakfast.Calory = Trim(oRow("b_calory" & fr) & "")
                bR.Breakfast.Memo = Trim(oRow("b_memo" & fr) & "")
                bR.Breakfast.Chk = Trim(oRow("b_chk" & fr) & "")
                bR.Breakfast.Cancel = Trim(oRow("b_cancel" & fr) & "")

                ' The user who entered a meal is kept only when the row is from the searched day
                ' itself and that meal is not cancelled.
                If bR.Ymd = SearchYmd AndAlso bR.Breakfast.Cancel <> "1" Then   '취소건은 제외한다.
                    bR.Breakfast.inUser = Trim(oRow("b_inuser" & fr) & "")
                End If

                bR.Lunch.Gubun = Trim(oRow("l_gubun" & fr) & "")
                bR.Lunch.Name = Trim(oRow("l_name" & fr) & "")
                bR.Lunch.BGubun = Trim(oRow("l_bgubun" & fr) & "")
                bR.Lunch.BName = Trim(oRow("l_bname" & fr) & "")
                bR.Lunch.Calory = Trim(oRow("l_calory" & fr) & "")
                bR.Lunch.Memo = Trim(oRow("l_memo" & fr) & "")
                bR.Lunch.Chk = Trim(oRow("l_chk" & fr) & "")
                bR.Lunch.Cancel = Trim(oRow("l_cancel" & fr) & "")

                If bR.Ymd = SearchYmd AndAlso bR.Lunch.Cancel <> "1" Then   '취소건은 제외한다.
                    bR.Lunch.inUser = Trim(oRow("l_inuser" & fr) & "")
                End If

                bR.Dinner.Gubun = Trim(oRow("d_gubun" & fr) & "")
                bR.Dinner.Name = Trim(oRow("d_name" & fr) & "")
                bR.Dinner.BGubun = Trim(oRow("d_bgubun" & fr) & "")
                bR.Dinner.BName = Trim(oRow("d_bname" & fr) & "")
                bR.Dinner.Calory = Trim(oRow("d_calory" & fr) & "")
                bR.Dinner.Memo = Trim(oRow("d_memo" & fr) & "")
                bR.Dinner.Chk = Trim(oRow("d_chk" & fr) & "")
                bR.Dinner.Cancel = Trim(oRow("d_cancel" & fr) & "")

                If bR.Ymd = SearchYmd AndAlso bR.Dinner.Cancel <> "1" Then   '취소건은 제외한다.
                    bR.Dinner.inUser = Trim(oRow("d_inuser" & fr) & "")
                End If

                bR.Etc.Gubun = Trim(oRow("k_gubun" & fr) & "")
                bR.Etc.Name = Trim(oRow("k_name" & fr) & "")
                bR.Etc.BGubun = Trim(oRow("k_bgubun" & fr) & "")
                bR.Etc.BName = Trim(oRow("k_bname" & fr) & "")
                bR.Etc.Calory = Trim(oRow("k_calory" & fr) & "")
                bR.Etc.Memo = Trim(oRow("k_memo" & fr) & "")
                bR.Etc.Chk = Trim(oRow("k_chk" & fr) & "")
                bR.Etc.Cancel = Trim(oRow("k_cancel" & fr) & "")

                If bR.Ymd = SearchYmd AndAlso bR.Etc.Cancel <> "1" Then   '취소건은 제외한다.
                    bR.Etc.inUser = Trim(oRow("k_inuser" & fr) & "")
                End If

                ' When Setup231 is "0" or blank and the row is from an earlier day, that day's
                ' last meal is carried into breakfast, lunch and dinner of the searched day.
                If (WSREC.Setup231 = "0" Or Trim(WSREC.Setup231) = "") AndAlso bR.Ymd <> "" AndAlso bR.Ymd <> SearchYmd Then
                    TrySetLastBesik(bR)
                End If
            Next

        End If

        Return bR
    End Function
#End Region


#Region "조회 mSearch"
    ''' <summary> 조회일자 yyyyMMdd: 연도는 cmbYear, 월일은 DateInput </summary>
    Friend Function GetYmd() As String
        ' Val gives 0 for a non-numeric year, which formats as "0000"; the month and day always
        ' come from DateInput, e.g. year 2024 and 1 March give "20240301".
        Return Format(Val(cmbYear.Text), "0000") & Format(DateInput.Value, "MMdd")
    End Function

    ''' <summary>
    ''' Rebuilds the whole sheet for the chosen date, one row per inpatient admitted on or before it
    ''' and not discharged before it.
    ''' </summary>
    Private Sub mSearch()
        Dim prevLoadChk As Boolean = FormLoadChk
        FormLoadChk = False
        SearchYmd = GetYmd()

        Dim Sql As String = " SELECT iw_chart, iw_suname, iw_yuhyung, iw_bscode, iw_sex, iw_nai, iw_ibymd FROM ipwon "
        ' An empty iw_toymd means not yet discharged; the saup value is the first two characters
        ' of cmbSaup's text.
        Sql &= " WHERE iw_ibymd <= @ymd AND (iw_toymd = '' OR iw_toymd >= @ymd) AND iw_saup = @saup "
        ' YangHanCode "1" keeps patients whose doctor's kwamok is below '80', any other value
        ' keeps '80' and above.
        Sql &= " AND EXISTS (SELECT 1 FROM doctor WHERE doctor_code = iw_doctor AND doctor_kwamok " & If(YangHanCode = "1", "< '80'", ">= '80'") & ") "
        Dim station As String = csCombo.SelectedValue(cmbStation) & ""
        Dim room As String = csCombo.SelectedValue(cmbDong) & ""
        Dim doctor As String = csCombo.SelectedValue(cmbJinchal) & ""
        ' A blank or "00" selection means no filter; the ward code holds the station in characters
        ' 1 to 3 and the room in characters 4 to 7.
        If station <> "" AndAlso station <> "00" Then Sql &= " AND LEFT(iw_bscode, 3) = @station "
        If room <> "" AndAlso room <> "00" Then Sql &= " AND SUBSTRING(iw_bscode, 4, 4) = @room "
        If doctor <> "" AndAlso doctor <> "00" Then Sql &= " AND iw_doctor = @doctor "
        Sql &= " ORDER BY iw_bscode, iw_chart "
        ' All five parameters are always supplied, even when their filter was left out of the SQL
        ' text.
        Dim dT As DataTable = QueryTable(Sql, New With {.ymd = SearchYmd, .saup = Strings.Left(cmbSaup.Text, 2), station, room, doctor})

        Dim codeTable As DataTable = GetDataTable_BesikCode()
        Dim bcDisp As New BesikCodeData.Display(codeTable)
        Dim dicWard As Dictionary(Of String, String) = SetWardStation_Dictionary()

        With sprList.Sheets(0)
            .ClearSelection()
            ' Setting RowCount to 0 first drops the old rows before the sheet is sized to the new
            ' result.
            .RowCount = 0
            .RowCount = dT.Rows.Count
            For row As Integer = 0 To dT.Rows.Count - 1
                Dim bR As New BesikRecord
                bR.Chart = Trim(dT.Rows(row)("iw_chart") & "")
                bR.Suname = Trim(dT.Rows(row)("iw_suname") & "")
                bR.Yuhyung = Trim(dT.Rows(row)("iw_yuhyung") & "")
                bR.BsCode = Trim(dT.Rows(row)("iw_bscode") & "")
                bR.Sex = Trim(dT.Rows(row)("iw_sex") & "")
                bR.Nai = Trim(dT.Rows(row)("iw_nai") & "")
                bR.Ibymd = Trim(dT.Rows(row)("iw_ibymd") & "")
                Dim newR As BesikRecord = bR
                bR = besikSeek(bR, SearchYmd)

                ' 전체취소 시 이전항목 보기: 당일 네 끼가 모두 취소되었으면 당일이 없는 것처럼 이전 명단으로 본다.
                If chkPrevDay.Checked AndAlso bR.Ymd = SearchYmd AndAlso bR.Breakfast.Cancel = "1" AndAlso bR.Lunch.Cancel = "1" AndAlso bR.Dinner.Cancel = "1" AndAlso bR.Etc.Cancel = "1" Then
                    ' Steps back one day, e.g. 20240301 gives 20240229, and reloads from the
                    ' record as it was before besikSeek filled it.
                    Dim prevYmd As String = Date.ParseExact(SearchYmd, "yyyyMMdd", CultureInfo.InvariantCulture).AddDays(-1).ToString("yyyyMMdd")
                    bR = besikSeek(newR, prevYmd)
                    ' besikSeek already carries meals forward for rows older than prevYmd; this
                    ' line covers a row dated exactly prevYmd.
                    If (WSREC.Setup231 = "0" Or Trim(WSREC.Setup231) = "") AndAlso bR.Ymd = prevYmd Then TrySetLastBesik(bR)
                End If

                ' Codes are cleaned before names are refreshed, so names are looked up only for
                ' codes still valid for the patient's type.
                ClearCode(codeTable, bR)
                SetNameToBl(bcDisp, bR)

                .Cells(row, .Columns("병실").Index).Value = WardStationSeek(bR.BsCode, dicWard)
                .Cells(row, .Columns("차트번호").Index).Value = bR.Chart
                .Cells(row, .Columns("수진자").Index).Value = bR.Suname
                .Cells(row, .Columns("유형").Index).Value = bR.Yuhyung
                .Cells(row, .Columns("성").Index).Value = bR.Sex
                .Cells(row, .Columns("나이").Index).Value = bR.Nai
                SetBesikToSheet(row, "아침", bR.Breakfast)
                SetBesikToSheet(row, "점심", bR.Lunch)
                SetBesikToSheet(row, "저녁", bR.Dinner)
                SetBesikToSheet(row, "기타", bR.Etc)
                .Cells(row, .Columns("아침처리자").Index).Value = bR.Breakfast.DataExisitingInUser
                .Cells(row, .Columns("점심처리자").Index).Value = bR.Lunch.DataExisitingInUser
                .Cells(row, .Columns("저녁처리자").Index).Value = bR.Dinner.DataExisitingInUser
                .Cells(row, .Columns("기타처리자").Index).Value = bR.Etc.DataExisitingInUser
                totalCalory(row, .Columns("아침칼로리").Index)
                ' A row taken from an earlier day is shown with blAuto "0"; this also applies
                ' after the previous-day fallback, because the test is against SearchYmd.
                .Cells(row, .Columns("blAuto").Index).Value = If(bR.Ymd <> "" AndAlso bR.Ymd <> SearchYmd, "0", bR.BlAuto)
                ' Both leading cells keep the full record for later use of the row.
                .Cells(row, 0).Tag = bR
                .Cells(row, 1).Tag = bR
            Next
        End With

        CodeVisible = chkShowCode.Checked
        FormLoadChk = prevLoadChk
    End Sub

    ''' <summary>
    ''' 이전 날짜의 명단이면 그날 마지막 식이(저녁, 점심, 아침 순으로 식이나 보호자 코드가 있는 것)를
    ''' 조회일의 아침, 점심, 저녁으로 한다. 코드가 있는 식이가 없으면 그대로 둔다.
    ''' </summary>
    Private Sub TrySetLastBesik(ByRef bR As BesikRecord)
        Dim last As BesikListRecord
        ' Dinner is checked first, then lunch, then breakfast; a meal counts if it has a diet code
        ' or a guardian code. Etc is neither checked nor changed.
        If bR.Dinner.Gubun <> "" Or bR.Dinner.BGubun <> "" Then
            last = bR.Dinner
        ElseIf bR.Lunch.Gubun <> "" Or bR.Lunch.BGubun <> "" Then
            last = bR.Lunch
        ElseIf bR.Breakfast.Gubun <> "" Or bR.Breakfast.BGubun <> "" Then
            last = bR.Breakfast
        Else
            Exit Sub
        End If
        ' Chk is reset on the copy before it is placed in all three meals, so none of them shows
        ' as checked.
        last.Chk = "0"
        bR.Breakfast = last
        bR.Lunch = last
        bR.Dinner = last
    End Sub
#End Region

#Region "식이 자세히"
    Private Function ExistCode(dT As DataTable, bcCode As String, Yuhyung As String, sGubun As String) As Boolean
        ' An empty code counts as present, so ClearCode never clears an empty field.
        If bcCode = "" Then
            Return True
        End If
        ' sGubun "07" matches only guardian codes; any other value matches only codes whose gubun
        ' is not '07'. The code and the type must both match.
        Return dT.Select("bccode = '" & bcCode & "' AND yuhyung = '" & Yuhyung & "' AND gubun " & If(sGubun = "07", "= '07'", "<> '07'")).Length > 0
    End Function
    Private Sub ClearCode(dT As DataTable, ByRef br As BesikRecord)
        ClearCode(dT, br.Yuhyung, br.Breakfast)
        ClearCode(dT, br.Yuhyung, br.Lunch)
        ClearCode(dT, br.Yuhyung, br.Dinner)
        ClearCode(dT, br.Yuhyung, br.Etc)
    End Sub
    ''' <summary>
    ''' BesikListRecord is a structure, so ByRef lets the cleared fields reach the caller.
    ''' </summary>
    Private Sub ClearCode(dT As DataTable, yuhyung As String, ByRef bl As BesikListRecord)
        ' A diet or guardian code not valid for this patient type is cleared with its name, e.g.
        ' after the type changes.
        If Not ExistCode(dT, bl.Gubun, yuhyung, "") Then
            bl.Gubun = ""
            bl.Name = ""
        End If
        If Not ExistCode(dT, bl.BGubun, yuhyung, "07") Then
            bl.BGubun = ""
            bl.BName = ""
        End If
        ' Calorie and memo are kept only while at least one code remains.
        If bl.Gubun = "" And bl.BGubun = "" Then
            bl.Calory = ""
            bl.Memo = ""
        End If
    End Sub
    Private Sub SetBesikToSheet(row As Integer, besikKind As String, bl As BesikListRecord)
        With sprList.Sheets(0)

            ' Column keys are the meal label plus a fixed suffix, e.g. "아침" gives "아침식이", "아침식이코드"
            ' and on to "아침C".
            .Cells(row, .Columns($"{besikKind}식이").Index).Value = bl.Name
            .Cells(row, .Columns($"{besikKind}식이코드").Index).Value = bl.Gubun
            .Cells(row, .Columns($"{besikKind}보호자").Index).Value = bl.BName
            .Cells(row, .Columns($"{besikKind}보호자코드").Index).Value = bl.BGubun
            .Cells(row, .Columns($"{besikKind}칼로리").Index).Value = bl.Calory
            .Cells(row, .Columns($"{besikKind}메모").Index).Value = bl.Memo
            .Cells(row, .Columns($"{besikKind}C").Index).Value = bl.Chk
        End With
    End Sub
    Private Sub SetNameToBl(bcDisp As BesikCodeData.Display, ByRef br As BesikRecord)
        SetNameToBl(bcDisp, br.Breakfast)
        SetNameToBl(bcDisp, br.Lunch)
        SetNameToBl(bcDisp, br.Dinner)
        SetNameToBl(bcDisp, br.Etc)
    End Sub
    Private Sub SetNameToBl(bcDisp As BesikCodeData.Display, ByRef bl As BesikListRecord)
        ' A name from the code table replaces the stored one; when the lookup gives an empty
        ' string, the name read from besiklist stays.
        If bcDisp.GetName(bl.Gubun) <> "" Then bl.Name = bcDisp.GetName(bl.Gubun)
        If bcDisp.GetName(bl.BGubun) <> "" Then bl.BName = bcDisp.GetName(bl.BGubun)
    End Sub


#End Region


End Class
