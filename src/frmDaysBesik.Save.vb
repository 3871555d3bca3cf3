Option Strict Off
Option Explicit On

Imports pelnodexModCommon
Imports pelnodexModCommon.modCommon
Imports pelnodexModComSpread.modComSpread
Imports pelnodexVarSetup.clsVarSetup

Partial Public Class frmDaysBesik
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' The signed-in user record. It is checked by Permission, and its ID is written as upuser, as
    ''' inuser for newly filled slots, as causer for cancelled slots, and as inUser when the loaded
    ''' record has none.
    ''' </summary>
    Public mUsrR As userRecord

    ''' <summary>
    ''' Written to bl_yh on every insert and every update, including the update that only refreshes
    ''' patient details.
    ''' </summary>
    Friend YangHanCode As String

    ''' <summary>
    ''' Saves each row of the first sheet of sprList as one besiklist record per business, chart and
    ''' SearchYmd. It inserts when the lookup finds no record and updates otherwise. Each row
    ''' carries four meal slots, and a written row may be sent for signing through clsCert.RequestE.
    ''' </summary>
    Private Sub FoodSave()
        ' Only dates at least seven days after today trigger the prompt. A date three days ahead
        ' gives 3, and any past date gives a negative count, so both pass without asking.
        ' SearchYmd must be an eight-digit yyyyMMdd string, or ParseExact throws.
        If Date.ParseExact(SearchYmd, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture).Subtract(Date.Today).Days >= 7 Then
            If Msg("저장할 날짜가 현재날짜와 차이가 많이납니다. 계속 진행하시겠습니까?" & vbCrLf & vbCrLf & " ▶ 입력일: " & Format(Val(SearchYmd), "0000년 00월 00일"), MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        End If
        ' The business code is the first two characters of the combo text, so "03..." yields "03",
        ' which Val turns into 3. Only 1 to 4 are accepted, and text that does not start with
        ' digits gives Val 0 and is rejected.
        Dim Saup = Strings.Left(cmbSaup.Text, 2)

        If Val(Saup) < 1 Or Val(Saup) > 4 Then
            Msg("사업자를 확인하세요.")
            Exit Sub
        End If

        Dim sc As FarPoint.Win.Spread.SheetView
        Dim i As Integer

        ' BlAutoValue is the key read from the grid. WhereAutoValue is the key found by the
        ' database lookup or returned by the insert; it is reassigned for each saved row.
        Dim BlAutoValue As Double = 0
        Dim WhereAutoValue As Double = 0

        Dim sValue As String = ""
        Dim saveOK As Boolean = False

        Dim bR() As blRecord = Nothing

        If IsNumeric(Saup) = False Then
            Msg("사업자를 선택하세요.!!")
            Exit Sub
        End If

        Dim ChartRec As BesikRecord
        Dim MeisaiRec As BesikRecord

        ' Without permission the method returns quietly, before any row is read or written.
        If clsCert.Permission(mUsrR) = False Then
            Exit Sub
        End If

        ' Four slots, in the order used by every block below and by the SQL column prefixes: 0
        ' breakfast (bl_b_), 1 lunch (bl_l_), 2 dinner (bl_d_), 3 other (bl_k_).
        ReDim bR(3)

        sc = Me.sprList.Sheets(0)
        ' This is the last row index, not a count. An empty sheet gives -1, so the loop does not
        ' run, but the completion message still shows.
        Dim rowCount As Integer = Me.sprList.Sheets(0).RowCount - 1
        Dim row As Integer = 0

        For row = 0 To rowCount
            Dim LockYN As Boolean = False

            ChartRec = New BesikRecord
            MeisaiRec = New BesikRecord

            ' bR is reused for every row, and blRecordClear runs on it before filling. Changed and
            ' prevChange are assigned only for rows with a grid key, so other rows keep whatever
            ' blRecordClear leaves.
            blRecordClear(bR)
            ' The column 0 tag holds the record as loaded and is the baseline for the prev values.
            ' The column 1 tag holds the current selections. A cell without a BesikRecord tag
            ' leaves the empty record created above.
            If TypeOf sc.Cells(row, 0).Tag Is BesikRecord Then
                ChartRec = DirectCast(sc.Cells(row, 0).Tag, BesikRecord)
            End If
            If TypeOf sc.Cells(row, 1).Tag Is BesikRecord Then
                MeisaiRec = DirectCast(sc.Cells(row, 1).Tag, BesikRecord)
            End If

            ' The grid text decides whether the slot is kept. An empty cell clears code and name
            ' even if the column 1 record still holds them. A non-empty cell takes code and name
            ' from that record, not from the text.
            If CellX(sc, row, "아침식이").Value = "" Then  '아침식이
                bR(0).Gubun = "" : bR(0).Name = ""
            Else
                bR(0).Gubun = MeisaiRec.Breakfast.Gubun
                bR(0).Name = MeisaiRec.Breakfast.Name

                If bR(0).Cancel = "1" Then
                    bR(0).Cancel = "0"
                    bR(0).caUser = ""
                End If

            End If

            ' The record's original entering user is kept; only when it has none does the current
            ' user become inUser, which the insert writes as bl_b_inuser.
            bR(0).inUser = MeisaiRec.Breakfast.inUser
            If Trim(bR(0).inUser) = "" Then bR(0).inUser = mUsrR.ID

            ' Guardian code and name follow the same rule as the diet pair, keyed on the guardian
            ' cell.
            If CellX(sc, row, "아침보호자").Value = "" Then
                bR(0).bGubun = "" : bR(0).bName = ""
            Else
                bR(0).bGubun = MeisaiRec.Breakfast.BGubun
                bR(0).bName = MeisaiRec.Breakfast.BName
            End If

            ' Calorie and memo come straight from the grid, trimmed, and are passed through SqlStr
            ' only when the SQL is built.
            bR(0).Calory = Trim(sc.Cells(row, sc.Columns("아침칼로리").Index).Value)
            bR(0).Memo = Trim(sc.Cells(row, sc.Columns("아침메모").Index).Value)
            ' Cancel is reduced to "1" or "0"; any other stored value, including empty, becomes
            ' "0".
            bR(0).Cancel = MeisaiRec.Breakfast.Cancel
            If bR(0).Cancel <> "1" Then bR(0).Cancel = "0"

            If CellX(sc, row, "점심식이").Value = "" Then
                bR(1).Gubun = "" : bR(1).Name = ""
            Else
                bR(1).Gubun = MeisaiRec.Lunch.Gubun
                bR(1).Name = MeisaiRec.Lunch.Name
                If bR(1).Cancel = "1" Then
                    bR(1).Cancel = "0"
                    bR(1).caUser = ""
                End If
            End If

            bR(1).inUser = MeisaiRec.Lunch.inUser
            If Trim(bR(1).inUser) = "" Then bR(1).inUser = mUsrR.ID

            If CellX(sc, row, "점심보호자").Value = "" Then
                bR(1).bGubun = "" : bR(1).bName = ""
            Else
                bR(1).bGubun = MeisaiRec.Lunch.BGubun
                bR(1).bName = MeisaiRec.Lunch.BName
            End If

            bR(1).Calory = Trim(sc.Cells(row, sc.Columns("점심칼로리").Index).Value)
            bR(1).Memo = Trim(sc.Cells(row, sc.Columns("점심메모").Index).Value)
            bR(1).Cancel = MeisaiRec.Lunch.Cancel
            If bR(1).Cancel <> "1" Then bR(1).Cancel = "0"

            If CellX(sc, row, "저녁식이").Value = "" Then
                bR(2).Gubun = "" : bR(2).Name = ""
            Else
                bR(2).Gubun = MeisaiRec.Dinner.Gubun
                bR(2).Name = MeisaiRec.Dinner.Name
                If bR(2).Cancel = "1" Then
                    bR(2).Cancel = "0"
                    bR(2).caUser = ""
                End If
            End If

            bR(2).inUser = MeisaiRec.Dinner.inUser
            If Trim(bR(2).inUser) = "" Then bR(2).inUser = mUsrR.ID

            If CellX(sc, row, "저녁보호자").Value = "" Then
                bR(2).bGubun = "" : bR(2).bName = ""
            Else
                bR(2).bGubun = MeisaiRec.Dinner.BGubun
                bR(2).bName = MeisaiRec.Dinner.BName
            End If

            bR(2).Calory = Trim(sc.Cells(row, sc.Columns("저녁칼로리").Index).Value)
            bR(2).Memo = Trim(sc.Cells(row, sc.Columns("저녁메모").Index).Value)
            bR(2).Cancel = MeisaiRec.Dinner.Cancel
            If bR(2).Cancel <> "1" Then bR(2).Cancel = "0"

            If CellX(sc, row, "기타식이").Value = "" Then  '기타
                bR(3).Gubun = "" : bR(3).Name = ""
            Else
                bR(3).Gubun = MeisaiRec.Etc.Gubun
                bR(3).Name = MeisaiRec.Etc.Name
                If bR(3).Cancel = "1" Then
                    bR(3).Cancel = "0"
                    bR(3).caUser = ""
                End If
            End If

            bR(3).inUser = MeisaiRec.Etc.inUser
            If Trim(bR(3).inUser) = "" Then bR(3).inUser = mUsrR.ID

            If CellX(sc, row, "기타보호자").Value = "" Then  '기타
                bR(3).bGubun = "" : bR(3).bName = ""
            Else
                bR(3).bGubun = MeisaiRec.Etc.BGubun
                bR(3).bName = MeisaiRec.Etc.BName
            End If

            bR(3).Calory = Trim(sc.Cells(row, sc.Columns("기타칼로리").Index).Value)
            bR(3).Memo = Trim(sc.Cells(row, sc.Columns("기타메모").Index).Value)
            bR(3).Cancel = MeisaiRec.Etc.Cancel
            If bR(3).Cancel <> "1" Then bR(3).Cancel = "0"

            ' The loaded values from the column 0 record become the per-slot baseline for
            ' cancellation and change detection below.
            bR(0).prevGubun = ChartRec.Breakfast.Gubun
            bR(0).prevName = ChartRec.Breakfast.Name
            bR(0).prevBGubun = ChartRec.Breakfast.BGubun
            bR(0).prevBName = ChartRec.Breakfast.BName
            bR(0).prevCalory = ChartRec.Breakfast.Calory
            bR(0).prevMemo = ChartRec.Breakfast.Memo

            bR(1).prevGubun = ChartRec.Lunch.Gubun
            bR(1).prevName = ChartRec.Lunch.Name
            bR(1).prevBGubun = ChartRec.Lunch.BGubun
            bR(1).prevBName = ChartRec.Lunch.BName
            bR(1).prevCalory = ChartRec.Lunch.Calory
            bR(1).prevMemo = ChartRec.Lunch.Memo

            bR(2).prevGubun = ChartRec.Dinner.Gubun
            bR(2).prevName = ChartRec.Dinner.Name
            bR(2).prevBGubun = ChartRec.Dinner.BGubun
            bR(2).prevBName = ChartRec.Dinner.BName
            bR(2).prevCalory = ChartRec.Dinner.Calory
            bR(2).prevMemo = ChartRec.Dinner.Memo

            bR(3).prevGubun = ChartRec.Etc.Gubun
            bR(3).prevName = ChartRec.Etc.Name
            bR(3).prevBGubun = ChartRec.Etc.BGubun
            bR(3).prevBName = ChartRec.Etc.BName
            bR(3).prevCalory = ChartRec.Etc.Calory
            bR(3).prevMemo = ChartRec.Etc.Memo

            ' A slot now empty of both diet and guardian code, but holding either code before, is
            ' marked cancelled. A slot that was empty before and is empty now keeps its Cancel
            ' value.
            For i = 0 To 3
                If bR(i).Gubun = "" And bR(i).bGubun = "" Then
                    If bR(i).prevGubun <> "" Or bR(i).prevBGubun <> "" Then bR(i).Cancel = "1"
                End If
            Next

            ' blAuto holds the key of the row's stored record. A blank or non-numeric cell gives
            ' 0, which takes the new-row branch below.
            BlAutoValue = 0

            If IsNumeric(sprList.Sheets(0).Cells(row, sc.Columns("blAuto").Index).Value) Then
                BlAutoValue = sprList.Sheets(0).Cells(row, sc.Columns("blAuto").Index).Value
            End If

            saveOK = True
            ' For a row without a grid key, saving happens only if at least one slot has a diet or
            ' guardian code, so wholly empty new rows write nothing.
            If BlAutoValue = 0 Then
                saveOK = False
                For i = 0 To 3
                    With bR(i)
                        If Trim(.Gubun) <> "" Or Trim(.bGubun) <> "" Then
                            saveOK = True
                            Exit For
                        End If
                    End With
                Next
            Else
                ' For a keyed row saveOK stays True. Each slot compares its trimmed diet code,
                ' guardian code, calorie and memo with the baseline, and the first difference
                ' jumps to ChangedCheck. Names are not compared, so a slot whose name alone
                ' differs counts as unchanged.
                For i = 0 To 3
                    bR(i).Changed = "0"

                    If Trim(bR(i).Gubun) <> Trim(bR(i).prevGubun) Then
                        GoTo ChangedCheck
                    End If

                    If Trim(bR(i).bGubun) <> Trim(bR(i).prevBGubun) Then
                        GoTo ChangedCheck
                    End If

                    If Trim(bR(i).Calory) <> Trim(bR(i).prevCalory) Then
                        GoTo ChangedCheck
                    End If

                    If Trim(bR(i).Memo) <> Trim(bR(i).prevMemo) Then
                        GoTo ChangedCheck
                    End If
                    ' Reached only when all four comparisons match, so the marking below is
                    ' skipped for this slot.
                    Continue For

ChangedCheck:

                    ' A changed slot gets flag "1" and a text of its old values, such as "식이 : A
                    ' 보호자 : B  칼로리 : 1800  참고 : x". LockYN sends the row to the full update
                    ' instead of the patient-details update.
                    bR(i).Changed = "1"
                    bR(i).prevChange = "식이 : " & bR(i).prevName & "  보호자 : " & bR(i).prevBName & "  칼로리 : " & bR(i).prevCalory & "  참고 : " & bR(i).prevMemo
                    LockYN = True

                Next
            End If

            If saveOK Then
                ' Starts as the insert action and becomes cLog_2002 only on the full update path.
                ' It is the action kind passed to the signing request.
                Dim sqlAct As SaveLogKind = SaveLogKind.cLog_2001

                ' The key used from here on comes from a database match on business, chart and
                ' date, not from the grid; 0 means no match.
                WhereAutoValue = blAutoSeek(Saup, ChartRec.Chart, SearchYmd)
                If WhereAutoValue = 0 Then
                    ' One script both guards and inserts. When no record exists for the business,
                    ' chart and date, it inserts one with bl_auto NULL and selects LAST_INSERT_ID;
                    ' otherwise it selects 0. Placeholder {8} is the literal @Suname, so the name
                    ' travels as a parameter. Each slot stores chk '0', cancel '0' and the current
                    ' time as indate, with update and cancel fields empty; bl_etc1 to bl_etc10
                    ' start empty.
                    sValue = String.Format(vbCrLf & "IF EXISTS(SELECT 1 FROM besiklist WHERE bl_saup = '{0}' AND bl_chart = '{1}' AND bl_ymd = '{2}') = 0 THEN" & vbCrLf & "    REPLACE INTO besiklist(" & vbCrLf & "      bl_auto, bl_yh, bl_saup, bl_chart, bl_ymd, bl_bscode, bl_suname, bl_sex, bl_nai" & vbCrLf & "    , bl_b_chk, bl_b_gubun, bl_b_name, bl_b_bgubun, bl_b_bname, bl_b_calory, bl_b_inuser, bl_b_indate, bl_b_upuser" & vbCrLf & "    , bl_b_update, bl_b_user, bl_b_date, bl_b_cancel, bl_b_causer, bl_b_cadate, bl_b_memo" & vbCrLf & "    , bl_l_chk, bl_l_gubun, bl_l_name, bl_l_bgubun, bl_l_bname, bl_l_calory, bl_l_inuser, bl_l_indate, bl_l_upuser" & vbCrLf & "    , bl_l_update, bl_l_user, bl_l_date, bl_l_cancel, bl_l_causer, bl_l_cadate, bl_l_memo" & vbCrLf & "    , bl_d_chk, bl_d_gubun, bl_d_name, bl_d_bgubun, bl_d_bname, bl_d_calory, bl_d_inuser, bl_d_indate, bl_d_upuser" & vbCrLf & "    , bl_d_update, bl_d_user, bl_d_date, bl_d_cancel, bl_d_causer, bl_d_cadate, bl_d_memo" & vbCrLf & "    , bl_k_chk, bl_k_gubun, bl_k_name, bl_k_bgubun, bl_k_bname, bl_k_calory, bl_k_inuser, bl_k_indate, bl_k_upuser" & vbCrLf & "    , bl_k_update, bl_k_user, bl_k_date, bl_k_cancel, bl_k_causer, bl_k_cadate, bl_k_memo" & vbCrLf & "    , bl_etc1, bl_etc2, bl_etc3, bl_etc4, bl_etc5, bl_etc6, bl_etc7, bl_etc8, bl_etc9, bl_etc10 " & vbCrLf & "    ) VALUES ( " & vbCrLf & "    NULL, '{3}', '{4}', '{5}', '{6}', '{7}', {8}, '{9}', '{10}'" & vbCrLf & "    , '0', '{11}', '{12}', '{13}', '{14}', '{15}'" & vbCrLf & "    , '{16}', DATE_FORMAT(now(),'%Y%m%d%H%i%s'), '', '', '', '', '0', '', '', '{17}'" & vbCrLf & "    , '0', '{18}', '{19}', '{20}', '{21}', '{22}'" & vbCrLf & "    , '{23}', DATE_FORMAT(now(),'%Y%m%d%H%i%s'), '', '', '', '', '0', '', '', '{24}'" & vbCrLf & "    , '0', '{25}', '{26}', '{27}', '{28}', '{29}'" & vbCrLf & "    , '{30}', DATE_FORMAT(now(),'%Y%m%d%H%i%s'), '', '', '', '', '0', '', '', '{31}'" & vbCrLf & "    , '0', '{32}', '{33}', '{34}', '{35}', '{36}'" & vbCrLf & "    , '{37}', DATE_FORMAT(now(),'%Y%m%d%H%i%s'), '', '', '', '', '0', '', '', '{38}'" & vbCrLf & "    , '', '', '', '', '', '', '', '', '', '' " & vbCrLf & "    );" & vbCrLf & "    SELECT LAST_INSERT_ID();" & vbCrLf & "ELSE " & vbCrLf & "    SELECT 0;" & vbCrLf & "END IF ", Saup, ChartRec.Chart, SearchYmd, YangHanCode,
                                     Saup, ChartRec.Chart, SearchYmd, ChartRec.BsCode, "@Suname", ChartRec.Sex, ChartRec.Nai,
                                     bR(0).Gubun, bR(0).Name, bR(0).bGubun, bR(0).bName, SqlStr(bR(0).Calory), bR(0).inUser, SqlStr(bR(0).Memo),
                                     bR(1).Gubun, bR(1).Name, bR(1).bGubun, bR(1).bName, SqlStr(bR(1).Calory), bR(1).inUser, SqlStr(bR(1).Memo),
                                     bR(2).Gubun, bR(2).Name, bR(2).bGubun, bR(2).bName, SqlStr(bR(2).Calory), bR(2).inUser, SqlStr(bR(2).Memo),
                                     bR(3).Gubun, bR(3).Name, bR(3).bGubun, bR(3).bName, SqlStr(bR(3).Calory), bR(3).inUser, SqlStr(bR(3).Memo)
                                     )


                    ' The first result cell is the new key, or 0 when a record already existed
                    ' when the script ran. In that case the row is skipped, with no log and no
                    ' signing request.
                    WhereAutoValue = QueryTable(sValue, New With {ChartRec.Suname}).Rows(0)(0)
                    If WhereAutoValue = 0 Then GoTo Exit_Row_For

                    ' The insert is logged under cLog_2001 with a filter selecting the new record
                    ' by its key.
                    CsLog.Save(WSREC.DBDir, "besiklist", SaveLogKind.cLog_2001, mUsrR.ID, String.Format("AND bl_auto = {0}", WhereAutoValue))

                Else
                    ' A row with a grid key and no changed slot only refreshes patient details and
                    ' bl_yh, and is neither logged nor sent for signing. A row whose grid key was
                    ' 0 but whose lookup found a record skips this and takes the full update.
                    If LockYN = False AndAlso BlAutoValue <> 0 Then
                        sValue = ""
                        sValue = sValue + vbLf & "UPDATE besiklist SET "
                        sValue = sValue & vbLf & "      bl_yh = '" & YangHanCode & "'"
                        sValue = sValue & vbLf & "    , bl_suname = @Suname"
                        sValue = sValue & vbLf & "    , bl_sex = '" & ChartRec.Sex & "'"
                        sValue = sValue & vbLf & "    , bl_nai = '" & ChartRec.Nai & "'"
                        sValue = sValue & vbLf & "    , bl_bscode = '" & ChartRec.BsCode & "' "
                        sValue = sValue & vbLf & "WHERE bl_auto = " & WhereAutoValue & " "

                        DpExecute(myCon, sValue, New With {ChartRec.Suname}, "cs2002")
                        GoTo Exit_Row_For
                    End If

                    ' Full update of patient details and all four slots. Each slot block writes
                    ' codes, names, calorie, cancellation state, users, update time and memo, then
                    ' its change flag and old-value text.
                    sValue = ""

                    sValue = sValue + vbLf & "UPDATE besiklist SET "
                    sValue = sValue & vbLf & "      bl_yh = '" & YangHanCode & "'"
                    sValue = sValue & vbLf & "    , bl_suname = @Suname"
                    sValue = sValue & vbLf & "    , bl_sex = '" & ChartRec.Sex & "'"
                    sValue = sValue & vbLf & "    , bl_nai = '" & ChartRec.Nai & "'"
                    sValue = sValue & vbLf & "    , bl_bscode = '" & ChartRec.BsCode & "'"

                    sValue = sValue & vbLf & "    , bl_b_gubun = '" & bR(0).Gubun & "'"
                    sValue = sValue & vbLf & "    , bl_b_name = '" & bR(0).Name & "'"
                    sValue = sValue & vbLf & "    , bl_b_bgubun = '" & bR(0).bGubun & "'"
                    sValue = sValue & vbLf & "    , bl_b_bname = '" & bR(0).bName & "'"
                    sValue = sValue & vbLf & "    , bl_b_calory = '" & SqlStr(bR(0).Calory) & "'"
                    ' A slot with either code is made active and its cancellation data cleared. An
                    ' empty slot marked "1" is cancelled by the current user at the current time.
                    ' An empty slot not marked leaves the stored cancel columns untouched.
                    If Trim(bR(0).Gubun) <> "" Or Trim(bR(0).bGubun) <> "" Then
                        sValue = sValue & " , bl_b_cancel = '0'
                        , bl_b_causer = ''
                        , bl_b_cadate = '' "
                    Else
                        If bR(0).Cancel = "1" Then
                            sValue = sValue & String.Format(" , bl_b_cancel = '1'
                          , bl_b_causer = '{0}'
                          , bl_b_cadate = DATE_FORMAT(now(),'%Y%m%d%H%i%s') ", mUsrR.ID)
                        End If
                    End If

                    ' inuser is written only when the slot had neither code before, so a slot
                    ' filled for the first time records who filled it, while existing slots keep
                    ' their entering user.
                    If Trim(bR(0).prevGubun) = "" And Trim(bR(0).prevBGubun) = "" Then
                        sValue = sValue & vbLf & "    , bl_b_inuser = '" & mUsrR.ID & "'"
                    End If
                    sValue = sValue & vbLf & "    , bl_b_upuser = '" & mUsrR.ID & "'"
                    sValue = sValue & vbLf & "    , bl_b_update = DATE_FORMAT(now(),'%Y%m%d%H%i%s')"
                    sValue = sValue & vbLf & "    , bl_b_memo = '" & SqlStr(bR(0).Memo) & "'"

                    ' Breakfast uses bl_etc1 for its change flag and bl_etc5 for the old-value
                    ' text. Lunch, dinner and other follow as etc2/etc6, etc3/etc7 and etc4/etc8.
                    sValue = sValue & vbLf & "    , bl_etc1 = '" & bR(0).Changed & "'"
                    sValue = sValue & vbLf & "    , bl_etc5 = '" & SqlStr(bR(0).prevChange) & "'"


                    sValue = sValue & vbLf & "    , bl_l_gubun = '" & bR(1).Gubun & "'"
                    sValue = sValue & vbLf & "    , bl_l_name = '" & bR(1).Name & "'"
                    sValue = sValue & vbLf & "    , bl_l_bgubun = '" & bR(1).bGubun & "'"
                    sValue = sValue & vbLf & "    , bl_l_bname = '" & bR(1).bName & "'"
                    sValue = sValue & vbLf & "    , bl_l_calory = '" & SqlStr(bR(1).Calory) & "'"
                    ' Same cancellation rule as breakfast, applied to the lunch columns.
                    If Trim(bR(1).Gubun) <> "" Or Trim(bR(1).bGubun) <> "" Then
                        sValue = sValue & " , bl_l_cancel = '0'
                        , bl_l_causer = ''
                        , bl_l_cadate = '' "
                    Else
                        If bR(1).Cancel = "1" Then
                            sValue = sValue & String.Format(" , bl_l_cancel = '1'
                          , bl_l_causer = '{0}'
                          , bl_l_cadate = DATE_FORMAT(now(),'%Y%m%d%H%i%s') ", mUsrR.ID)
                        End If
                    End If

                    If Trim(bR(1).prevGubun) = "" And Trim(bR(1).prevBGubun) = "" Then
                        sValue = sValue & vbLf & "    , bl_l_inuser = '" & mUsrR.ID & "'"
                    End If
                    sValue = sValue & vbLf & "    , bl_l_upuser = '" & mUsrR.ID & "'"
                    sValue = sValue & vbLf & "    , bl_l_update = DATE_FORMAT(now(),'%Y%m%d%H%i%s')"
                    sValue = sValue & vbLf & "    , bl_l_memo = '" & SqlStr(bR(1).Memo) & "'"

                    sValue = sValue & vbLf & "    , bl_etc2 = '" & bR(1).Changed & "'"
                    sValue = sValue & vbLf & "    , bl_etc6 = '" & SqlStr(bR(1).prevChange) & "'"

                    sValue = sValue & vbLf & "    , bl_d_gubun = '" & bR(2).Gubun & "'"
                    sValue = sValue & vbLf & "    , bl_d_name = '" & bR(2).Name & "'"
                    sValue = sValue & vbLf & "    , bl_d_bgubun = '" & bR(2).bGubun & "'"
                    sValue = sValue & vbLf & "    , bl_d_bname = '" & bR(2).bName & "'"
                    sValue = sValue & vbLf & "    , bl_d_calory = '" & SqlStr(bR(2).Calory) & "'"
                    ' Same cancellation rule, applied to the dinner columns.
                    If Trim(bR(2).Gubun) <> "" Or Trim(bR(2).bGubun) <> "" Then
                        sValue = sValue & " , bl_d_cancel = '0'
                        , bl_d_causer = ''
                        , bl_d_cadate = '' "
                    Else
                        If bR(2).Cancel = "1" Then
                            sValue = sValue & String.Format(" , bl_d_cancel = '1'
                          , bl_d_causer = '{0}'
                          , bl_d_cadate = DATE_FORMAT(now(),'%Y%m%d%H%i%s') ", mUsrR.ID)
                        End If
                    End If

                    If Trim(bR(2).prevGubun) = "" And Trim(bR(2).prevBGubun) = "" Then
                        sValue = sValue & vbLf & "    , bl_d_inuser = '" & mUsrR.ID & "'"
                    End If
                    sValue = sValue & vbLf & "    , bl_d_upuser = '" & mUsrR.ID & "'"
                    sValue = sValue & vbLf & "    , bl_d_update = DATE_FORMAT(now(),'%Y%m%d%H%i%s')"
                    sValue = sValue & vbLf & "    , bl_d_memo = '" & SqlStr(bR(2).Memo) & "'"

                    sValue = sValue & vbLf & "    , bl_etc3 = '" & bR(2).Changed & "'"
                    sValue = sValue & vbLf & "    , bl_etc7 = '" & SqlStr(bR(2).prevChange) & "'"

                    sValue = sValue & vbLf & "    , bl_k_gubun = '" & bR(3).Gubun & "'"
                    sValue = sValue & vbLf & "    , bl_k_name = '" & bR(3).Name & "'"
                    sValue = sValue & vbLf & "    , bl_k_bgubun = '" & bR(3).bGubun & "'"
                    sValue = sValue & vbLf & "    , bl_k_bname = '" & bR(3).bName & "'"
                    sValue = sValue & vbLf & "    , bl_k_calory = '" & SqlStr(bR(3).Calory) & "'"
                    ' Same cancellation rule, applied to the other-meal columns.
                    If Trim(bR(3).Gubun) <> "" Or Trim(bR(3).bGubun) <> "" Then
                        sValue = sValue & " , bl_k_cancel = '0'
                        , bl_k_causer = ''
                        , bl_k_cadate = '' "
                    Else
                        If bR(3).Cancel = "1" Then
                            sValue = sValue & String.Format(" , bl_k_cancel = '1'
                          , bl_k_causer = '{0}'
                          , bl_k_cadate = DATE_FORMAT(now(),'%Y%m%d%H%i%s') ", mUsrR.ID)
                        End If
                    End If

                    If Trim(bR(3).prevGubun) = "" And Trim(bR(3).prevBGubun) = "" Then
                        sValue = sValue & vbLf & "    , bl_k_inuser = '" & mUsrR.ID & "'"
                    End If
                    sValue = sValue & vbLf & "    , bl_k_upuser = '" & mUsrR.ID & "'"
                    sValue = sValue & vbLf & "    , bl_k_update = DATE_FORMAT(now(),'%Y%m%d%H%i%s')"
                    sValue = sValue & vbLf & "    , bl_k_memo = '" & SqlStr(bR(3).Memo) & "'"

                    sValue = sValue & vbLf & "    , bl_etc4 = '" & bR(3).Changed & "'"
                    sValue = sValue & vbLf & "    , bl_etc8 = '" & SqlStr(bR(3).prevChange) & "' "

                    ' All columns above land on the one record matched by the looked-up key.
                    sValue = sValue + vbLf & "WHERE bl_auto = " & WhereAutoValue & " "

                    ' No result is read back here; WhereAutoValue keeps the looked-up key, which
                    ' the log line and signing request below reuse.
                    DpExecute(myCon, sValue, New With {ChartRec.Suname}, "cs2002")

                    ' 로그 추가
                    CsLog.Save(WSREC.DBDir, "besiklist", SaveLogKind.cLog_2002, mUsrR.ID, String.Format("AND bl_auto = {0}", WhereAutoValue))
                    ' Switches the signing request to the update action; rows that only refreshed
                    ' patient details never reach this line.
                    sqlAct = SaveLogKind.cLog_2002
                End If

                ' The request carries the action kind and the record key. BesiklistCertUpdate runs
                ' on that key only when RequestE returns True; a False result gives no message,
                ' and the loop moves on.
                If clsCert.RequestE(mUsrR, sqlAct, RequestKind.Request_결재, New Cert.RequestKey(CLng(WhereAutoValue)), Nothing, Nothing) Then
                    BesiklistCertUpdate(CLng(WhereAutoValue))
                End If

            End If
' Rows skipped by either GoTo land here and continue with the next row.
Exit_Row_For:
        Next
        sc = Nothing
        ' Shown after the loop whether or not any row was written.
        Msg("저장이 완료되었습니다.!!!")

    End Sub

End Class
