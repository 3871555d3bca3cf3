' Drives the meal-entry grid (sprList): it fills the memo columns with notes stored in table br,
' builds right-click menus of diet codes from besikcode, and writes chosen codes into the
' BesikRecord kept in a cell Tag. A right-click stores the clicked column in ContextMenuBar1.Tag
' and, for meal columns, has fdMenuSet rebuild pop_MenuCode through BesikListSet. The buttons on
' that menu call FoodInput, which calls DataADD. Closing a food combo also goes through DataADD,
' then through eatCalorySeek and totalCalory to refresh calories. FormLoadChk is shared by the
' date, year, font and change handlers: while it is False they skip reloading and recalculating.
Imports pelnodexModCommon.modCommon
Imports pelnodexModCommon.clsSpread
Imports pelnodexModComSpread.modComSpread
Imports DevComponents.DotNetBar
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Math
Imports DevExpress.XtraBars.Docking2010
Imports FarPoint.Win
Imports MySql.Data.MySqlClient


Imports pelnodexModCommon
Partial Public Class frmDaysBesik
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' fdMenuSet sets this to the type its menu was built for, and clears it to "" when no codes
    ''' are found. In the multi-row branch, FoodInput updates only rows whose Yuhyung equals it.
    ''' </summary>
    Dim BesikYuhyung As String ' 일괄 음식 추가시에 해당 유형만 추가되도록

    ''' <summary>
    ''' Loads every br_myung from br rows whose code starts with "20", in name order, into one
    ''' editable combo cell type. That one instance is shared by all four memo columns.
    ''' </summary>
    Public Sub MComboBox_Memo()
        Dim Sql As String
        Dim dt As New DataTable
        ' If the query returns no rows, the array keeps its single element, which holds Nothing.
        Dim BrList(0) As String
        Sql = ""
        Sql &= vbLf & "SELECT br_myung FROM br "
        Sql &= vbLf & "WHERE LEFT(br_code, 2) = '20'"
        Sql &= vbLf & "ORDER BY br_myung ASC "
        dt = modCommon.My_SELECT(myCon, Sql, modCommon.WSREC.DBDir)

        If dt.Rows.Count > 0 Then
            For inx As Integer = 0 To dt.Rows.Count - 1
                ' ReDim Preserve grows the array by one per row and keeps earlier entries; for the
                ' first row it leaves the size at one.
                ReDim Preserve BrList(inx)
                BrList(inx) = dt.Rows(inx).Item("br_myung")
            Next
        End If

        dt = Nothing

        'CellType 객체 생성
        Dim memoCellType As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        ' Because typed text need not be in Items, a memo cell can hold a new note, which
        ' btn_pFoodMemoAdd_Click can then register.
        memoCellType.Editable = True '사용자가 editor에 값을 직접 입력하도록 하기 위해서
        memoCellType.ListWidth = 200
        memoCellType.Items = BrList

        ' The four columns share the same cell type object, so the duplicate check in
        ' btn_pFoodMemoAdd_Click only needs to look at the breakfast column's Items.
        sprList.Sheets(0).Columns("아침메모").CellType = memoCellType
        sprList.Sheets(0).Columns("점심메모").CellType = memoCellType
        sprList.Sheets(0).Columns("저녁메모").CellType = memoCellType
        sprList.Sheets(0).Columns("기타메모").CellType = memoCellType
    End Sub

    ''' <summary>
    ''' 식이참고사항등록: 오른쪽 클릭한 메모 칸의 글을 br 에 "20" 코드로 등록한다.
    ''' </summary>
    Private Sub btn_pFoodMemoAdd_Click(sender As Object, e As EventArgs) Handles btn_pFoodMemoAdd.Click
        ' The column index comes from ContextMenuBar1.Tag, which spr_list_CellClick sets to
        ' e.Column when a memo column is right-clicked; Val turns it back into a number.
        Dim memo As String = Trim(sprList.Sheets(0).Cells(sprList.Sheets(0).ActiveRowIndex, Val(ContextMenuBar1.Tag)).Text)
        If memo = "" Then
            Msg("등록할 식이참고사항을 입력하세요.")
            Exit Sub
        End If
        ' Contains is an exact match on the trimmed text, so notes that differ only in case or
        ' inner spaces count as new.
        If CType(sprList.Sheets(0).Columns("아침메모").CellType, ComboBoxCellType).Items.Contains(memo) Then
            Msg("이미 등록된 식이참고사항입니다.")
            Exit Sub
        End If

        ktTableAdd()
        ' The next code is the largest numeric suffix after "20" plus one, padded to two digits.
        ' With 2001 and 2007 present, MAX gives 7 and the code is "2008"; with none it is "2001".
        ' Once the suffix passes 99, Format gives three digits, for example "20100".
        Dim code As String = "20" & Format(myCon.ExecuteScalar(Of Integer)("SELECT IFNULL(MAX(CAST(SUBSTRING(br_code, 3) AS UNSIGNED)), 0) + 1 FROM br WHERE LEFT(br_code, 2) = '20'"), "00")
        ' The anonymous object's properties code and memo carry the same names as the @code and
        ' @memo placeholders.
        DpExecute(myCon, "INSERT INTO br (br_code, br_myung) VALUES (@code, @memo)", New With {code, memo}, "br")
        ' Rebuilds the shared combo list so the new note shows in all four memo columns.
        MComboBox_Memo()
    End Sub

    ''' <summary>
    ''' Nothing becomes "". Other values go through MySqlHelper.EscapeString, so quotes and
    ''' backslashes can sit inside the single-quoted literals that the queries below build by
    ''' concatenation.
    ''' </summary>
    Private Function EscapeSqlValue(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(Value)
    End Function

    Private Sub spr_list_CellClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles sprList.CellClick
        With sprList.Sheets(0)
            ' An empty sheet has no rows to act on, so both mouse buttons are ignored.
            If .RowCount = 0 Then Exit Sub
            If e.Button = MouseButtons.Right Then
                If e.ColumnHeader = True Then

                    ' Only a right-click on the header of columns 0 to 5 opens the search, which
                    ' receives that header's text.
                    If e.Column >= 0 And e.Column <= 5 Then SprSearchShow(sprList, 0, e.Column, .ColumnHeader.Cells(0, e.Column).Text)
                Else
                    Dim BR As BesikRecord = Nothing
                    SetActiveCell_RClick(sprList, e)

                    ' In this handler the row's record is read from column 0's Tag; when that Tag
                    ' is not a BesikRecord, BR stays Nothing.
                    If TypeOf .Cells(e.Row, 0).Tag Is BesikRecord Then
                        BR = CType(.Cells(e.Row, 0).Tag, BesikRecord)
                    End If

                    ' Clearing the Tag and detaching the menu first means a right-click on any
                    ' other column shows no menu and leaves no stale column index.
                    ContextMenuBar1.Tag = ""
                    ContextMenuBar1.SetContextMenuEx(sprList, Nothing)
                    Select Case e.Column
                        '컨텍스트 메뉴
                        Case .Columns("아침메모").Index, .Columns("점심메모").Index,
                            .Columns("저녁메모").Index, .Columns("기타메모").Index
                            ContextMenuBar1.Tag = e.Column
                            ContextMenuBar1.SetContextMenuEx(sprList, POP_MENU)
                        '컨텍스트 메뉴
                        Case .Columns("아침식이").Index, .Columns("아침보호자").Index,
                            .Columns("점심식이").Index, .Columns("점심보호자").Index,
                            .Columns("저녁식이").Index, .Columns("저녁보호자").Index,
                            .Columns("기타식이").Index, .Columns("기타보호자").Index

                            ' OrElse skips the completion check when the sheet is blocked.
                            ' Otherwise the menu appears only while the meal's Chk is not "1".
                            If IsBlockedSpread(sprList, 0) OrElse (Not IsNutritionRoomCheckCompleted(BR, e.Column)) Then
                                ' Guardian columns pass "07", which makes BesikListSet list only
                                ' codes whose bc_gubun is '07'.
                                If e.Column = .Columns("아침보호자").Index Or
                                    e.Column = .Columns("점심보호자").Index Or
                                    e.Column = .Columns("저녁보호자").Index Or
                                    e.Column = .Columns("기타보호자").Index Then
                                    fdMenuSet(BR.Yuhyung, "07")
                                Else
                                    fdMenuSet(BR.Yuhyung)
                                End If

                                ' FoodInput reads this Tag to learn which column the chosen code
                                ' goes into.
                                ContextMenuBar1.Tag = e.Column
                                ContextMenuBar1.SetContextMenuEx(sprList, pop_MenuCode)
                            End If
                    End Select
                End If
            ElseIf e.Button = MouseButtons.Left And e.ColumnHeader = False Then
                ' When column 0 holds no record, a newly constructed record supplies Yuhyung.
                Dim BR As New BesikRecord

                If TypeOf .Cells(e.Row, 0).Tag Is BesikRecord Then
                    BR = CType(.Cells(e.Row, 0).Tag, BesikRecord)
                End If

                Dim Ymd As String = Format(DateInput.Value, "yyyyMMdd")
                '식이 콤보
                Select Case e.Column
                    Case .Columns("아침식이").Index,
                        .Columns("점심식이").Index,
                        .Columns("저녁식이").Index,
                        .Columns("기타식이").Index
                        .Cells(e.Row, e.Column).CellType = GcCombo.GetCellType_Food(Ymd, BR.Yuhyung, False, YangHanCode = "2")
                    Case .Columns("아침보호자").Index,
                        .Columns("점심보호자").Index,
                        .Columns("저녁보호자").Index,
                        .Columns("기타보호자").Index
                        .Cells(e.Row, e.Column).CellType = GcCombo.GetCellType_Food(Ymd, BR.Yuhyung, True, YangHanCode = "2")
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs two levels of query. First it takes the distinct parent rows (bc_index '0') for the
    ''' current YangHanCode, optionally filtered by type. Then, for each parent, it takes the child
    ''' codes (bc_index '1') valid on SearchYmd. Each tuple is (gubun &amp; flag &amp; secode,
    ''' name): gubun "03" with flag "1" and child "05" gives "03105"; with any other flag it gives
    ''' "03005".
    ''' </summary>
    Private Function BesikListSet(Optional sYuhyung As String = "", Optional sGubun As String = "") As List(Of Tuple(Of String, String))
        Dim ret As New List(Of Tuple(Of String, String))

        Dim Sql As String

        '상위 코드를 뽑자
        Sql = " SELECT DISTINCT bc_gubun, bc_secode FROM besikcode "
        Sql &= " WHERE bc_yanghan = '" & EscapeSqlValue(YangHanCode) & "' "
        Sql &= " AND bc_index = '0' "
        If sYuhyung <> "" Then Sql &= " AND bc_yuhyung = '" & EscapeSqlValue(sYuhyung) & "' "
        ' Only whether sGubun is empty matters; any non-empty value filters on '07'.
        If sGubun <> "" Then Sql &= " AND bc_gubun = '07' "
        Sql &= " ORDER BY bc_gubun ASC "
        ErrLog2("besiklistset1 Sql =>" & Sql, False)
        Dim dt As DataTable = My_SELECT(myCon, Sql, WSREC.DBDir)
        If dt.Rows.Count > 0 Then
            For Each row As DataRow In dt.Rows
                ' Concatenating with "" turns a DBNull column into "" before Trim.
                Dim Bc_gubun As String = Trim(row("bc_gubun") & "")
                Dim bc_secode As String = Trim(row("bc_secode") & "")

                '선택여부가 1이면 체크 아니면 0 이다 0이면 아래 상위 코드를 포함하여 모든 코드를 보여줄 수 있으나 1인 경우 하위 코드만 보여주도록
                If Trim(bc_secode) <> "1" Then
                    ' Assigning the Integer 0 to this String stores "0", so the flag is always "1"
                    ' or "0".
                    bc_secode = 0
                End If

                Sql = " SELECT bc_secode, bc_semyung FROM besikcode "
                Sql &= " WHERE bc_index = '1' "
                Sql &= " AND bc_gubun = '" & EscapeSqlValue(Bc_gubun) & "' "
                ' The validity window is half-open: a code counts from bc_startymd inclusive up to
                ' bc_endymd exclusive.
                Sql &= " AND bc_startymd <= '" & EscapeSqlValue(SearchYmd) & "' "
                Sql &= " AND bc_endymd > '" & EscapeSqlValue(SearchYmd) & "' "
                Sql &= " ORDER BY bc_secode ASC "
                ErrLog2("besiklistset2 Sql =>" & Sql, False)
                Dim dt2 As DataTable = My_SELECT(myCon, Sql, WSREC.DBDir)
                If dt2.Rows.Count > 0 Then
                    For Each row2 As DataRow In dt2.Rows
                        Dim SeCode As String = Trim(row2("bc_secode") & "")
                        Dim SeMyung As String = Trim(row2("bc_semyung") & "")
                        ' Children of a flagged parent get the "선택-" prefix in the menu text.
                        If Trim(bc_secode) = "1" Then SeMyung = "선택-" & SeMyung
                        ret.Add(Tuple.Create(Of String, String)(Bc_gubun & bc_secode & SeCode, SeMyung))
                    Next
                End If
                dt2 = Nothing
            Next
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Rebuilds pop_MenuCode for one type: it keeps the first subitem and removes the rest. When
    ''' codes exist, it adds a bold blue bulk label and one button per code, with the code in Tag
    ''' and the name in Text. The result is False on every path.
    ''' </summary>
    Private Function fdMenuSet(sYuhyung As String, Optional sGubun As String = "") As Boolean
        Dim bl As New List(Of Object)

        Dim LB As DevComponents.DotNetBar.LabelItem = New LabelItem

        BesikYuhyung = ""

        ' The subitems are copied into a list first, so removing them does not change the
        ' collection while it is being enumerated.
        For Each item In pop_MenuCode.SubItems
            bl.Add(item)
        Next

        ' Starting at index 1 leaves the menu's first subitem in place.
        For inx As Integer = 1 To bl.Count - 1
            pop_MenuCode.SubItems.Remove(bl(inx))
        Next

        fdMenuSet = False

        Dim bcl As List(Of Tuple(Of String, String)) = BesikListSet(sYuhyung, sGubun)

        ' With no codes, no buttons are added, so FoodInput cannot be reached from this menu and
        ' BesikYuhyung stays "".
        If bcl.Count > 0 Then

            '일괄 추가
            LB = New LabelItem
            LB.ForeColor = Color.Blue
            LB.Text = "일괄선택(" & CodeMyungSeek("유형", sYuhyung, False, "", False) & ")"
            LB.Font = New Font("돋움", 9, FontStyle.Bold)
            pop_MenuCode.SubItems.Add(LB)
            BesikYuhyung = sYuhyung


            For idx As Integer = 0 To bcl.Count - 1
                Dim BT As DevComponents.DotNetBar.ButtonItem = New ButtonItem
                BT.Text = bcl.Item(idx).Item2
                BT.Tag = bcl.Item(idx).Item1
                pop_MenuCode.SubItems.Add(BT)
                ' Each new button is wired to FoodInput, which reads the button's Tag and Text
                ' through sender.
                AddHandler BT.Click, AddressOf FoodInput
            Next
        End If

    End Function

    ''' <summary>
    ''' Maps a diet or guardian column to its meal and reports whether that meal's Chk equals "1".
    ''' Any other column gives False.
    ''' </summary>
    Private Function IsNutritionRoomCheckCompleted(br As BesikRecord, col As Integer) As Boolean
        Dim sheet As SheetView = sprList.Sheets(0)

        Select Case col
            Case sheet.Columns("아침식이").Index, sheet.Columns("아침보호자").Index
                Return br.Breakfast.Chk = "1"
            Case sheet.Columns("점심식이").Index, sheet.Columns("점심보호자").Index
                Return br.Lunch.Chk = "1"
            Case sheet.Columns("저녁식이").Index, sheet.Columns("저녁보호자").Index
                Return br.Dinner.Chk = "1"
            Case sheet.Columns("기타식이").Index, sheet.Columns("기타보호자").Index
                Return br.Etc.Chk = "1"
            Case Else
                Return False
        End Select

    End Function


    ''' <summary>
    ''' 실제 수정 루틴
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FoodInput(sender As Object, e As EventArgs)

        Dim Code, Name As String
        Dim GCol As Integer

        ' sender is a ButtonItem added by fdMenuSet, so Tag is the composite code and Text the
        ' display name; both are read through late binding.
        Code = sender.Tag
        Name = sender.Text
        ' This is the column index stored by the right-click handler.
        GCol = Val(ContextMenuBar1.Tag)

        With sprList.Sheets(0)
            Dim Gubun As String = Strings.Left(Trim(.Columns(GCol).Tag), 2)
            '헤더명과 그리드 아이템명이 동일해야 한다.
            ' 1건 이상 선택시
            If .SelectionCount > 0 AndAlso (.SelectionCount > 1 Or .GetSelection(0).RowCount > 1) Then
                For Row As Integer = 0 To .RowCount - 1
                    Dim BR As New BesikRecord
                    ' Both FoodInput branches read the record from column 1's Tag.
                    If TypeOf .Cells(Row, 1).Tag Is BesikRecord Then
                        BR = CType(.Cells(Row, 1).Tag, BesikRecord)
                    End If
                    ' A row changes only if its type matches the menu's type, its meal is not yet
                    ' checked, and it is selected in the active column. The non-short-circuit And
                    ' evaluates both of the inner tests.
                    If BesikYuhyung = BR.Yuhyung AndAlso
                       (Not IsNutritionRoomCheckCompleted(BR, GCol) And
                       .IsSelected(Row, .ActiveColumnIndex)) Then

                        'GubunStr = 코드, NameStr = 항목
                        DataADD(BR, GCol, Code, Name)

                        .Cells(Row, GCol).Value = Name
                        ' Writing the record back keeps the Tag holding the updated record that
                        ' the other handlers read.
                        .Cells(Row, 1).Tag = BR
                    End If
                Next
            Else
                '단일 행일 경우
                Dim BR As New BesikRecord

                If TypeOf .Cells(.ActiveRowIndex, 1).Tag Is BesikRecord Then
                    BR = CType(.Cells(.ActiveRowIndex, 1).Tag, BesikRecord)
                End If

                ' The single-row path checks only completion; it does not compare the row's type
                ' with BesikYuhyung.
                If Not IsNutritionRoomCheckCompleted(BR, GCol) Then
                    DataADD(BR, GCol, Code, Name)
                    .Cells(.ActiveRowIndex, GCol).Value = Name
                    .Cells(.ActiveRowIndex, 1).Tag = BR
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' 한건 추가
    ''' </summary>
    ''' <param name="blR"></param>
    ''' <param name="Col"></param>
    ''' <param name="GubunStr">코드</param>
    ''' <param name="NameStr">식이값</param>
    ''' <remarks></remarks>
    Private Sub DataADD(ByRef blR As BesikRecord, ByVal Col As Integer, ByVal GubunStr As String, ByVal NameStr As String)
        ' The column Tag's first two characters choose the meal, and its last two characters
        ' choose the diet fields ("식이") or the guardian fields ("호자"). For example, "점심보호자" gives
        ' Gubun "점심" and Fh "호자", so Lunch.BGubun and Lunch.BName are written.
        Dim Gubun As String = Strings.Left(Trim(sprList.Sheets(0).Columns(Col).Tag), 2)
        '헤더명과 그리드 아이템명이 동일해야 한다.
        Dim Fh As String = Strings.Right(Trim(sprList.Sheets(0).Columns(Col).Tag), 2)

        ' Any other suffix, or a meal prefix not listed below, leaves the record unchanged.
        If Fh <> "식이" AndAlso Fh <> "호자" Then Exit Sub

        If Fh = "식이" Then
            Select Case Gubun
                Case "아침"
                    '식이
                    blR.Breakfast.Gubun = GubunStr
                    blR.Breakfast.Name = NameStr
                Case "점심"
                    '식이
                    blR.Lunch.Gubun = GubunStr
                    blR.Lunch.Name = NameStr
                Case "저녁"
                    '식이
                    blR.Dinner.Gubun = GubunStr
                    blR.Dinner.Name = NameStr
                Case "기타"
                    '식이
                    blR.Etc.Gubun = GubunStr
                    blR.Etc.Name = NameStr
            End Select
        Else
            Select Case Gubun
                Case "아침"
                    blR.Breakfast.BGubun = GubunStr
                    blR.Breakfast.BName = NameStr
                Case "점심"
                    blR.Lunch.BGubun = GubunStr
                    blR.Lunch.BName = NameStr

                Case "저녁"
                    blR.Dinner.BGubun = GubunStr
                    blR.Dinner.BName = NameStr

                Case "기타"
                    blR.Etc.BGubun = GubunStr
                    blR.Etc.BName = NameStr
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Applies a food combo selection when it closes. An empty value clears the cell, the meal's
    ''' calorie (for diet columns only) and the record fields. Any other value looks up the calorie
    ''' and stores the code and text. Either way the total is recalculated afterwards.
    ''' </summary>
    Private Sub sprList_ComboCloseUp(sender As Object, e As EditorNotifyEventArgs) Handles sprList.ComboCloseUp
        Dim Cellcombo As GrapeCity.Win.Spread.InputMan.CellType.GcComboBox

        ' Only InputMan GcComboBox editors are handled; any other editing control falls through
        ' unchanged.
        If TypeOf e.EditingControl Is GrapeCity.Win.Spread.InputMan.CellType.GcComboBoxEditingControl Then
            Cellcombo = CType(e.EditingControl, GrapeCity.Win.Spread.InputMan.CellType.GcComboBoxEditingControl)
            With sprList.Sheets(0)
                If TypeOf .Cells(e.Row, 1).Tag Is BesikRecord Then
                    Dim BR As BesikRecord = CType(.Cells(e.Row, 1).Tag, BesikRecord)
                    '식이 변경시
                    Select Case e.Column
                        Case .Columns("아침식이").Index,
                            .Columns("점심식이").Index,
                            .Columns("저녁식이").Index,
                            .Columns("기타식이").Index,
                            .Columns("아침보호자").Index,
                            .Columns("점심보호자").Index,
                            .Columns("저녁보호자").Index,
                            .Columns("기타보호자").Index
                            ' The meal prefix locates the matching calorie column, so "저녁식이" leads
                            ' to "저녁칼로리".
                            Dim Gubun As String = Strings.Left(Trim(.Columns(e.Column).Tag), 2)
                            ' A guardian meal leaves the meal's calorie as it is.
                            Dim Guardian As Boolean = Strings.Right(Trim(.Columns(e.Column).Tag), 3) = "보호자"
                            ' In VB, a Nothing string compares equal to "", so an absent selection
                            ' also takes the clearing branch.
                            Dim FoodCode As String = Cellcombo.SelectedValue
                            Dim retCalory As String
                            If FoodCode = "" Then
                                .Cells(e.Row, e.Column).Value = ""
                                If Not Guardian Then .Cells(e.Row, .Columns(Gubun & "칼로리").Index).Value = ""
                                DataADD(BR, e.Column, "", "")
                                .Cells(e.Row, 1).Tag = BR
                            Else
                                '칼로리 가져오기
                                retCalory = eatCalorySeek(Strings.Left(FoodCode, 2), Mid(FoodCode, 4, 2), SearchYmd)
                                If Not Guardian Then .Cells(e.Row, .Columns(Gubun & "칼로리").Index).Value = retCalory
                                DataADD(BR, e.Column, Cellcombo.SelectedValue, Cellcombo.Text)
                                .Cells(e.Row, 1).Tag = BR
                            End If
                            ' For guardian columns this call changes nothing, because totalCalory
                            ' only reacts to diet and calorie columns.
                            totalCalory(e.Row, e.Column)
                    End Select
                End If
            End With
        End If
    End Sub

    '총칼로리 계산
    ''' <param name="row">행번호</param>
    ''' <param name="column">컬럼번호</param>
    ''' <remarks></remarks>
    Private Sub totalCalory(ByVal row As Integer, ByVal column As Integer)
        ' Sums the four calorie cells with Val, so a blank cell counts as 0. For example, 500 +
        ' 650 + blank + 120 gives a total of 1270.
        Dim Bts, Lunc, Dinn, Etc, Tott As Double
        With sprList.Sheets(0)
            Select Case column
                ' Guardian columns are left out, matching how guardian selections never write a
                ' calorie.
                Case .Columns("아침칼로리").Index, .Columns("점심칼로리").Index,
            .Columns("저녁칼로리").Index, .Columns("기타칼로리").Index,
            .Columns("아침식이").Index, .Columns("점심식이").Index,
            .Columns("저녁식이").Index, .Columns("기타식이").Index
                    Bts = Val(.Cells(row, .Columns("아침칼로리").Index).Value)
                    Lunc = Val(.Cells(row, .Columns("점심칼로리").Index).Value)
                    Dinn = Val(.Cells(row, .Columns("저녁칼로리").Index).Value)
                    Etc = Val(.Cells(row, .Columns("기타칼로리").Index).Value)
                    Tott = Bts + Lunc + Dinn + Etc
                    .Cells(row, .Columns("총칼로리").Index).Value = Tott
            End Select
        End With

    End Sub


    '--------------------------------------------------------------------------------
    ''' 	<summary>
    '''   칼로리 직접입력
    ''' 	</summary>
    ''' <remarks>    </remarks>
    '--------------------------------------------------------------------------------
    Private Sub sprList_Change(sender As Object, e As ChangeEventArgs) Handles sprList.Change
        ' Hand-typed calorie values refresh the total only after FormLoadChk is True, so changes
        ' made while it is False are not totalled.
        If FormLoadChk = True Then
            ' Negative indexes are not a single cell and are ignored.
            If e.Column < 0 OrElse e.Row < 0 Then Exit Sub
            With sprList.Sheets(0)
                Select Case e.Column
                    Case .Columns("아침칼로리").Index, .Columns("점심칼로리").Index, .Columns("저녁칼로리").Index, .Columns("기타칼로리").Index
                        totalCalory(e.Row, e.Column)

                End Select
            End With
        End If
    End Sub
    ''' <summary>
    ''' Looks up the calorie of one child code by gubun and secode on the given date; the &amp; ""
    ''' turns a DBNull calorie into "".
    ''' </summary>
    Function eatCalorySeek(ByVal Gubun As String, ByVal seCode As String, ByVal Ymd As String) As String
        Dim Sql As String
        Dim dt As DataTable
        Dim retCalory As String
        Sql = " SELECT bc_calory FROM besikcode "
        Sql &= " WHERE bc_index = '1' "
        Sql &= " AND bc_gubun = '" & EscapeSqlValue(Gubun) & "' "
        Sql &= " AND bc_secode = '" & EscapeSqlValue(seCode) & "' "
        ' The code's period must hold Ymd. When several rows remain, the first one returned is
        ' used. With no rows the calorie is "", which totalCalory reads as 0.
        Sql &= " AND bc_startymd <= '" & EscapeSqlValue(Ymd) & "' "
        Sql &= " AND bc_endymd > '" & EscapeSqlValue(Ymd) & "' "
        Sql &= " ORDER BY bc_secode ASC "
        dt = My_SELECT(myCon, Sql, WSREC.DBDir)
        If dt.Rows.Count = 0 Then
            retCalory = ""
        Else
            retCalory = Trim(dt.Rows(0).Item("bc_calory") & "")
        End If
        dt = Nothing

        Return retCalory
    End Function

#Region "날자 설정"

    ''' <summary>
    ''' FormLoadChk is set to False first, so setting the year and date does not trigger their own
    ''' reload handlers. mSearch then runs once here, and unlike dt_sYmd_ValueChanged,
    ''' ComboSet_Jinchal is not called.
    ''' </summary>
    Private Sub dt_sYmd_ButtonCustom2Click(sender As Object, e As System.EventArgs) Handles DateInput.ButtonCustom2Click
        FormLoadChk = False
        cmbYear.Text = Date.Now.Year & "년"
        DateInput.Value = Format(Date.Now, "yyyy-MM-dd")
        mSearch()
        FormLoadChk = True

    End Sub

    ''' <summary>
    ''' Works the same way as the today button, using tomorrow's date and year.
    ''' </summary>
    Private Sub dt_sYmd_ButtonCustomClick(sender As Object, e As System.EventArgs) Handles DateInput.ButtonCustomClick
        'day+1
        FormLoadChk = False
        cmbYear.Text = Date.Now.AddDays(+1).Year & "년"
        DateInput.Value = Format(Date.Now.AddDays(+1), "yyyy-MM-dd")
        mSearch()
        FormLoadChk = True

    End Sub

    ''' <summary>
    ''' When the user changes the date, ComboSet_Jinchal runs before mSearch.
    ''' </summary>
    Private Sub dt_sYmd_ValueChanged(sender As Object, e As System.EventArgs) Handles DateInput.ValueChanged
        If FormLoadChk = False Then Exit Sub
        ComboSet_Jinchal()
        mSearch()
    End Sub
    Private Sub cmbYear_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbYear.SelectedIndexChanged
        If FormLoadChk = False Then Exit Sub

        ' Val reads the leading digits and stops at "년", so a text of the form N년 gives N.
        Dim myear As Integer = Val(cmbYear.Text)
        ' A future year only triggers a notice; the combo refresh and the search still run.
        If myear > Date.Now.Year Then
            Msg("현재보다 큰 연도(" & myear & ")를 선택하였습니다.", MessageBoxButtons.OK, 1, "")
        End If
        ComboSet_Jinchal()
        mSearch()
    End Sub
    Private Sub chkPrevDay_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkPrevDay.CheckedChanged
        If FormLoadChk = False Then Exit Sub
        mSearch()
    End Sub

    ''' <summary>
    ''' The layout is collected into besik_ControlsSize and saved; mySettingLoad reads it on the
    ''' next load.
    ''' </summary>
    Private Sub btn화면저장_Click(sender As Object, e As EventArgs) Handles btn화면저장.Click
        Dim s As My.MySettings = New My.MySettings

        ControlsSize_MakeCollection(Me, s.besik_ControlsSize)
        ' 수정된 내용을 적용
        s.Save()

        Msg("화면을 저장하였습니다. 재접속 시 적용됩니다.", MessageBoxButtons.OK, 1, "")
    End Sub

    Private Sub btn화면초기화_Click(sender As Object, e As EventArgs) Handles btn화면초기화.Click
        Dim s As My.MySettings = New My.MySettings
        ' Saving Nothing means the next ControlsSize_Load receives no stored layout.
        s.besik_ControlsSize = Nothing

        ' 수정된 내용을 적용
        s.Save()

        Msg("화면을 초기화하였습니다. 재접속 시 적용됩니다.", MessageBoxButtons.OK, 1, "")
    End Sub

    Private Sub mySettingLoad()
        Dim ms As My.MySettings = New My.MySettings

        ' Restores the saved layout, then the font size. The row height is the font size plus 10,
        ' so size 9 gives rows of 19.
        ControlsSize_Load(Me, ms.besik_ControlsSize)

        ' Setting this value can raise iiFontSize_ValueChanged, which returns early while
        ' FormLoadChk is False.
        iiFontSize.Value = ms.besik_FontSize
        sprList.Font = New Font(sprList.Font.FontFamily, iiFontSize.Value)
        sprList.Sheets(0).Rows.Default.Height = 10 + ms.besik_FontSize

    End Sub
#End Region

    ''' <summary>
    ''' Applies the new font size to the grid and persists it. The row height again follows 10 +
    ''' size, so 12 gives rows of 22.
    ''' </summary>
    Private Sub iiFontSize_ValueChanged(sender As Object, e As EventArgs) Handles iiFontSize.ValueChanged
        If FormLoadChk = False Then Exit Sub

        Dim ms As My.MySettings = New My.MySettings
        ' The grid uses the value clamped to the input's range, not iiFontSize.Value directly.
        ms.besik_FontSize = Clamp(iiFontSize.Value, iiFontSize.MinValue, iiFontSize.MaxValue)

        sprList.Font = New Font(sprList.Font.FontFamily, ms.besik_FontSize)
        sprList.Sheets(0).Rows.Default.Height = 10 + ms.besik_FontSize

        ms.Save()
    End Sub
End Class
