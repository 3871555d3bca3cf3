' Sets up, prints and cancels meals on the day's meal-list grid sprList, driven by the form's
' buttons and context-menu items. Load creates the controller, fills the year, date and combo
' controls through Environment_Setting, then runs the first mSearch. Printing goes through mPrint;
' PrintPart wraps it in RecoverColumns so that only one meal's columns show and the earlier column
' visibility comes back afterwards. Cancelling runs pFoodCancelClick inside Transaction: it picks
' the own-diet or guardian column, confirms, checks permission, then calls OneFoodCancel on one
' cell or on each selected row, and reloads with mSearch.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.TableLayout

Imports talreTia.modDaysBesik
Imports FarPoint.Win.Spread

Imports pelnodexModCommon.modCommon
Imports pelnodexModCommon.Query
Imports pelnodexModComSpread.modComSpread
Imports pelnodexVarSetup.clsVarSetup
Imports FarPoint.Win.Spread.CellType
Imports pelnodexModCommon

Partial Public Class frmDaysBesik
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Created in Load just before Environment_Setting, whose ComboSetStation and ComboSetDong
	''' calls go through it, so those combo calls cannot run before Load.
	''' </summary>
	Private _controller As DaysBesikController
	''' <summary>
	''' Stays False through the initial combo setup, settings load and first mSearch in Load, and
	''' becomes True only after they finish.
	''' </summary>
	Private FormLoadChk As Boolean

	''' <summary> 베식명단에서 인증됨 처리에 사용 </summary>
	Private Sub BesiklistCertUpdate(auto As Long)
		' auto is a Long, so only digits reach the interpolated WHERE clause; the statement marks
		' that single besiklist row with bl_etc10 = '2'.
		Dim sQuery As String = $"
UPDATE besiklist SET
  bl_etc10 = '2'
WHERE bl_auto = {auto}"
		My_EXECUTE(myCon, sQuery, WSREC.DBDir)
	End Sub

	''' <summary>
	''' An empty withoutGubun prints the whole sheet in landscape. A meal name, passed in by
	''' PrintPart after the other meals are hidden, prints in portrait.
	''' </summary>
	Sub mPrint(withoutGubun As String)
		Dim printinfo As FarPoint.Win.Spread.PrintInfo = New FarPoint.Win.Spread.PrintInfo
		Dim margin As FarPoint.Win.Spread.PrintMargin = New FarPoint.Win.Spread.PrintMargin
		Dim titleFont As String
		Dim titleLine As String
		Dim printDate As String
		Dim mealDate As String
		Dim title As String
		Dim ward As String
		Dim infoLine As String

		titleFont = ""
		titleLine = ""
		printDate = ""
		mealDate = ""
		title = ""
		ward = ""
		infoLine = ""

		' cmbSaup items are built by SaupComboSet as doctor_saup followed by " 사업자", so the first
		' two characters are the code. For "03 사업자", Val gives 3 and printing goes on; an empty
		' combo gives Val("") = 0 and is rejected.
		Dim Saup As String = Strings.Left(cmbSaup.Text, 2)
		If Val(Saup) < 1 Or Val(Saup) > 4 Then
			Msg("사업자를 확인하세요.", MessageBoxButtons.OK, 1, "")
			Exit Sub
		End If

		' The business check, then the confirmation, then the aPrint = "1" permission check must
		' all pass before any print setup is done.
		If Msg("출력하시겠습니까?", MessageBoxButtons.YesNo, 1, "") = DialogResult.No Then Exit Sub

		If Trim(mUsrR.aPrint) <> "1" Then
			MsgBox(mUsrR.Name & "님은 `인쇄`권한이 없습니다.!!" & vbCrLf & vbCrLf & "권한관리자에게 문의하세요.!!", MsgBoxStyle.Information, "가 나 시 스 템 (주)")
			Exit Sub
		End If

		printDate = Format(Date.Now, "yyyy-MM-dd")
		' The eight-digit yyyyMMdd value from GetYmd is split 4-2-2 by the format mask into year,
		' month and day digits with the Korean unit labels between them.
		mealDate = Format(Val(GetYmd), "0000년 00월 00일")
		title = " 배 식 명 단 "
		' Appending "" turns a Nothing SelectedValue into an empty string, so the comparison never
		' fails on null; station code "00" prints as "전체".
		If csCombo.SelectedValue(cmbStation) & "" = "00" Then ward = "전체" Else ward = cmbStation.Text

		' These are FarPoint header codes: /fn, /fz, /fb and /fu set the font name, size, bold and
		' underline, and /fs1 stores that font as number 1. In the header lines, /f1 and /f2
		' recall a stored font, /l /c /r align the text, /n breaks the line and /p inserts the
		' page number.
		titleFont = "/fn""돋움""/fz""16""/fb1/fi0/fu1/fk0/fs1"
		Dim infoFont As String = "/fn""돋움""/fz""10""/fb1/fi0/fu0/fk0/fs2"
		titleLine = titleFont & "/f1/c" & title & "/n/n"
		infoLine = infoFont & "/f2/l출력일자:" & printDate
		infoLine = infoLine & "/f2/c배식일자:" & mealDate & "       병동:" & ward & "/f2/r#Page : /p/n"

		printinfo.PrintType = PrintType.All
		printinfo.Orientation = If(String.IsNullOrWhiteSpace(withoutGubun), PrintOrientation.Landscape, PrintOrientation.Portrait)
		printinfo.ShowRowHeader = PrintHeader.Hide
		printinfo.UseSmartPrint = True
		printinfo.ShowGrid = True
		printinfo.ShowShadows = False
		printinfo.Header = titleLine & infoLine
		printinfo.Margin = margin
		margin.Left = 20
		margin.Right = 10
		margin.Top = 20
		margin.Bottom = 40

		' Smart printing tries scales from 1.0 down to 0.3 in 0.01 steps until the sheet fits one
		' page wide. The 1000-page tall limit leaves the row count effectively unbounded.
		Dim rul As SmartPrintRulesCollection = New SmartPrintRulesCollection
		rul.Add(New ScaleRule(ResetOption.All, 1.0F, 0.3F, 0.01F))
		printinfo.SmartPrintRules = rul
		printinfo.SmartPrintPagesWide = 1
		printinfo.SmartPrintPagesTall = 1000
		sprList.Sheets(0).PrintInfo = printinfo
		sprList.SafePrint(sprList, 0)
	End Sub

	''' <summary>
	''' The order matters: business and station combos first, then the station is forced for
	''' department "11" users before ComboSetDong runs. Such a user is locked to their own station
	''' unless their Jinchal is "00", which leaves the station combo enabled.
	''' </summary>
	Sub Environment_Setting()
		SaupComboSet()
		_controller.ComboSetStation()

		If mUsrR.Bu = "11" Then
			pelnodexModCommon.csCombo.SelectedValue(cmbStation) = mUsrR.Jinchal ' 병동을 모두보기하면 (전부다 조회됨)
			If mUsrR.Jinchal <> "00" Then
				cmbStation.Enabled = False
			End If
		End If

		_controller.ComboSetDong()

		MComboBox_Calory()
		MComboBox_Memo()
		ComboSet_Jinchal()

	End Sub

	Private Sub ComboSet_Jinchal()
		' The current doctor choice is saved before MCombox_Doctor refills the list and is put
		' back afterwards. In VB, a string compared with Nothing is treated as "", so an empty
		' selection is not restored either.
		Dim selectedDoctor As String = csCombo.SelectedValue(cmbJinchal)
		MCombox_Doctor(cmbJinchal, Me.GetYmd, False, YangHanCode = "2", True)
		If selectedDoctor <> Nothing Then
			csCombo.SelectedValue(cmbJinchal) = selectedDoctor
		End If
	End Sub

	Private Sub ktTableAdd()
		Dim strSql As String = $""

		' REPLACE INTO inserts the kt_code '2020' row, or overwrites an existing row that clashes
		' on a unique key, so repeated runs do not stack copies.
		strSql += vbLf & "REPLACE INTO kt "
		strSql += vbLf & "      ( kt_code, kt_myung, kt_kita, kt_username ) "
		strSql += vbLf & "VALUES "
		strSql += vbLf & "      ('2020', '식이 참고사항', '', '' ) "

		My_EXECUTE(myCon, strSql, WSREC.DBDir)
	End Sub

	Private Sub frmDaysBesik_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SpreadSetCursor(Me)
		Me.DesktopLocation = New Point(0, 0)
		Me.Size = New Size(1280, 930)

		If Trim(YangHanCode) = "1" Then
			Me.Text = $"식이등록[ {mUsrR.ID}-{mUsrR.Name} ]"
		Else
			Me.Text = $"한방식이등록[ {mUsrR.ID}-{mUsrR.Name} ]"
		End If

		_controller = New DaysBesikController(Me)
		' The year list runs from five years back to one year ahead of the current year: seven
		' entries, with the current year preselected.
		For y As Integer = Date.Now.Year - 5 To Date.Now.Year + 1
			cmbYear.Items.Add(y & "년")
		Next
		cmbYear.Text = Date.Now.Year & "년"
		DateInput.Value = Date.Today
		Environment_Setting()
		mySettingLoad()

		' The grid is filled only after the combos, DateInput and saved settings are in place,
		' since the search works from those controls.
		Call mSearch()
		FormLoadChk = True
	End Sub

	Private Sub SaupComboSet()
		' doctor_kwamok is compared as text against '80'. YangHanCode "1" takes subjects below
		' '80' and any other code takes '80' and above, and DISTINCT leaves one entry per
		' business.
		Dim strSql As String = $" SELECT DISTINCT doctor_saup FROM doctor "
		If Trim(YangHanCode) = "1" Then
			strSql += $" WHERE doctor_kwamok < '80' "
		Else
			strSql += $" WHERE doctor_kwamok >= '80' "
		End If
		strSql += $" ORDER BY doctor_saup ASC "

		Dim mdt As DataTable = My_SELECT(myCon, strSql, WSREC.DBDir)

		' With no rows, the combo keeps no selection and stays enabled; mPrint then rejects it
		' because Val of an empty prefix is 0.
		If mdt.Rows.Count = 0 Then
			mdt = Nothing
			Exit Sub
		End If

		' Items are appended without clearing the list first, so the combo only holds this query's
		' entries when the method runs once, as it does from Load.
		For Each mDr As DataRow In mdt.Rows
			cmbSaup.Items.Add(mDr("doctor_saup") & " 사업자")
		Next

		mdt = Nothing
		cmbSaup.SelectedIndex = 0

		' With a single business there is nothing to choose, so the combo is locked on it.
		If cmbSaup.Items.Count < 2 Then
			cmbSaup.Enabled = False
		End If
	End Sub

	Private Sub btn_mSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSearch.Click
		mSearch()
	End Sub

	Private Sub btn_mSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
		' FoodSave runs inside Transaction, and mSearch then reloads the grid so it shows what was
		' written.
		Transaction(myCon, AddressOf FoodSave, True)
		mSearch()
	End Sub

	Private Sub btn_mCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		' Cancelling edits simply re-runs the search, so the grid is rebuilt from the database
		' instead of undoing cell by cell.
		mSearch()
	End Sub

	Private Sub btn_mPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPrint.Click
		mPrint("")
	End Sub

	Private Sub btnSetting_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSetting.Click
		flypnlSetting.ShowBeakForm()
	End Sub

	Private Sub HideColumns(withoutGubun As String)
		Dim sv = sprList.Sheets(0)
		' The meal being printed is removed from the list, and the 식이-to-메모 column range of each
		' remaining meal is hidden. For "점심", the 아침, 저녁 and 기타 ranges are hidden; a name that is
		' not in the list hides all four.
		Dim hiddenColumns As New List(Of String)({"아침", "점심", "저녁", "기타"})
		hiddenColumns.Remove(withoutGubun)

		For Each col As String In hiddenColumns
			sv.Columns(sv.Columns($"{col}식이").Index, sv.Columns($"{col}메모").Index).Visible = False
		Next

	End Sub

	Private Sub bBtn아침출력_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bBtn아침출력.ItemClick
		PrintPart("아침")
	End Sub

	Private Sub bBtn점심출력_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bBtn점심출력.ItemClick
		PrintPart("점심")
	End Sub

	Private Sub bBtn저녁출력_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bBtn저녁출력.ItemClick
		PrintPart("저녁")
	End Sub

	Private Sub bBtn기타출력_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bBtn기타출력.ItemClick
		PrintPart("기타")
	End Sub

	''' <summary>
	''' Records every column's Visible flag by index, runs the delegate, then writes every flag
	''' back. Whatever HideColumns changed is undone once printing returns.
	''' </summary>
	Private Sub RecoverColumns(delg As [Delegate])
		Dim sv = sprList.Sheets(0)
		Dim prevState As New Dictionary(Of Integer, Boolean)

		For i As Integer = 0 To sv.ColumnCount - 1
			prevState(i) = sv.Columns(i).Visible
		Next

		delg.DynamicInvoke()

		For Each idx As Integer In prevState.Keys
			sv.Columns(idx).Visible = prevState(idx)
		Next
	End Sub

	''' <summary>
	''' For example, PrintPart("저녁") shows only the dinner columns, prints in portrait, and then
	''' restores the grid's earlier column visibility.
	''' </summary>
	Private Sub PrintPart(gubun As String)
		RecoverColumns(Sub()
						   HideColumns(gubun)
						   mPrint(gubun)
					   End Sub)
	End Sub

	Private Sub btn_mBesikKicho_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBase.Click
		Dim KiChoForm As clsDaysBesik = New clsDaysBesik
		KiChoForm.foodBaseLoad(myCon, WSREC, WKSREC, mUsrR, YangHanCode)
	End Sub

	Private Sub btn_mExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnExit.Click
		Me.Close()
	End Sub

	Private Sub spr_list_SubEditorOpening(ByVal eventSender As System.Object, ByVal eventArgs As FarPoint.Win.Spread.SubEditorOpeningEventArgs) Handles sprList.SubEditorOpening
		Dim sp = DirectCast(eventArgs.SubEditor, FpSpread)
		With sprList.Sheets(0)
			' Only the eight diet and guardian columns get this dropdown layout: no vertical
			' scrollbar, a permanent horizontal one, and inner columns 60 and 100 wide.
			Select Case eventArgs.Column
				Case .Columns("아침식이").Index, .Columns("아침보호자").Index,
					 .Columns("점심식이").Index, .Columns("점심보호자").Index,
					 .Columns("저녁식이").Index, .Columns("저녁보호자").Index,
					 .Columns("기타식이").Index, .Columns("기타보호자").Index
					sp.VerticalScrollBarPolicy = ScrollBarPolicy.Never
					sp.HorizontalScrollBarPolicy = ScrollBarPolicy.Always
					sp.Sheets(0).GrayAreaBackColor = Color.White
					sp.Sheets(0).Columns(0).Width = 60
					sp.Sheets(0).Columns(1).Width = 100
			End Select
		End With
	End Sub

	Private Sub pFoodCancelClick()
		' The clicked column is taken from ContextMenuBar1.Tag, which is set before this handler
		' runs, while the row is the sheet's active row.
		Dim pCol As Integer = Val(ContextMenuBar1.Tag)           '현재 선택된 COl
		Dim pRow As Integer = sprList.Sheets(0).ActiveRowIndex   '현재 선택된 Row

		Dim pGubunTrue As Boolean
		With sprList.Sheets(0)
			' Any column other than the eight diet and guardian columns ends the method with no
			' prompt and no change.
			Select Case pCol
				Case .Columns("아침식이").Index, .Columns("점심식이").Index,
					 .Columns("저녁식이").Index, .Columns("기타식이").Index
					pGubunTrue = False
				Case .Columns("아침보호자").Index, .Columns("점심보호자").Index,
					 .Columns("저녁보호자").Index, .Columns("기타보호자").Index
					pGubunTrue = True
				Case Else
					Exit Sub
			End Select
		End With

		If pGubunTrue Then
			If Msg("선택된 수진자의 보호자 식이를 취소 하시겠습니까?" & vbCrLf & vbCrLf &
				   " ※ 영양실에서 처리완료된 수진자의 식이는 취소 할 수 없습니다.", MessageBoxButtons.YesNo, 1, "") = DialogResult.No Then Exit Sub
		Else
			If Msg("선택된 수진자의 식이를 취소 하시겠습니까?" & vbCrLf & vbCrLf &
				   " ※ 영양실에서 처리완료된 수진자의 식이는 취소 할 수 없습니다.", MessageBoxButtons.YesNo, 1, "") = DialogResult.No Then Exit Sub
		End If

		If clsCert.Permission(mUsrR) = False Then
			Exit Sub
		End If

		With sprList.Sheets(0)
			' A block cancel happens when there is more than one selection range, or one range
			' spanning several rows. A single cell, or no selection at all, cancels only the
			' active row.
			If .SelectionCount > 0 AndAlso (.SelectionCount > 1 Or .GetSelection(0).RowCount > 1) Then
				blockSelectCancel(pCol, pGubunTrue)
			Else
				OneFoodCancel(pRow, pCol, pGubunTrue)
			End If
		End With

		mSearch()
	End Sub

	Private Sub btn_pFoodCancel_Click(sender As Object, e As EventArgs) Handles btn_pFoodCancel.Click
		' The whole cancel, including each row's UPDATE, log entry and certification request, runs
		' inside one Transaction call.
		Transaction(myCon, AddressOf pFoodCancelClick)
	End Sub

	Private Sub blockSelectCancel(Col As Integer, Optional bGubunTrue As Boolean = False)
		Dim Row As Integer

		With sprList.Sheets(0)
			For Row = 0 To .RowCount - 1
				' Selection is tested in the active column, not in Col, so rows count when they
				' are selected in the column the cursor is in; each of them is cancelled for Col.
				If .IsSelected(Row, .ActiveColumnIndex) Then
					OneFoodCancel(Row, Col, bGubunTrue)
				End If
			Next
		End With

		sprList.Sheets(0).ClearSelection()
	End Sub

	Private Sub OneFoodCancel(Row As Integer, Col As Integer, Optional bGubunTrue As Boolean = False)
		Dim blR As blRecord = New blRecord
		Dim chgCol, Gubun As Integer
		chgCol = 0
		Gubun = 0

		With sprList.Sheets(0)
			' Either column of a meal is normalised to that meal's 식이 column, which spreadToType
			' reads. Gubun 1 to 4 chooses the bl_b, bl_l, bl_d or bl_k column set in besiklist.
			Select Case Col
				Case .Columns("아침식이").Index, .Columns("아침보호자").Index
					chgCol = .Columns("아침식이").Index : Gubun = 1
				Case .Columns("점심식이").Index, .Columns("점심보호자").Index
					chgCol = .Columns("점심식이").Index : Gubun = 2
				Case .Columns("저녁식이").Index, .Columns("저녁보호자").Index
					chgCol = .Columns("저녁식이").Index : Gubun = 3
				Case .Columns("기타식이").Index, .Columns("기타보호자").Index
					chgCol = .Columns("기타식이").Index : Gubun = 4
				Case Else
					Exit Sub
			End Select
		End With

		blR = spreadToType(Row, chgCol)

		' blAuto 0 means the row gave no record key, and Chk "1" marks a meal set from the meal
		' list; both leave the row untouched.
		If blR.blAuto = 0 Then Exit Sub
		If Trim(blR.Chk) = "1" Then Exit Sub      '베식명단에서 지정된 식이는 취소 못함.

		'식이취소 bGubunTrue = True 인 경우 보호자식이 취소 - False 면 본식이 취소
		'영양사 중식 처리후 취소할때 취소처리 문제로 수정
		If bGubunTrue Then
			' Cancelling the guardian part clears only the guardian fields, unless the own diet is
			' already empty; then the whole meal is cancelled with Cancel "1" and the user is
			' recorded. The own-diet branch below mirrors this, for example an own-diet cancel
			' with an empty bGubun sets Cancel "1".
			blR.bGubun = "" : blR.bName = "" : blR.Cancel = 0
			If Trim(blR.Gubun) = "" Then
				blR.Name = "" : blR.Calory = "" : blR.Memo = "" : blR.Cancel = "1" : blR.caUser = mUsrR.ID
			End If
		Else
			blR.Gubun = "" : blR.Name = "" : blR.Calory = "" : blR.Cancel = 0
			If Trim(blR.bGubun) = "" Then
				blR.bName = "" : blR.Memo = "" : blR.Cancel = "1" : blR.caUser = mUsrR.ID
			End If
		End If

		' The anonymous type's property names, taken from the fields, become the @Gubun, @Name and
		' other parameters in the UPDATE text.
		Dim sParam = New With {blR.Gubun, blR.Name, blR.bGubun, blR.bName, blR.Calory, blR.Cancel, blR.caUser, blR.Memo}

		If Gubun = 1 Then
			Dim sQuery As String = ""

			sQuery += vbLf & "UPDATE besiklist SET "
			sQuery += vbLf & "      bl_b_gubun = @Gubun"
			sQuery += vbLf & "    , bl_b_name = @Name"
			sQuery += vbLf & "    , bl_b_bgubun = @bGubun"
			sQuery += vbLf & "    , bl_b_bname = @bName"
			sQuery += vbLf & "    , bl_b_calory = @Calory"
			sQuery += vbLf & "    , bl_b_cancel = @Cancel"
			' The cancelling user and a yyyyMMddHHmmss timestamp from the database clock are
			' written only when the whole meal is cancelled.
			If Trim(blR.Cancel) = "1" Then
				sQuery += vbLf & "    , bl_b_causer = @caUser"
				sQuery += vbLf & "    , bl_b_cadate = DATE_FORMAT(now(),'%Y%m%d%H%i%s')"
			End If
			sQuery += vbLf & "    , bl_b_memo = @Memo "
			sQuery += vbLf & "WHERE bl_auto = " & blR.blAuto & " "
			DpExecute(myCon, sQuery, sParam, "cs2002")
			CsLog.Save(WSREC.DBDir, "besiklist", SaveLogKind.Update, mUsrR.ID, $"AND bl_auto = {blR.blAuto}")
		ElseIf Gubun = 2 Then
			Dim sQuery As String = ""

			sQuery += vbLf & "UPDATE besiklist SET "
			sQuery += vbLf & "      bl_l_gubun = @Gubun"
			sQuery += vbLf & "    , bl_l_name = @Name"
			sQuery += vbLf & "    , bl_l_bgubun = @bGubun"
			sQuery += vbLf & "    , bl_l_bname = @bName"
			sQuery += vbLf & "    , bl_l_calory = @Calory"
			sQuery += vbLf & "    , bl_l_cancel = @Cancel"
			If Trim(blR.Cancel) = "1" Then
				sQuery += vbLf & "    , bl_l_causer = @caUser"
				sQuery += vbLf & "    , bl_l_cadate = DATE_FORMAT(now(),'%Y%m%d%H%i%s')"
			End If
			sQuery += vbLf & "    , bl_l_memo = @Memo "
			sQuery += vbLf & "WHERE bl_auto = " & blR.blAuto & " "
			DpExecute(myCon, sQuery, sParam, "cs2002")
			CsLog.Save(WSREC.DBDir, "besiklist", SaveLogKind.Update, mUsrR.ID, $"AND bl_auto = {blR.blAuto}")
		ElseIf Gubun = 3 Then
			Dim sQuery As String = ""

			sQuery += vbLf & "UPDATE besiklist SET "
			sQuery += vbLf & "      bl_d_gubun = @Gubun"
			sQuery += vbLf & "    , bl_d_name = @Name"
			sQuery += vbLf & "    , bl_d_bgubun = @bGubun"
			sQuery += vbLf & "    , bl_d_bname = @bName"
			sQuery += vbLf & "    , bl_d_calory = @Calory"
			sQuery += vbLf & "    , bl_d_cancel = @Cancel"
			If Trim(blR.Cancel) = "1" Then
				sQuery += vbLf & "    , bl_d_causer = @caUser"
				sQuery += vbLf & "    , bl_d_cadate = DATE_FORMAT(now(),'%Y%m%d%H%i%s')"
			End If
			sQuery += vbLf & "    , bl_d_memo = @Memo "
			sQuery += vbLf & "WHERE bl_auto = " & blR.blAuto & " "
			DpExecute(myCon, sQuery, sParam, "cs2002")
			CsLog.Save(WSREC.DBDir, "besiklist", SaveLogKind.Update, mUsrR.ID, $"AND bl_auto = {blR.blAuto}")
		ElseIf Gubun = 4 Then
			Dim sQuery As String = ""

			sQuery += vbLf & "UPDATE besiklist SET "
			sQuery += vbLf & "      bl_k_gubun = @Gubun"
			sQuery += vbLf & "    , bl_k_name = @Name"
			sQuery += vbLf & "    , bl_k_bgubun = @bGubun"
			sQuery += vbLf & "    , bl_k_bname = @bName"
			sQuery += vbLf & "    , bl_k_calory = @Calory"
			sQuery += vbLf & "    , bl_k_cancel = @Cancel"
			If Trim(blR.Cancel) = "1" Then
				sQuery += vbLf & "    , bl_k_causer = @caUser"
				sQuery += vbLf & "    , bl_k_cadate = DATE_FORMAT(now(),'%Y%m%d%H%i%s')"
			End If
			sQuery += vbLf & "    , bl_k_memo = @Memo "
			sQuery += vbLf & "WHERE bl_auto = " & blR.blAuto & " "
			DpExecute(myCon, sQuery, sParam, "cs2002")
			CsLog.Save(WSREC.DBDir, "besiklist", SaveLogKind.Update, mUsrR.ID, $"AND bl_auto = {blR.blAuto}")

		End If
		' Reached for each of Gubun 1 to 4, since any other column has already exited, so every
		' completed cancel raises a certification request keyed by blAuto.
		clsCert.RequestE(mUsrR, SaveLogKind.Cert, RequestKind.BesikDayFoodCancel, New Cert.RequestKey(blR.blAuto), Nothing, Nothing)

	End Sub

	Private Function spreadToType(Row As Integer, Col As Integer) As blRecord
		' If column 0's Tag is not a BesikRecord, a fresh empty BesikRecord is read instead.
		Dim getBS As New BesikRecord
		spreadToType = New blRecord
		blRecordOneClear(spreadToType)

		If TypeOf (sprList.Sheets(0).Cells(Row, 0).Tag) Is BesikRecord Then
			getBS = sprList.Sheets(0).Cells(Row, 0).Tag
		End If

		spreadToType.blAuto = 0
		' The key is read from the blAuto column only when the 차트번호 cell is numeric; otherwise it
		' stays 0, which OneFoodCancel treats as no record.
		If IsNumeric(sprList.Sheets(0).Cells(Row, sprList.Sheets(0).Columns("차트번호").Index).Value) Then
			spreadToType.blAuto = CDec(sprList.Sheets(0).Cells(Row, sprList.Sheets(0).Columns("blAuto").Index).Value)
		End If

		With sprList.Sheets(0)
			' Col must be a 식이 column, as OneFoodCancel passes. Any other value leaves the meal
			' fields as blRecordOneClear set them.
			Select Case Col
				Case .Columns("아침식이").Index
					spreadToType.Gubun = getBS.Breakfast.Gubun
					spreadToType.Name = getBS.Breakfast.Name
					spreadToType.inUser = getBS.Breakfast.inUser
					spreadToType.bGubun = getBS.Breakfast.BGubun
					spreadToType.bName = getBS.Breakfast.BName
					spreadToType.Calory = getBS.Breakfast.Calory
					spreadToType.Memo = getBS.Breakfast.Memo
					spreadToType.Cancel = getBS.Breakfast.Cancel
					spreadToType.Chk = getBS.Breakfast.Chk
				Case .Columns("점심식이").Index
					spreadToType.Gubun = getBS.Lunch.Gubun
					spreadToType.Name = getBS.Lunch.Name
					spreadToType.inUser = getBS.Lunch.inUser
					spreadToType.bGubun = getBS.Lunch.BGubun
					spreadToType.bName = getBS.Lunch.BName
					spreadToType.Calory = getBS.Lunch.Calory
					spreadToType.Memo = getBS.Lunch.Memo
					spreadToType.Cancel = getBS.Lunch.Cancel
					spreadToType.Chk = getBS.Lunch.Chk
				Case .Columns("저녁식이").Index
					spreadToType.Gubun = getBS.Dinner.Gubun
					spreadToType.Name = getBS.Dinner.Name
					spreadToType.inUser = getBS.Dinner.inUser
					spreadToType.bGubun = getBS.Dinner.BGubun
					spreadToType.bName = getBS.Dinner.BName
					spreadToType.Calory = getBS.Dinner.Calory
					spreadToType.Memo = getBS.Dinner.Memo
					spreadToType.Cancel = getBS.Dinner.Cancel
					spreadToType.Chk = getBS.Dinner.Chk
				Case .Columns("기타식이").Index
					spreadToType.Gubun = getBS.Etc.Gubun
					spreadToType.Name = getBS.Etc.Name
					spreadToType.inUser = getBS.Etc.inUser
					spreadToType.bGubun = getBS.Etc.BGubun
					spreadToType.bName = getBS.Etc.BName
					spreadToType.Calory = getBS.Etc.Calory
					spreadToType.Memo = getBS.Etc.Memo
					spreadToType.Cancel = getBS.Etc.Cancel
					spreadToType.Chk = getBS.Etc.Chk
			End Select
		End With

		' Chk and Cancel are reduced to exactly "1" or "0", so callers can compare against "1"
		' without trimming variants.
		If Trim(spreadToType.Chk) <> "1" Then
			spreadToType.Chk = "0"
		End If

		If Trim(spreadToType.Cancel) <> "1" Then
			spreadToType.Cancel = "0"
		End If

	End Function

	Private Function GetDataTable_BesikCode(Optional Yuhyung As String = Nothing, Optional sGubun As String = Nothing) As DataTable
		Dim sYmd As String = Format(DateInput.Value, "yyyyMMdd")

		Dim sQuery As String = ""

		' Joins header rows (bc_index '0') to detail rows (bc_index '1') of the same bc_gubun,
		' both valid on DateInput's date. bccode is gubun, then '1' or '0' for the header's
		' bc_secode, then the detail secode: gubun '03', header secode '1' and detail '12' give
		' "03112".
		sQuery = " SELECT CONCAT(a.bc_gubun, IF(a.bc_secode = '1', '1', '0'), b.bc_secode) bccode, a.bc_yuhyung yuhyung, a.bc_gubun gubun, IF(a.bc_secode = '1', '1', '0') bselect, b.bc_secode secode, b.bc_semyung semyung FROM besikcode a "
		sQuery += " INNER JOIN besikcode b "
		sQuery += " ON a.bc_gubun = b.bc_gubun "
		sQuery += " AND a.bc_yanghan = '" + YangHanCode + "' "
		sQuery += " AND a.bc_index = '0' "
		sQuery += " AND b.bc_index = '1' "
		sQuery += " AND '" & sYmd & "' BETWEEN a.bc_startymd AND a.bc_endymd "
		sQuery += " AND '" & sYmd & "' BETWEEN b.bc_startymd AND b.bc_endymd "
		' sGubun is only looked at when Yuhyung is given; "07" keeps that gubun alone and anything
		' else excludes it. An empty Yuhyung compares equal to Nothing and adds no filter.
		If Yuhyung <> Nothing Then
			sQuery += " AND a.bc_yuhyung = '" & Yuhyung & "' "
			If Trim(sGubun) = "07" Then
				sQuery += " AND a.bc_gubun = '07' "
			Else
				sQuery += " AND a.bc_gubun <> '07' "
			End If
		End If
		sQuery += " GROUP BY a.bc_yuhyung, bccode"
		Return My_SELECT(myCon, sQuery, WSREC.DBDir)
	End Function

	Sub MComboBox_Calory()                      '칼로리 콤보
		Dim i As Integer
		' Indices 0 to 29 hold 100 to 3000 in steps of 100. The cell type is editable, so other
		' values can be typed, and one instance is shared by all four calorie columns.
		Dim mitem(30) As String

		For i = 1 To 30
			mitem(i - 1) = i * 100
		Next

		Dim caloryCellType As CellType.ComboBoxCellType = New ComboBoxCellType
		caloryCellType.Editable = True
		caloryCellType.Items = mitem
		sprList.Sheets(0).Columns("아침칼로리").CellType = caloryCellType
		sprList.Sheets(0).Columns("점심칼로리").CellType = caloryCellType
		sprList.Sheets(0).Columns("저녁칼로리").CellType = caloryCellType
		sprList.Sheets(0).Columns("기타칼로리").CellType = caloryCellType
	End Sub
End Class
