' Stand-in for FarPoint Spread for WinForms: the FpSpread control. It paints the active sheet as a grid
' (column header rows with spans, row numbers, frozen columns, scroll bars), selects cells and blocks
' with the mouse and keys, edits cells with the cell type's editor, raises the events talreTia handles,
' and "prints" a sheet to a text file.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports CT = FarPoint.Win.Spread.CellType
Imports Gc = GrapeCity.Win.Spread.InputMan.CellType

Namespace FarPoint.Win.Spread

    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        ' CellClick: mouse down of a left or right click on a cell or header. Change: the user committed an
        ' edit that changed a cell. ComboCloseUp: an item was picked in a GcComboBoxCellType cell's list (the
        ' cell already holds its text). SubEditorOpening is never raised.
        Public Event CellClick As EventHandler(Of CellClickEventArgs)
        Public Event Change As EventHandler(Of ChangeEventArgs)
        Public Event ComboCloseUp As EventHandler(Of EditorNotifyEventArgs)
        Public Event SubEditorOpening As EventHandler(Of SubEditorOpeningEventArgs)

        Private Const RowHeaderWidth As Integer = 40
        Private ReadOnly vBar As New VScrollBar With {.Dock = DockStyle.Right}
        Private ReadOnly hBar As New HScrollBar With {.Dock = DockStyle.Bottom}
        Private activeIndex, topRow, leftCol As Integer
        Private syncing, dragging As Boolean
        Private anchorR, anchorC, extR, extC As Integer
        Private editor As Control
        Private edRow, edCol, edIndex As Integer
        Private edOld As String
        Private edPicked As Boolean

        Public Sub New()
            Sheets = New SheetViewCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            TabStop = True
            Controls.Add(vBar)
            Controls.Add(hBar)
            AddHandler vBar.ValueChanged, Sub() If Not syncing Then ScrollTo(vBar.Value, leftCol)
            AddHandler hBar.ValueChanged, Sub() If Not syncing AndAlso ActiveSheet IsNot Nothing Then ScrollTo(topRow, hBar.Value + ActiveSheet.FrozenColumnCount)
        End Sub

        Public ReadOnly Property Sheets As SheetViewCollection
        Public ReadOnly Property HorizontalScrollBar As New SpreadScrollBar
        Public ReadOnly Property VerticalScrollBar As New SpreadScrollBar
        ''' <summary>
        ''' ButtonDrawMode is stored but never read when painting. In FarPoint Spread it decides
        ''' when buttons in cells are drawn, for example always or only for the current cell.
        ''' </summary>
        Public Property ButtonDrawMode As ButtonDrawModes
        ''' <summary>
        ''' FocusRenderer is stored but never used. The active cell always gets the fixed dark
        ''' two-pixel rectangle from OnPaint, whereas in FarPoint Spread the renderer set here draws
        ''' the focus indicator.
        ''' </summary>
        Public Property FocusRenderer As Object
        Public Property Skin As DefaultSpreadSkins
        ''' <summary>
        ''' Only ScrollBarPolicy.Never is acted on. Any other policy, AsNeeded included, keeps the
        ''' bar visible in SyncBars even when every row or column fits. In FarPoint Spread, AsNeeded
        ''' shows a bar only when there is something to scroll.
        ''' </summary>
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
        Public ReadOnly Property LastPrintFile As String
        Public Property BorderStyle As BorderStyle = BorderStyle.FixedSingle

        Public Property ActiveSheet As SheetView
            Get
                Return If(Sheets.Count = 0, Nothing, Sheets(Math.Min(activeIndex, Sheets.Count - 1)))
            End Get
            Set(value As SheetView)
                activeIndex = Math.Max(0, Sheets.IndexOf(value))
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The body is empty, so the viewport's left column never changes; in FarPoint Spread this
        ''' call scrolls the given viewport so that the column is at its left edge.
        ''' </summary>
        Public Sub SetViewportLeftColumn(rowViewport As Integer, columnViewport As Integer, column As Integer)
        End Sub

        ''' <summary>
        ''' The body is empty; in FarPoint Spread this call makes the given viewport the active one.
        ''' This stub keeps no viewports at all.
        ''' </summary>
        Public Sub SetActiveViewport(rowViewport As Integer, columnViewport As Integer, viewport As Integer)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary> Stands in for the printer: writes the page (PrintInfo.Header, orientation, the visible
        ''' columns' header rows and every row's visible cells, tab-separated) to a UTF-8 file in
        ''' %TEMP%/talreTia-print/, whose path goes to LastPrintFile. </summary>
        Public Sub PrintSheet(sheetIndex As Integer)
            ' The index goes straight to the collection and exactly one sheet is written. FarPoint
            ' Spread takes -1 as "print every sheet", and this method has no such case.
            Dim s = Sheets(sheetIndex)
            Dim info = If(s.PrintInfo, New PrintInfo)
            Dim cols = Enumerable.Range(0, s.ColumnCount).Where(Function(c) s.Columns(c).ShownWidth > 0).ToList()
            Dim sb As New StringBuilder
            sb.AppendLine("Header: " & info.Header)
            sb.AppendLine("Orientation: " & info.Orientation.ToString())
            For hr = 0 To s.ColumnHeader.RowCount - 1
                Dim r = hr
                sb.AppendLine(String.Join(vbTab, cols.Select(
                    Function(c)
                        Dim a = s.HeaderAnchor(r, c)
                        ' A spanned header is written once, at its first visible column.
                        If a.Y <> r OrElse cols.First(Function(x) x >= a.X) <> c Then Return ""
                        Return s.HeaderText(a)
                    End Function)))
            Next
            For r = 0 To s.RowCount - 1
                Dim row = r
                sb.AppendLine(String.Join(vbTab, cols.Select(Function(c) s.Cells.Peek(row, c)?.Text)))
            Next
            Dim dir = Path.Combine(Path.GetTempPath(), "talreTia-print")
            Directory.CreateDirectory(dir)
            Dim file = Path.Combine(dir, "print_" & Date.Now.ToString("yyyyMMdd_HHmmss_fff") & ".txt")
            IO.File.WriteAllText(file, sb.ToString(), New UTF8Encoding(False))
            _LastPrintFile = file
            Console.WriteLine("printed to " & file)
        End Sub

        Private Structure ColPos
            Dim Col, X, W As Integer
        End Structure

        Private Function RowH() As Integer
            Return Math.Max(8, CInt(ActiveSheet.Rows.Default.Height))
        End Function

        Private Function DataRect() As Rectangle
            Dim top = ActiveSheet.ColumnHeader.RowCount * RowH()
            Dim w = ClientSize.Width - If(vBar.Visible, vBar.Width, 0)
            Dim h = ClientSize.Height - If(hBar.Visible, hBar.Height, 0)
            Return New Rectangle(RowHeaderWidth, top, Math.Max(0, w - RowHeaderWidth), Math.Max(0, h - top))
        End Function

        Private Function VisRows() As Integer
            Return Math.Max(1, DataRect().Height \ RowH())
        End Function

        ''' <summary> The columns on screen: the frozen ones, then the unfrozen ones from leftCol on. </summary>
        Private Function ColumnsOnScreen() As List(Of ColPos)
            Dim s = ActiveSheet, L As New List(Of ColPos), x = RowHeaderWidth, right = DataRect().Right
            For c = 0 To s.ColumnCount - 1
                If c >= s.FrozenColumnCount AndAlso c < leftCol Then Continue For
                If x >= right Then Exit For
                Dim w = s.Columns(c).ShownWidth
                If w > 0 Then L.Add(New ColPos With {.Col = c, .X = x, .W = w})
                x += w
            Next
            Return L
        End Function

        ''' <summary> 0 nothing, 1 cell, 2 column header, 3 row header. </summary>
        Private Function HitTest(x As Integer, y As Integer, ByRef r As Integer, ByRef c As Integer) As Integer
            Dim d = DataRect()
            r = -1 : c = -1
            If x >= d.Right OrElse y >= d.Bottom OrElse x < 0 OrElse y < 0 Then Return 0
            For Each p In ColumnsOnScreen()
                If x >= p.X AndAlso x < p.X + p.W Then c = p.Col
            Next
            If y < d.Top Then
                r = y \ RowH()
                Return If(c >= 0, 2, 0)
            End If
            r = topRow + (y - d.Top) \ RowH()
            If r >= ActiveSheet.RowCount Then Return 0
            If x < RowHeaderWidth Then Return 3
            Return If(c >= 0, 1, 0)
        End Function

        Private Function CellRect(r As Integer, c As Integer) As Rectangle
            Dim d = DataRect()
            If r < topRow OrElse r >= topRow + VisRows() Then Return Rectangle.Empty
            For Each p In ColumnsOnScreen()
                If p.Col = c Then Return New Rectangle(p.X, d.Top + (r - topRow) * RowH(), p.W, RowH())
            Next
            Return Rectangle.Empty
        End Function

        Private Sub ScrollTo(t As Integer, l As Integer)
            Dim s = ActiveSheet
            If s Is Nothing Then Return
            t = Math.Max(0, Math.Min(t, s.RowCount - VisRows()))
            l = Math.Max(s.FrozenColumnCount, Math.Min(l, s.ColumnCount - 1))
            If t = topRow AndAlso l = leftCol Then Return
            EndEdit(True)
            topRow = t
            leftCol = l
            SyncBars()
            Invalidate()
        End Sub

        ''' <summary> Scrolls so that cell (r, c) is on screen. </summary>
        Friend Sub ShowCell(r As Integer, c As Integer)
            Dim s = ActiveSheet, t = topRow, l = Math.Max(leftCol, s.FrozenColumnCount)
            If r < t Then t = r Else If r >= t + VisRows() Then t = r - VisRows() + 1
            If c >= s.FrozenColumnCount AndAlso c < s.ColumnCount Then
                If c < l Then l = c
                Dim room = DataRect().Width - Enumerable.Range(0, s.FrozenColumnCount).Sum(Function(i) s.Columns(i).ShownWidth)
                Do While l < c AndAlso Enumerable.Range(l, c - l + 1).Sum(Function(i) s.Columns(i).ShownWidth) > room
                    l += 1
                Loop
            End If
            ScrollTo(t, l)
        End Sub

        Private Sub SyncBars()
            Dim s = ActiveSheet
            syncing = True
            vBar.Visible = VerticalScrollBarPolicy <> ScrollBarPolicy.Never
            hBar.Visible = HorizontalScrollBarPolicy <> ScrollBarPolicy.Never
            SetBar(vBar, s.RowCount - 1, VisRows(), topRow)
            SetBar(hBar, s.ColumnCount - 1 - s.FrozenColumnCount, ColumnsOnScreen().Where(Function(p) p.Col >= s.FrozenColumnCount).Count(), leftCol - s.FrozenColumnCount)
            syncing = False
        End Sub

        Private Shared Sub SetBar(b As ScrollBar, max As Integer, large As Integer, value As Integer)
            If b.Maximum <> Math.Max(0, max) Then b.Maximum = Math.Max(0, max)
            If b.LargeChange <> Math.Max(1, large) Then b.LargeChange = Math.Max(1, large)
            value = Math.Max(0, Math.Min(value, b.Maximum))
            If b.Value <> value Then b.Value = value
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim s = ActiveSheet, g = e.Graphics
            g.Clear(If(s Is Nothing, SystemColors.ControlDark, s.GrayAreaBackColor))
            If s Is Nothing Then Return
            SyncBars()
            Dim L = ColumnsOnScreen(), rh = RowH(), d = DataRect()
            Dim hdrBack = Color.FromArgb(228, 236, 247)
            Using grid As New Pen(Color.FromArgb(200, 206, 216)), hdrLine As New Pen(Color.FromArgb(158, 182, 206))
                ' Cells
                g.SetClip(d)
                For r = topRow To Math.Min(s.RowCount - 1, topRow + VisRows())
                    Dim y = d.Top + (r - topRow) * rh
                    For Each p In L
                        Dim rc As New Rectangle(p.X, y, p.W, rh)
                        Dim col = s.Columns(p.Col), cell = s.Cells.Peek(r, p.Col)
                        Dim back = If(col.BackColor.IsEmpty, Color.White, col.BackColor)
                        If s.IsSelected(r, p.Col) AndAlso Not (r = s.ActiveRowIndex AndAlso p.Col = s.ActiveColumnIndex) Then back = Color.FromArgb(187, 211, 245)
                        Using b As New SolidBrush(back)
                            g.FillRectangle(b, rc)
                        End Using
                        If cell IsNot Nothing Then DrawText(g, cell.Text, rc, Align(col.HorizontalAlignment, cell.Value))
                        g.DrawLine(grid, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                        g.DrawLine(grid, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                    Next
                Next
                Dim act = CellRect(s.ActiveRowIndex, s.ActiveColumnIndex)
                If Not act.IsEmpty AndAlso s.RowCount > 0 Then
                    Using p As New Pen(Color.FromArgb(40, 40, 40), 2)
                        g.DrawRectangle(p, act.X + 1, act.Y + 1, act.Width - 2, act.Height - 2)
                    End Using
                End If
                ' Column header rows: a spanned header is drawn once over the columns it covers.
                g.SetClip(New Rectangle(d.Left, 0, d.Width, d.Top))
                For hr = 0 To s.ColumnHeader.RowCount - 1
                    Dim runs As New List(Of KeyValuePair(Of Point, Rectangle))
                    For Each p In L
                        Dim a = s.HeaderAnchor(hr, p.Col)
                        If a.Y < hr Then Continue For
                        Dim last = runs.Count - 1
                        If last >= 0 AndAlso runs(last).Key = a AndAlso runs(last).Value.Right = p.X Then
                            Dim rc = runs(last).Value
                            rc.Width += p.W
                            runs(last) = New KeyValuePair(Of Point, Rectangle)(a, rc)
                        Else
                            Dim span = s.ColumnHeader.Cells.Peek(a.Y, a.X)?.RowSpan
                            Dim rows = Math.Max(1, Math.Min(If(span, 1), s.ColumnHeader.RowCount - hr))
                            runs.Add(New KeyValuePair(Of Point, Rectangle)(a, New Rectangle(p.X, hr * rh, p.W, rows * rh)))
                        End If
                    Next
                    For Each run In runs
                        DrawHeader(g, s.HeaderText(run.Key), run.Value, hdrBack, hdrLine)
                    Next
                Next
                ' Row header and corner
                g.SetClip(New Rectangle(0, 0, RowHeaderWidth, d.Bottom))
                DrawHeader(g, "", New Rectangle(0, 0, RowHeaderWidth, d.Top), hdrBack, hdrLine)
                For r = topRow To Math.Min(s.RowCount - 1, topRow + VisRows())
                    DrawHeader(g, (r + 1).ToString(), New Rectangle(0, d.Top + (r - topRow) * rh, RowHeaderWidth, rh), hdrBack, hdrLine)
                Next
                g.ResetClip()
            End Using
            If BorderStyle <> BorderStyle.None Then g.DrawRectangle(SystemPens.ControlDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawHeader(g As Graphics, text As String, rc As Rectangle, back As Color, line As Pen)
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            g.DrawRectangle(line, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
            DrawText(g, text, rc, TextFormatFlags.HorizontalCenter)
        End Sub

        Private Sub DrawText(g As Graphics, text As String, rc As Rectangle, align As TextFormatFlags)
            TextRenderer.DrawText(g, text, Font, Rectangle.Inflate(rc, -2, 0), ForeColor,
                                  align Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis)
        End Sub

        Private Shared Function Align(h As CellHorizontalAlignment, value As Object) As TextFormatFlags
            Select Case h
                Case CellHorizontalAlignment.Center : Return TextFormatFlags.HorizontalCenter
                Case CellHorizontalAlignment.Right : Return TextFormatFlags.Right
                Case CellHorizontalAlignment.Left : Return TextFormatFlags.Left
            End Select
            ' General: numbers right, text left.
            Return If(value IsNot Nothing AndAlso Not TypeOf value Is String AndAlso IsNumeric(value), TextFormatFlags.Right, TextFormatFlags.Left)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            EndEdit(True)
            Focus()
            MyBase.OnMouseDown(e)
            Dim s = ActiveSheet
            If s Is Nothing Then Return
            Dim r, c As Integer
            Dim hit = HitTest(e.X, e.Y, r, c)
            If hit = 0 Then Return
            Dim shift = (ModifierKeys And Keys.Shift) = Keys.Shift
            If hit = 1 AndAlso e.Button = MouseButtons.Left Then
                If shift Then
                    SelectBlock(r, c)
                Else
                    If (ModifierKeys And Keys.Control) <> Keys.Control Then s.Sel.Clear()
                    s.Sel.Add(New CellRange(r, c, 1, 1))
                    anchorR = r : anchorC = c : extR = r : extC = c
                    s.ActiveRowIndex = r
                    s.ActiveColumnIndex = c
                End If
                dragging = True
                Invalidate()
            End If
            ' Raised here, before WinForms opens the ContextMenuStrip on the right button's release,
            ' so a menu the handler sets opens on this very click.
            If e.Button = MouseButtons.Left OrElse e.Button = MouseButtons.Right Then
                RaiseEvent CellClick(Me, New CellClickEventArgs(e.Button, r, If(hit = 3, -1, c), hit = 2, hit = 3))
            End If
            If hit = 1 AndAlso e.Button = MouseButtons.Left AndAlso Not shift AndAlso TypeOf CellTypeAt(r, c) Is Gc.GcComboBoxCellType Then
                StartEdit(r, c)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not dragging OrElse e.Button <> MouseButtons.Left OrElse editor IsNot Nothing Then Return
            Dim r, c As Integer
            If HitTest(e.X, e.Y, r, c) = 1 AndAlso (r <> extR OrElse c <> extC) Then SelectBlock(r, c)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim r, c As Integer
            If ActiveSheet IsNot Nothing AndAlso e.Button = MouseButtons.Left AndAlso HitTest(e.X, e.Y, r, c) = 1 Then StartEdit(r, c)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If ActiveSheet IsNot Nothing Then ScrollTo(topRow - Math.Sign(e.Delta) * 3, leftCol)
        End Sub

        ''' <summary> Makes the last selected block run from the anchor cell to (r, c). </summary>
        Private Sub SelectBlock(r As Integer, c As Integer)
            Dim s = ActiveSheet
            If s.Sel.Count > 0 Then s.Sel.RemoveAt(s.Sel.Count - 1)
            s.Sel.Add(CellRange.Between(anchorR, anchorC, r, c))
            extR = r : extC = c
            Invalidate()
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim s = ActiveSheet
            If e.Handled OrElse s Is Nothing OrElse s.RowCount = 0 OrElse s.ColumnCount = 0 Then Return
            Dim shift = e.Shift AndAlso e.KeyCode <> Keys.Enter
            Dim r = If(shift, extR, s.ActiveRowIndex), c = If(shift, extC, s.ActiveColumnIndex)
            ' Only F2, the arrow keys and Enter move or edit here; every other key returns
            ' unhandled. In FarPoint Spread's default input maps, Tab, Page Up/Down, Home and End
            ' also move the active cell.
            Select Case e.KeyCode
                Case Keys.F2 : StartEdit(r, c) : Return
                Case Keys.Up : r -= 1
                Case Keys.Down, Keys.Enter : r += 1
                Case Keys.Left, Keys.Right
                    Dim dx = If(e.KeyCode = Keys.Left, -1, 1), n = c + dx
                    Do While n >= 0 AndAlso n < s.ColumnCount AndAlso s.Columns(n).ShownWidth = 0
                        n += dx
                    Loop
                    If n >= 0 AndAlso n < s.ColumnCount Then c = n
                Case Else : Return
            End Select
            r = Math.Max(0, Math.Min(r, s.RowCount - 1))
            e.Handled = True
            If shift Then
                SelectBlock(r, c)
                ShowCell(r, c)
            Else
                s.Sel.Clear()
                s.SetActiveCell(r, c)
                anchorR = r : anchorC = c : extR = r : extC = c
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            Dim s = ActiveSheet
            If e.Handled OrElse editor IsNot Nothing OrElse s Is Nothing OrElse Char.IsControl(e.KeyChar) Then Return
            Dim ct = CellTypeAt(s.ActiveRowIndex, s.ActiveColumnIndex), combo = TryCast(ct, CT.ComboBoxCellType)
            If TypeOf ct Is Gc.GcComboBoxCellType OrElse (combo IsNot Nothing AndAlso Not combo.Editable) Then Return
            e.Handled = True
            StartEdit(s.ActiveRowIndex, s.ActiveColumnIndex, e.KeyChar.ToString())
        End Sub

        Private Function CellTypeAt(r As Integer, c As Integer) As CT.BaseCellType
            Dim s = ActiveSheet
            If c < 0 OrElse c >= s.ColumnCount Then Return Nothing
            Return If(s.Cells.Peek(r, c)?.CellType, s.Columns(c).CellType)
        End Function

        ''' <summary> A cell edits unless the sheet is protected and the cell (else its column) is locked. </summary>
        Private Function CanEdit(r As Integer, c As Integer) As Boolean
            Dim s = ActiveSheet
            Return r >= 0 AndAlso c >= 0 AndAlso r < s.RowCount AndAlso c < s.ColumnCount AndAlso Not (s.Protect AndAlso s.Cells(r, c).Locked)
        End Function

        Private Sub StartEdit(r As Integer, c As Integer, Optional typed As String = Nothing)
            If editor IsNot Nothing OrElse Not CanEdit(r, c) Then Return
            ShowCell(r, c)
            Dim rc = CellRect(r, c)
            If rc.IsEmpty Then Return
            Dim ct = CellTypeAt(r, c)
            Dim ed = If(ct Is Nothing, New TextBox, ct.MakeEditor())
            Dim cb = TryCast(ed, ComboBox), gc = TryCast(ed, Gc.GcComboBoxEditingControl)
            edRow = r : edCol = c : edOld = ActiveSheet.Cells(r, c).Text : edPicked = False
            If cb IsNot Nothing AndAlso cb.DropDownStyle = ComboBoxStyle.DropDownList Then
                For i = 0 To cb.Items.Count - 1
                    If cb.Items(i).ToString() = edOld Then cb.SelectedIndex = i
                Next
            Else
                ed.Text = If(typed, edOld)
            End If
            edIndex = If(cb Is Nothing, -1, cb.SelectedIndex)
            ed.Font = Font
            ed.Bounds = rc
            AddHandler ed.PreviewKeyDown, Sub(sender, e) If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then e.IsInputKey = True
            AddHandler ed.KeyDown, AddressOf EditorKeyDown
            AddHandler ed.Leave, Sub() If editor Is ed Then EndEdit(True)
            If gc IsNot Nothing Then
                ' Both are watched, because under Mono DropDownClosed may not come; ComboDone runs once.
                AddHandler gc.SelectionChangeCommitted, Sub()
                                                            edPicked = True
                                                            BeginInvoke(New MethodInvoker(AddressOf ComboDone))
                                                        End Sub
                AddHandler gc.DropDownClosed, Sub() BeginInvoke(New MethodInvoker(AddressOf ComboDone))
            End If
            editor = ed
            Controls.Add(ed)
            ed.Focus()
            If typed IsNot Nothing Then
                If TypeOf ed Is TextBox Then DirectCast(ed, TextBox).Select(ed.Text.Length, 0)
                If cb IsNot Nothing Then cb.Select(ed.Text.Length, 0)
            End If
            If gc IsNot Nothing Then BeginInvoke(New MethodInvoker(Sub() If editor Is gc Then gc.DroppedDown = True))
        End Sub

        Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.Handled = True : e.SuppressKeyPress = True
                EndEdit(True)
                Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                e.Handled = True : e.SuppressKeyPress = True
                EndEdit(False)
                Focus()
            End If
        End Sub

        ''' <summary> Ends editing; commit puts the editor's text in the cell and raises Change if it differs.
        ''' A GcComboBox editor commits only an item the user picked. </summary>
        Private Sub EndEdit(commit As Boolean)
            Dim ed = editor
            If ed Is Nothing Then Return
            If TypeOf ed Is Gc.GcComboBoxEditingControl Then
                If commit AndAlso (edPicked OrElse DirectCast(ed, ComboBox).SelectedIndex <> edIndex) Then edPicked = True : ComboDone() Else CloseEditor()
                Return
            End If
            Dim txt = ed.Text, r = edRow, c = edCol
            CloseEditor()
            If commit AndAlso txt <> edOld Then
                ActiveSheet.Cells(r, c).Value = txt
                RaiseEvent Change(Me, New ChangeEventArgs(r, c))
            End If
        End Sub

        ''' <summary> After a pick in a GcComboBox list: the cell gets the item's text, then ComboCloseUp (whose
        ''' handler may overwrite cells), then Change. </summary>
        Private Sub ComboDone()
            Dim gc = TryCast(editor, Gc.GcComboBoxEditingControl)
            If gc Is Nothing OrElse Not (edPicked OrElse gc.SelectedIndex <> edIndex) Then Return
            Dim r = edRow, c = edCol, txt = gc.Text
            editor = Nothing
            ActiveSheet.Cells(r, c).Value = txt
            RaiseEvent ComboCloseUp(Me, New EditorNotifyEventArgs(r, c, gc))
            editor = gc
            CloseEditor()
            If txt <> edOld Then RaiseEvent Change(Me, New ChangeEventArgs(r, c))
        End Sub

        Private Sub CloseEditor()
            Dim ed = editor
            editor = Nothing
            ed.Visible = False
            ' Removed later: this may run inside the editor's own event.
            BeginInvoke(New MethodInvoker(Sub()
                                              Controls.Remove(ed)
                                              ed.Dispose()
                                          End Sub))
            Invalidate()
        End Sub
    End Class
End Namespace
