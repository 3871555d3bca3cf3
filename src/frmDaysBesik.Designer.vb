Partial Class frmDaysBesik
    Inherits DevExpress.XtraEditors.XtraForm

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '이 프로시저는 Windows Form 디자이너를 사용하여 수정할 수 있습니다.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim EnhancedFocusIndicatorRenderer1 As FarPoint.Win.Spread.EnhancedFocusIndicatorRenderer = New FarPoint.Win.Spread.EnhancedFocusIndicatorRenderer()
        Dim EnhancedScrollBarRenderer1 As FarPoint.Win.Spread.EnhancedScrollBarRenderer = New FarPoint.Win.Spread.EnhancedScrollBarRenderer()
        Dim EnhancedScrollBarRenderer2 As FarPoint.Win.Spread.EnhancedScrollBarRenderer = New FarPoint.Win.Spread.EnhancedScrollBarRenderer()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDaysBesik))
        Me.chkShowCode = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbDong = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.cmbJinchal = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.chkPrevDay = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cmbYear = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cmbSaup = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.cmbStation = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.DateInput = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.sprList = New FarPoint.Win.Spread.FpSpread()
        Me.sprList_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.POP_MENU = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_pFoodMemoAdd = New DevComponents.DotNetBar.ButtonItem()
        Me.pop_MenuCode = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_pFoodCancel = New DevComponents.DotNetBar.ButtonItem()
        Me.iiFontSize = New DevComponents.Editors.IntegerInput()
        Me.btn화면초기화 = New DevComponents.DotNetBar.ButtonX()
        Me.btn화면저장 = New DevComponents.DotNetBar.ButtonX()
        Me.flySetting = New DevComponents.DotNetBar.Controls.Flyout(Me.components)
        Me.btnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.StackPanel1 = New DevExpress.Utils.Layout.StackPanel()
        Me.btnSetting = New DevExpress.XtraEditors.SimpleButton()
        Me.btnBase = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrint = New DevExpress.XtraEditors.DropDownButton()
        Me.popPrint = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bBtn아침출력 = New DevExpress.XtraBars.BarButtonItem()
        Me.bBtn점심출력 = New DevExpress.XtraBars.BarButtonItem()
        Me.bBtn저녁출력 = New DevExpress.XtraBars.BarButtonItem()
        Me.bBtn기타출력 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.flypnlSetting = New DevExpress.Utils.FlyoutPanel()
        Me.FlyoutPanelControl1 = New DevExpress.Utils.FlyoutPanelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.chkShowCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprList_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iiFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.StackPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StackPanel1.SuspendLayout()
        CType(Me.popPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flypnlSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flypnlSetting.SuspendLayout()
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkShowCode
        '
        Me.chkShowCode.Location = New System.Drawing.Point(672, 29)
        Me.chkShowCode.Name = "chkShowCode"
        Me.chkShowCode.Properties.Appearance.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.chkShowCode.Properties.Appearance.Options.UseFont = True
        Me.chkShowCode.Properties.Caption = "코드보기"
        Me.chkShowCode.Size = New System.Drawing.Size(75, 19)
        Me.chkShowCode.TabIndex = 114
        '
        'cmbDong
        '
        Me.cmbDong.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDong.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDong.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDong.DropDownHeight = 150
        Me.cmbDong.DropDownWidth = 150
        Me.cmbDong.FormattingEnabled = True
        Me.cmbDong.IntegralHeight = False
        Me.cmbDong.ItemHeight = 16
        Me.cmbDong.Items.AddRange(New Object() {Me.ComboItem5, Me.ComboItem6})
        Me.cmbDong.Location = New System.Drawing.Point(170, 22)
        Me.cmbDong.Name = "cmbDong"
        Me.cmbDong.Size = New System.Drawing.Size(121, 22)
        Me.cmbDong.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cmbDong.TabIndex = 94
        '
        'ComboItem5
        '
        Me.ComboItem5.Text = "ComboItem1"
        '
        'ComboItem6
        '
        Me.ComboItem6.Text = "ComboItem2"
        '
        'cmbJinchal
        '
        Me.cmbJinchal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbJinchal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbJinchal.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbJinchal.DropDownHeight = 150
        Me.cmbJinchal.DropDownWidth = 150
        Me.cmbJinchal.FormattingEnabled = True
        Me.cmbJinchal.IntegralHeight = False
        Me.cmbJinchal.ItemHeight = 16
        Me.cmbJinchal.Items.AddRange(New Object() {Me.ComboItem3, Me.ComboItem4})
        Me.cmbJinchal.Location = New System.Drawing.Point(184, 0)
        Me.cmbJinchal.Name = "cmbJinchal"
        Me.cmbJinchal.Size = New System.Drawing.Size(107, 22)
        Me.cmbJinchal.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cmbJinchal.TabIndex = 92
        '
        'ComboItem3
        '
        Me.ComboItem3.Text = "ComboItem1"
        '
        'ComboItem4
        '
        Me.ComboItem4.Text = "ComboItem2"
        '
        'LabelX3
        '
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.FontBold = True
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(138, 2)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(44, 18)
        Me.LabelX3.SymbolSize = 10.0!
        Me.LabelX3.TabIndex = 91
        Me.LabelX3.Text = "진료실"
        '
        'chkPrevDay
        '
        Me.chkPrevDay.AutoSize = True
        '
        '
        '
        Me.chkPrevDay.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkPrevDay.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.chkPrevDay.Location = New System.Drawing.Point(672, 1)
        Me.chkPrevDay.Name = "chkPrevDay"
        Me.chkPrevDay.Size = New System.Drawing.Size(105, 32)
        Me.chkPrevDay.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkPrevDay.TabIndex = 89
        Me.chkPrevDay.Text = "전체취소 시" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "이전항목 보기"
        '
        'cmbYear
        '
        Me.cmbYear.DisplayMember = "Text"
        Me.cmbYear.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYear.Font = New System.Drawing.Font("굴림", 10.0!)
        Me.cmbYear.FormattingEnabled = True
        Me.cmbYear.ItemHeight = 18
        Me.cmbYear.Location = New System.Drawing.Point(354, 10)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(77, 24)
        Me.cmbYear.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cmbYear.TabIndex = 0
        Me.cmbYear.TabStop = False
        '
        'cmbSaup
        '
        Me.cmbSaup.DisplayMember = "Text"
        Me.cmbSaup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSaup.FormattingEnabled = True
        Me.cmbSaup.ItemHeight = 16
        Me.cmbSaup.Location = New System.Drawing.Point(50, 0)
        Me.cmbSaup.Name = "cmbSaup"
        Me.cmbSaup.Size = New System.Drawing.Size(88, 22)
        Me.cmbSaup.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cmbSaup.TabIndex = 87
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.FontBold = True
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(2, 2)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(44, 18)
        Me.LabelX2.SymbolSize = 10.0!
        Me.LabelX2.TabIndex = 88
        Me.LabelX2.Text = "사업자"
        '
        'cmbStation
        '
        Me.cmbStation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbStation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbStation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbStation.DropDownHeight = 150
        Me.cmbStation.DropDownWidth = 150
        Me.cmbStation.FormattingEnabled = True
        Me.cmbStation.IntegralHeight = False
        Me.cmbStation.ItemHeight = 16
        Me.cmbStation.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.cmbStation.Location = New System.Drawing.Point(50, 22)
        Me.cmbStation.Name = "cmbStation"
        Me.cmbStation.Size = New System.Drawing.Size(121, 22)
        Me.cmbStation.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cmbStation.TabIndex = 77
        '
        'ComboItem1
        '
        Me.ComboItem1.Text = "ComboItem1"
        '
        'ComboItem2
        '
        Me.ComboItem2.Text = "ComboItem2"
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.FontBold = True
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(17, 24)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(31, 18)
        Me.LabelX1.SymbolSize = 10.0!
        Me.LabelX1.TabIndex = 72
        Me.LabelX1.Text = "병동"
        '
        'DateInput
        '
        '
        '
        '
        Me.DateInput.AllowEmptyState = False
        Me.DateInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.DateInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateInput.ButtonCustom.Text = "Tomorrow"
        Me.DateInput.ButtonCustom.Visible = True
        Me.DateInput.ButtonCustom2.Text = "Today"
        Me.DateInput.ButtonCustom2.Visible = True
        '
        '
        '
        Me.DateInput.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.DateInput.ButtonDropDown.Visible = True
        Me.DateInput.CustomFormat = "MM월 dd일"
        Me.DateInput.Font = New System.Drawing.Font("굴림", 10.0!)
        Me.DateInput.Format = DevComponents.Editors.eDateTimePickerFormat.Custom
        Me.DateInput.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Center
        Me.DateInput.IsPopupCalendarOpen = False
        Me.DateInput.Location = New System.Drawing.Point(432, 10)
        '
        '
        '
        Me.DateInput.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateInput.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.DateInput.MonthCalendar.ClearButtonVisible = True
        Me.DateInput.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.DateInput.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.DateInput.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.DateInput.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DateInput.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.DateInput.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.DateInput.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateInput.MonthCalendar.DisplayMonth = New Date(2017, 8, 1, 0, 0, 0, 0)
        Me.DateInput.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.DateInput.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.DateInput.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.DateInput.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateInput.MonthCalendar.TodayButtonVisible = True
        Me.DateInput.Name = "dt_sYmd"
        Me.DateInput.Size = New System.Drawing.Size(234, 23)
        Me.DateInput.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.DateInput.TabIndex = 1
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.FontBold = True
        Me.LabelX5.ForeColor = System.Drawing.Color.Black
        Me.LabelX5.Location = New System.Drawing.Point(297, 13)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(56, 18)
        Me.LabelX5.SymbolSize = 10.0!
        Me.LabelX5.TabIndex = 60
        Me.LabelX5.Text = "입력일자"
        '
        'sprList
        '
        Me.sprList.AccessibleDescription = "sprList, Sheet1, Row 0, Column 0, "
        Me.sprList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sprList.ButtonDrawMode = FarPoint.Win.Spread.ButtonDrawModes.CurrentCell
        Me.sprList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprList.FocusRenderer = EnhancedFocusIndicatorRenderer1
        Me.sprList.Font = New System.Drawing.Font("굴림", 10.0!)
        Me.sprList.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprList.HorizontalScrollBar.Name = ""
        Me.sprList.HorizontalScrollBar.Renderer = EnhancedScrollBarRenderer1
        Me.sprList.Location = New System.Drawing.Point(0, 47)
        Me.sprList.Name = "sprList"
        Me.sprList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprList_Sheet1})
        Me.sprList.Size = New System.Drawing.Size(1274, 877)
        Me.sprList.Skin = FarPoint.Win.Spread.DefaultSpreadSkins.Office2007
        Me.sprList.TabIndex = 102
        Me.sprList.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprList.VerticalScrollBar.Name = ""
        Me.sprList.VerticalScrollBar.Renderer = EnhancedScrollBarRenderer2
        Me.sprList.SetViewportLeftColumn(0, 0, 7)
        Me.sprList.SetActiveViewport(0, 0, -1)
        '
        'sprList_Sheet1
        '
        Me.sprList_Sheet1.Reset()
        Me.sprList_Sheet1.SheetName = "Sheet1"
        Me.sprList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprList_Sheet1.ColumnCount = 40
        Me.sprList_Sheet1.ColumnHeader.RowCount = 2
        Me.sprList_Sheet1.RowCount = 50
        Me.sprList_Sheet1.ActiveSkin = FarPoint.Win.Spread.DefaultSkins.Default
        Me.sprList_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.ColumnFooter.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprList_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.sprList_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnFooterEnhanced"
        Me.sprList_Sheet1.ColumnFooter.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprList_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.ColumnFooterSheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprList_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.sprList_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerEnhanced"
        Me.sprList_Sheet1.ColumnFooterSheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprList_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "병실"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "차트번호"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "수진자"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "유형"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 4).RowSpan = 2
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "성"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 5).RowSpan = 2
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "나이"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 2
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "총칼로리"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 7).ColumnSpan = 7
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "아침"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 15).ColumnSpan = 7
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "점심"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 23).ColumnSpan = 7
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "저녁"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 31).ColumnSpan = 7
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 31).Value = "기타"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 39).RowSpan = 2
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(0, 39).Value = "blAuto"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "식이"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "코드"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "처리자"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "보호자"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "코드"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "칼로리"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "메모"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "C"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 15).Value = "식이"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 16).Value = "코드"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 17).Value = "처리자"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 18).Value = "보호자"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 19).Value = "코드"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 20).Value = "칼로리"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 21).Value = "메모"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 22).Value = "C"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 23).Value = "식이"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 24).Value = "코드"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 25).Value = "처리자"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 26).Value = "보호자"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 27).Value = "코드"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 28).Value = "칼로리"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 29).Value = "메모"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 30).Value = "C"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 31).Value = "식이"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 32).Value = "코드"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 33).Value = "처리자"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 34).Value = "보호자"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 35).Value = "코드"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 36).Value = "칼로리"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 37).Value = "메모"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 38).Value = "C"
        Me.sprList_Sheet1.ColumnHeader.Cells.Get(1, 39).Value = "bl_auto"
        Me.sprList_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.ColumnHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprList_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.sprList_Sheet1.ColumnHeader.DefaultStyle.Parent = "ColumnHeaderEnhanced"
        Me.sprList_Sheet1.ColumnHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprList_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(0).Tag = "병실"
        Me.sprList_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(0).Width = 90.0!
        Me.sprList_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(1).Tag = "차트번호"
        Me.sprList_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(2).Tag = "수진자"
        Me.sprList_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(3).Tag = "유형"
        Me.sprList_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(3).Width = 45.0!
        Me.sprList_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(4).Tag = "성"
        Me.sprList_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(4).Width = 30.0!
        Me.sprList_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(5).Tag = "나이"
        Me.sprList_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(5).Width = 34.0!
        Me.sprList_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(6).Tag = "총칼로리"
        Me.sprList_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(6).Width = 65.0!
        Me.sprList_Sheet1.Columns.Get(7).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(7).Label = "식이"
        Me.sprList_Sheet1.Columns.Get(7).Tag = "아침식이"
        Me.sprList_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(7).Width = 65.0!
        Me.sprList_Sheet1.Columns.Get(8).CellType = TextCellType1
        Me.sprList_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(8).Label = "코드"
        Me.sprList_Sheet1.Columns.Get(8).Locked = True
        Me.sprList_Sheet1.Columns.Get(8).Tag = "아침식이코드"
        Me.sprList_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(9).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(9).Label = "처리자"
        Me.sprList_Sheet1.Columns.Get(9).Tag = "아침처리자"
        Me.sprList_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(9).Width = 50.0!
        Me.sprList_Sheet1.Columns.Get(10).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(10).Label = "보호자"
        Me.sprList_Sheet1.Columns.Get(10).Tag = "아침보호자"
        Me.sprList_Sheet1.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(10).Width = 75.0!
        Me.sprList_Sheet1.Columns.Get(11).CellType = TextCellType2
        Me.sprList_Sheet1.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(11).Label = "코드"
        Me.sprList_Sheet1.Columns.Get(11).Locked = True
        Me.sprList_Sheet1.Columns.Get(11).Tag = "아침보호자코드"
        Me.sprList_Sheet1.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(12).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(12).Label = "칼로리"
        Me.sprList_Sheet1.Columns.Get(12).Tag = "아침칼로리"
        Me.sprList_Sheet1.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(13).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(13).Label = "메모"
        Me.sprList_Sheet1.Columns.Get(13).Tag = "아침메모"
        Me.sprList_Sheet1.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(13).Width = 150.0!
        Me.sprList_Sheet1.Columns.Get(14).Label = "C"
        Me.sprList_Sheet1.Columns.Get(14).Tag = "아침C"
        Me.sprList_Sheet1.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(14).Width = 26.0!
        Me.sprList_Sheet1.Columns.Get(15).BackColor = System.Drawing.Color.FromArgb(226, 238, 210)
        Me.sprList_Sheet1.Columns.Get(15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(15).Label = "식이"
        Me.sprList_Sheet1.Columns.Get(15).Tag = "점심식이"
        Me.sprList_Sheet1.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(15).Width = 65.0!
        Me.sprList_Sheet1.Columns.Get(16).CellType = TextCellType3
        Me.sprList_Sheet1.Columns.Get(16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(16).Label = "코드"
        Me.sprList_Sheet1.Columns.Get(16).Locked = True
        Me.sprList_Sheet1.Columns.Get(16).Tag = "점심식이코드"
        Me.sprList_Sheet1.Columns.Get(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(17).BackColor = System.Drawing.Color.FromArgb(226, 238, 210)
        Me.sprList_Sheet1.Columns.Get(17).Label = "처리자"
        Me.sprList_Sheet1.Columns.Get(17).Tag = "점심처리자"
        Me.sprList_Sheet1.Columns.Get(17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(17).Width = 50.0!
        Me.sprList_Sheet1.Columns.Get(18).BackColor = System.Drawing.Color.FromArgb(226, 238, 210)
        Me.sprList_Sheet1.Columns.Get(18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(18).Label = "보호자"
        Me.sprList_Sheet1.Columns.Get(18).Tag = "점심보호자"
        Me.sprList_Sheet1.Columns.Get(18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(18).Width = 75.0!
        Me.sprList_Sheet1.Columns.Get(19).CellType = TextCellType4
        Me.sprList_Sheet1.Columns.Get(19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(19).Label = "코드"
        Me.sprList_Sheet1.Columns.Get(19).Locked = True
        Me.sprList_Sheet1.Columns.Get(19).Tag = "점심보호자코드"
        Me.sprList_Sheet1.Columns.Get(19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(20).BackColor = System.Drawing.Color.FromArgb(226, 238, 210)
        Me.sprList_Sheet1.Columns.Get(20).Label = "칼로리"
        Me.sprList_Sheet1.Columns.Get(20).Tag = "점심칼로리"
        Me.sprList_Sheet1.Columns.Get(20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(21).BackColor = System.Drawing.Color.FromArgb(226, 238, 210)
        Me.sprList_Sheet1.Columns.Get(21).Label = "메모"
        Me.sprList_Sheet1.Columns.Get(21).Tag = "점심메모"
        Me.sprList_Sheet1.Columns.Get(21).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(21).Width = 150.0!
        Me.sprList_Sheet1.Columns.Get(22).Label = "C"
        Me.sprList_Sheet1.Columns.Get(22).Tag = "점심C"
        Me.sprList_Sheet1.Columns.Get(22).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(22).Width = 24.0!
        Me.sprList_Sheet1.Columns.Get(23).BackColor = System.Drawing.Color.FromArgb(210, 222, 243)
        Me.sprList_Sheet1.Columns.Get(23).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(23).Label = "식이"
        Me.sprList_Sheet1.Columns.Get(23).Tag = "저녁식이"
        Me.sprList_Sheet1.Columns.Get(23).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(23).Width = 65.0!
        Me.sprList_Sheet1.Columns.Get(24).CellType = TextCellType5
        Me.sprList_Sheet1.Columns.Get(24).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(24).Label = "코드"
        Me.sprList_Sheet1.Columns.Get(24).Locked = True
        Me.sprList_Sheet1.Columns.Get(24).Tag = "저녁식이코드"
        Me.sprList_Sheet1.Columns.Get(24).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(25).BackColor = System.Drawing.Color.FromArgb(210, 222, 243)
        Me.sprList_Sheet1.Columns.Get(25).Label = "처리자"
        Me.sprList_Sheet1.Columns.Get(25).Tag = "저녁처리자"
        Me.sprList_Sheet1.Columns.Get(25).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(25).Width = 50.0!
        Me.sprList_Sheet1.Columns.Get(26).BackColor = System.Drawing.Color.FromArgb(210, 222, 243)
        Me.sprList_Sheet1.Columns.Get(26).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(26).Label = "보호자"
        Me.sprList_Sheet1.Columns.Get(26).Tag = "저녁보호자"
        Me.sprList_Sheet1.Columns.Get(26).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(26).Width = 75.0!
        Me.sprList_Sheet1.Columns.Get(27).CellType = TextCellType6
        Me.sprList_Sheet1.Columns.Get(27).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(27).Label = "코드"
        Me.sprList_Sheet1.Columns.Get(27).Locked = True
        Me.sprList_Sheet1.Columns.Get(27).Tag = "저녁보호자코드"
        Me.sprList_Sheet1.Columns.Get(27).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(28).BackColor = System.Drawing.Color.FromArgb(210, 222, 243)
        Me.sprList_Sheet1.Columns.Get(28).Label = "칼로리"
        Me.sprList_Sheet1.Columns.Get(28).Tag = "저녁칼로리"
        Me.sprList_Sheet1.Columns.Get(28).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(29).BackColor = System.Drawing.Color.FromArgb(210, 222, 243)
        Me.sprList_Sheet1.Columns.Get(29).Label = "메모"
        Me.sprList_Sheet1.Columns.Get(29).Tag = "저녁메모"
        Me.sprList_Sheet1.Columns.Get(29).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(29).Width = 150.0!
        Me.sprList_Sheet1.Columns.Get(30).Label = "C"
        Me.sprList_Sheet1.Columns.Get(30).Tag = "저녁C"
        Me.sprList_Sheet1.Columns.Get(30).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(30).Width = 21.0!
        Me.sprList_Sheet1.Columns.Get(31).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(31).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(31).Label = "식이"
        Me.sprList_Sheet1.Columns.Get(31).Tag = "기타식이"
        Me.sprList_Sheet1.Columns.Get(31).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(31).Width = 65.0!
        Me.sprList_Sheet1.Columns.Get(32).CellType = TextCellType7
        Me.sprList_Sheet1.Columns.Get(32).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(32).Label = "코드"
        Me.sprList_Sheet1.Columns.Get(32).Locked = True
        Me.sprList_Sheet1.Columns.Get(32).Tag = "기타식이코드"
        Me.sprList_Sheet1.Columns.Get(32).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(33).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(33).Label = "처리자"
        Me.sprList_Sheet1.Columns.Get(33).Tag = "기타처리자"
        Me.sprList_Sheet1.Columns.Get(33).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(33).Width = 50.0!
        Me.sprList_Sheet1.Columns.Get(34).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(34).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(34).Label = "보호자"
        Me.sprList_Sheet1.Columns.Get(34).Tag = "기타보호자"
        Me.sprList_Sheet1.Columns.Get(34).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(34).Width = 75.0!
        Me.sprList_Sheet1.Columns.Get(35).CellType = TextCellType8
        Me.sprList_Sheet1.Columns.Get(35).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_Sheet1.Columns.Get(35).Label = "코드"
        Me.sprList_Sheet1.Columns.Get(35).Locked = True
        Me.sprList_Sheet1.Columns.Get(35).Tag = "기타보호자코드"
        Me.sprList_Sheet1.Columns.Get(35).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(36).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(36).Label = "칼로리"
        Me.sprList_Sheet1.Columns.Get(36).Tag = "기타칼로리"
        Me.sprList_Sheet1.Columns.Get(36).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(37).BackColor = System.Drawing.Color.FromArgb(252, 230, 212)
        Me.sprList_Sheet1.Columns.Get(37).Label = "메모"
        Me.sprList_Sheet1.Columns.Get(37).Tag = "기타메모"
        Me.sprList_Sheet1.Columns.Get(37).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(37).Width = 150.0!
        Me.sprList_Sheet1.Columns.Get(38).Label = "C"
        Me.sprList_Sheet1.Columns.Get(38).Tag = "기타C"
        Me.sprList_Sheet1.Columns.Get(38).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(38).Width = 25.0!
        Me.sprList_Sheet1.Columns.Get(39).Label = "bl_auto"
        Me.sprList_Sheet1.Columns.Get(39).Tag = "blAuto"
        Me.sprList_Sheet1.Columns.Get(39).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_Sheet1.Columns.Get(39).Width = 0!
        Me.sprList_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.DefaultStyle.Locked = False
        Me.sprList_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprList_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.FilterBar.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprList_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.sprList_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.sprList_Sheet1.FilterBar.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprList_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.FilterBarHeaderStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprList_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.sprList_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.sprList_Sheet1.FilterBarHeaderStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprList_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.FrozenColumnCount = 7
        Me.sprList_Sheet1.GrayAreaBackColor = System.Drawing.Color.White
        Me.sprList_Sheet1.Protect = True
        Me.sprList_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprList_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprList_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.sprList_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderEnhanced"
        Me.sprList_Sheet1.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprList_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_Sheet1.SheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprList_Sheet1.SheetCornerStyle.Locked = False
        Me.sprList_Sheet1.SheetCornerStyle.Parent = "CornerEnhanced"
        Me.sprList_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprList_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.Font = New System.Drawing.Font("맑은 고딕", 9.0!)
        Me.ContextMenuBar1.IsMaximized = False
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.POP_MENU, Me.pop_MenuCode})
        Me.ContextMenuBar1.Location = New System.Drawing.Point(783, 113)
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Size = New System.Drawing.Size(227, 27)
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ContextMenuBar1.TabIndex = 106
        Me.ContextMenuBar1.TabStop = False
        Me.ContextMenuBar1.Text = "ContextMenuBar1"
        '
        'POP_MENU
        '
        Me.POP_MENU.AutoExpandOnClick = True
        Me.POP_MENU.Name = "POP_MENU"
        Me.POP_MENU.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_pFoodMemoAdd})
        Me.POP_MENU.Text = "pop_Menu"
        '
        'btn_pFoodMemoAdd
        '
        Me.btn_pFoodMemoAdd.Name = "btn_pFoodMemoAdd"
        Me.btn_pFoodMemoAdd.Text = "식이참고사항등록"
        '
        'pop_MenuCode
        '
        Me.pop_MenuCode.AutoExpandOnClick = True
        Me.pop_MenuCode.Name = "pop_MenuCode"
        Me.pop_MenuCode.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_pFoodCancel})
        Me.pop_MenuCode.Text = "pop_MenuCode"
        '
        'btn_pFoodCancel
        '
        Me.btn_pFoodCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.btn_pFoodCancel.Name = "btn_pFoodCancel"
        Me.btn_pFoodCancel.Text = "취소"
        '
        'iiFontSize
        '
        '
        '
        '
        Me.iiFontSize.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.iiFontSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.iiFontSize.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.iiFontSize.Location = New System.Drawing.Point(91, 45)
        Me.iiFontSize.MaxValue = 20
        Me.iiFontSize.MinValue = 9
        Me.iiFontSize.Name = "iiFontSize"
        Me.iiFontSize.ShowUpDown = True
        Me.iiFontSize.Size = New System.Drawing.Size(60, 21)
        Me.iiFontSize.TabIndex = 4
        Me.iiFontSize.Value = 9
        '
        'btn화면초기화
        '
        Me.btn화면초기화.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn화면초기화.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btn화면초기화.Location = New System.Drawing.Point(153, 12)
        Me.btn화면초기화.Name = "btn화면초기화"
        Me.btn화면초기화.Size = New System.Drawing.Size(60, 27)
        Me.btn화면초기화.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn화면초기화.TabIndex = 2
        Me.btn화면초기화.Text = "초기화"
        '
        'btn화면저장
        '
        Me.btn화면저장.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn화면저장.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btn화면저장.Location = New System.Drawing.Point(91, 12)
        Me.btn화면저장.Name = "btn화면저장"
        Me.btn화면저장.Size = New System.Drawing.Size(60, 27)
        Me.btn화면저장.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn화면저장.TabIndex = 1
        Me.btn화면저장.Text = "저장"
        '
        'flySetting
        '
        Me.flySetting.DisplayMode = DevComponents.DotNetBar.Controls.eFlyoutDisplayMode.MouseClick
        Me.flySetting.DropShadow = False
        Me.flySetting.Parent = Me
        Me.flySetting.PointerSide = DevComponents.DotNetBar.Controls.ePointerSide.Top
        '
        'btnExit
        '
        Me.btnExit.Appearance.Options.UseFont = True
        Me.btnExit.ImageOptions.Image = CType(resources.GetObject("btnExit.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(399, 4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnExit.Size = New System.Drawing.Size(59, 35)
        Me.btnExit.TabIndex = 114
        Me.btnExit.Text = "종료"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.cmbYear)
        Me.PanelControl1.Controls.Add(Me.chkShowCode)
        Me.PanelControl1.Controls.Add(Me.chkPrevDay)
        Me.PanelControl1.Controls.Add(Me.StackPanel1)
        Me.PanelControl1.Controls.Add(Me.cmbDong)
        Me.PanelControl1.Controls.Add(Me.LabelX2)
        Me.PanelControl1.Controls.Add(Me.cmbJinchal)
        Me.PanelControl1.Controls.Add(Me.LabelX5)
        Me.PanelControl1.Controls.Add(Me.LabelX3)
        Me.PanelControl1.Controls.Add(Me.DateInput)
        Me.PanelControl1.Controls.Add(Me.LabelX1)
        Me.PanelControl1.Controls.Add(Me.cmbStation)
        Me.PanelControl1.Controls.Add(Me.cmbSaup)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1274, 47)
        Me.PanelControl1.TabIndex = 115
        '
        'StackPanel1
        '
        Me.StackPanel1.Controls.Add(Me.btnExit)
        Me.StackPanel1.Controls.Add(Me.btnSetting)
        Me.StackPanel1.Controls.Add(Me.btnBase)
        Me.StackPanel1.Controls.Add(Me.btnPrint)
        Me.StackPanel1.Controls.Add(Me.btnCancel)
        Me.StackPanel1.Controls.Add(Me.btnSave)
        Me.StackPanel1.Controls.Add(Me.btnSearch)
        Me.StackPanel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.StackPanel1.LayoutDirection = DevExpress.Utils.Layout.StackPanelLayoutDirection.RightToLeft
        Me.StackPanel1.Location = New System.Drawing.Point(811, 2)
        Me.StackPanel1.Name = "StackPanel1"
        Me.StackPanel1.Size = New System.Drawing.Size(461, 43)
        Me.StackPanel1.TabIndex = 0
        '
        'btnSetting
        '
        Me.btnSetting.Appearance.Options.UseFont = True
        Me.btnSetting.ImageOptions.Image = CType(resources.GetObject("btnSetting.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSetting.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSetting.Location = New System.Drawing.Point(363, 4)
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnSetting.Size = New System.Drawing.Size(30, 35)
        Me.btnSetting.TabIndex = 115
        '
        'btnBase
        '
        Me.btnBase.Appearance.Options.UseFont = True
        Me.btnBase.ImageOptions.Image = CType(resources.GetObject("btnBase.ImageOptions.Image"), System.Drawing.Image)
        Me.btnBase.Location = New System.Drawing.Point(278, 4)
        Me.btnBase.Name = "btnBase"
        Me.btnBase.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnBase.Size = New System.Drawing.Size(79, 35)
        Me.btnBase.TabIndex = 116
        Me.btnBase.Text = "기초등록"
        '
        'btnPrint
        '
        Me.btnPrint.Appearance.Options.UseFont = True
        Me.btnPrint.DropDownControl = Me.popPrint
        Me.btnPrint.ImageOptions.Image = CType(resources.GetObject("btnPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPrint.Location = New System.Drawing.Point(199, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnPrint.Size = New System.Drawing.Size(73, 35)
        Me.btnPrint.TabIndex = 117
        Me.btnPrint.Text = "출력"
        '
        'popPrint
        '
        Me.popPrint.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bBtn아침출력), New DevExpress.XtraBars.LinkPersistInfo(Me.bBtn점심출력), New DevExpress.XtraBars.LinkPersistInfo(Me.bBtn저녁출력), New DevExpress.XtraBars.LinkPersistInfo(Me.bBtn기타출력)})
        Me.popPrint.Manager = Me.BarManager1
        Me.popPrint.Name = "popPrint"
        '
        'bBtn아침출력
        '
        Me.bBtn아침출력.Caption = "아침출력"
        Me.bBtn아침출력.CategoryGuid = New System.Guid("878e5f3c-2424-4c4f-a2d3-e6c357a6df7c")
        Me.bBtn아침출력.Id = 0
        Me.bBtn아침출력.ItemAppearance.Normal.Options.UseFont = True
        Me.bBtn아침출력.Name = "bBtn아침출력"
        '
        'bBtn점심출력
        '
        Me.bBtn점심출력.Caption = "점심출력"
        Me.bBtn점심출력.CategoryGuid = New System.Guid("878e5f3c-2424-4c4f-a2d3-e6c357a6df7c")
        Me.bBtn점심출력.Id = 1
        Me.bBtn점심출력.ItemAppearance.Normal.Options.UseFont = True
        Me.bBtn점심출력.Name = "bBtn점심출력"
        '
        'bBtn저녁출력
        '
        Me.bBtn저녁출력.Caption = "저녁출력"
        Me.bBtn저녁출력.CategoryGuid = New System.Guid("878e5f3c-2424-4c4f-a2d3-e6c357a6df7c")
        Me.bBtn저녁출력.Id = 2
        Me.bBtn저녁출력.ItemAppearance.Normal.Options.UseFont = True
        Me.bBtn저녁출력.Name = "bBtn저녁출력"
        '
        'bBtn기타출력
        '
        Me.bBtn기타출력.Caption = "기타출력"
        Me.bBtn기타출력.CategoryGuid = New System.Guid("878e5f3c-2424-4c4f-a2d3-e6c357a6df7c")
        Me.bBtn기타출력.Id = 3
        Me.bBtn기타출력.ItemAppearance.Normal.Options.UseFont = True
        Me.bBtn기타출력.Name = "bBtn기타출력"
        '
        'BarManager1
        '
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("출력", New System.Guid("878e5f3c-2424-4c4f-a2d3-e6c357a6df7c"))})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bBtn아침출력, Me.bBtn점심출력, Me.bBtn저녁출력, Me.bBtn기타출력})
        Me.BarManager1.MaxItemId = 4
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1274, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 924)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1274, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 924)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1274, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 924)
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(134, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnCancel.Size = New System.Drawing.Size(59, 35)
        Me.btnCancel.TabIndex = 118
        Me.btnCancel.Text = "취소"
        '
        'btnSave
        '
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.ImageOptions.Image = CType(resources.GetObject("btnSave.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(69, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnSave.Size = New System.Drawing.Size(59, 35)
        Me.btnSave.TabIndex = 119
        Me.btnSave.Text = "저장"
        '
        'btnSearch
        '
        Me.btnSearch.Appearance.Options.UseFont = True
        Me.btnSearch.ImageOptions.Image = CType(resources.GetObject("btnSearch.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSearch.Location = New System.Drawing.Point(4, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnSearch.Size = New System.Drawing.Size(59, 35)
        Me.btnSearch.TabIndex = 120
        Me.btnSearch.Text = "조회"
        '
        'flypnlSetting
        '
        Me.flypnlSetting.Controls.Add(Me.FlyoutPanelControl1)
        Me.flypnlSetting.Location = New System.Drawing.Point(1031, 113)
        Me.flypnlSetting.Name = "flypnlSetting"
        Me.flypnlSetting.OptionsButtonPanel.ButtonPanelContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.flypnlSetting.OwnerControl = Me.btnSetting
        Me.flypnlSetting.Size = New System.Drawing.Size(225, 73)
        Me.flypnlSetting.TabIndex = 116
        '
        'FlyoutPanelControl1
        '
        Me.FlyoutPanelControl1.Controls.Add(Me.iiFontSize)
        Me.FlyoutPanelControl1.Controls.Add(Me.btn화면초기화)
        Me.FlyoutPanelControl1.Controls.Add(Me.LabelControl2)
        Me.FlyoutPanelControl1.Controls.Add(Me.btn화면저장)
        Me.FlyoutPanelControl1.Controls.Add(Me.LabelControl1)
        Me.FlyoutPanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl1.FlyoutPanel = Me.flypnlSetting
        Me.FlyoutPanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl1.Name = "FlyoutPanelControl1"
        Me.FlyoutPanelControl1.Size = New System.Drawing.Size(225, 73)
        Me.FlyoutPanelControl1.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LabelControl2.ImageOptions.SvgImage = CType(resources.GetObject("LabelControl2.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.LabelControl2.ImageOptions.SvgImageSize = New System.Drawing.Size(15, 15)
        Me.LabelControl2.Location = New System.Drawing.Point(5, 45)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(80, 19)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "폰트사이즈"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LabelControl1.ImageOptions.SvgImage = CType(resources.GetObject("LabelControl1.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.LabelControl1.ImageOptions.SvgImageSize = New System.Drawing.Size(15, 15)
        Me.LabelControl1.Location = New System.Drawing.Point(5, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(68, 19)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "화면저장"
        '
        'frmDaysBesik
        '
        Me.ClientSize = New System.Drawing.Size(1274, 924)
        Me.Controls.Add(Me.ContextMenuBar1)
        Me.Controls.Add(Me.flypnlSetting)
        Me.Controls.Add(Me.sprList)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.IconOptions.Icon = CType(resources.GetObject("frmDaysBesik.IconOptions.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(1286, 936)
        Me.Name = "frmDaysBesik"
        Me.Text = "식이일괄등록"
        CType(Me.chkShowCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprList_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iiFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.StackPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StackPanel1.ResumeLayout(False)
        CType(Me.popPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flypnlSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flypnlSetting.ResumeLayout(False)
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanelControl1.ResumeLayout(False)
        Me.FlyoutPanelControl1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
