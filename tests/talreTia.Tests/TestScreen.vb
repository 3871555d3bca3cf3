Imports System.Reflection

' Test helpers: the test database talretia_test, the screen as the program's start makes it, a user's mouse on
' the grid, and answers to the screen's modal dialogs.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestScreen
    Public ReadOnly Messages As New List(Of String)
    ''' <summary> Answers to the next dialogs: a DialogResult for a message box, a String for an input box. </summary>
    Public ReadOnly Answers As New Queue(Of Object)
    Private WithEvents answerTimer As Timer
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Function TestConnectionString() As String
        Return New MySqlConnectionStringBuilder(Global.talreTia.My.MySettings.Default.ConnectionString) With {.Database = "talretia_test"}.ConnectionString
    End Function

    ''' <summary> Makes talretia_test anew from db/schema.sql and the tests' rows, then runs extra. </summary>
    Sub ResetDatabase(Optional extra As String = "")
        Dim b As New MySqlConnectionStringBuilder(TestConnectionString()) With {.Database = ""}
        Using con As New MySqlConnection(b.ConnectionString)
            con.Open()
            con.Execute("DROP DATABASE IF EXISTS talretia_test; CREATE DATABASE talretia_test CHARACTER SET utf8mb4; USE talretia_test;")
            con.Execute(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")))
            con.Execute(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.sql")))
            If extra <> "" Then con.Execute(extra)
        End Using
    End Sub

    ''' <summary> A new test database, then the screen for the user, as Sub Main makes it, shown and loaded. </summary>
    Function OpenScreen(Optional extra As String = "", Optional userId As String = "u1", Optional yangHan As String = "1") As talreTia.frmDaysBesik
        ResetDatabase(extra)
        Global.talreTia.My.MySettings.Default("ConnectionString") = TestConnectionString()
        Messages.Clear()
        Answers.Clear()
        answerTimer = New Timer With {.Interval = 30, .Enabled = True}
        Dim form = talreTia.Program.CreateScreen({userId, yangHan})
        form?.Show()
        Application.DoEvents()
        Return form
    End Function

    Sub CloseScreen(form As Form)
        answerTimer.Dispose()
        form?.Close()
        form?.Dispose()
        myCon.Close()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles answerTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            Dim text = f.GetType().GetField("msgbox_text", Hidden)
            If text IsNot Nothing Then
                Messages.Add(text.GetValue(f))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Yes)
            ElseIf Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is Action(Of Form) Then
                f.BeginInvoke(Answers.Dequeue(), f)
            ElseIf Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is String Then
                Messages.Add(f.Text)
                AllControls(f).OfType(Of TextBox).First().Text = Answers.Dequeue()
                f.DialogResult = DialogResult.OK
            End If
        Next
    End Sub

    Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary> Calls a member the screen or a control keeps to itself. </summary>
    Function Call_(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethods(Hidden).First(Function(m) m.Name = name AndAlso m.GetParameters().Length = args.Length).Invoke(target, args)
    End Function

    ''' <summary> The point of a cell (row -1: the column's header) on the spread, scrolled into view. </summary>
    Function CellPoint(spread As Control, row As Integer, col As Integer) As Drawing.Point
        Call_(spread, "ShowCell", Math.Max(row, 0), col)
        For py = 1 To spread.Height - 1 Step 3
            For px = 1 To spread.Width - 1 Step 3
                Dim args As Object() = {px, py, 0, 0}
                Dim hit As Integer = Call_(spread, "HitTest", args)
                If args(3) = col AndAlso If(row < 0, hit = 2, hit = 1 AndAlso args(2) = row) Then Return New Drawing.Point(px + 2, py + 2)
            Next
        Next
        Throw New InvalidOperationException($"cell {row},{col} not on screen")
    End Function

    ''' <summary> A click of the mouse on a cell; toRow then extends a block down to that row with Shift+Down. </summary>
    Sub ClickCell(spread As Control, row As Integer, col As Integer, Optional button As MouseButtons = MouseButtons.Left, Optional toRow As Integer = -1)
        Dim p = CellPoint(spread, row, col)
        Call_(spread, "OnMouseDown", New MouseEventArgs(button, 1, p.X, p.Y, 0))
        Call_(spread, "OnMouseUp", New MouseEventArgs(button, 1, p.X, p.Y, 0))
        Application.DoEvents()
        For r = row + 1 To toRow
            Call_(spread, "EndEdit", False)
            Call_(spread, "OnKeyDown", New KeyEventArgs(Keys.Shift Or Keys.Down))
        Next
    End Sub

    ''' <summary> A right-click on a cell, then a pick of the menu item with that text. </summary>
    Sub PickMenu(spread As Control, row As Integer, col As Integer, itemText As String)
        ClickCell(spread, row, col, MouseButtons.Right)
        spread.ContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = itemText).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary> Types text into a cell's editor and commits it, as Enter does. </summary>
    Sub TypeInto(spread As Control, row As Integer, col As Integer, text As String)
        ClickCell(spread, row, col)
        Call_(spread, "StartEdit", row, col, text)
        Call_(spread, "EndEdit", True)
        Application.DoEvents()
    End Sub

    ''' <summary> Picks the item with that text from the drop-down of the diet cell editor that a click opened. </summary>
    Sub PickFromDropDown(spread As Control, row As Integer, col As Integer, itemText As String)
        ClickCell(spread, row, col)
        Dim combo = spread.Controls.OfType(Of ComboBox).First(Function(c) c.Visible)
        combo.SelectedIndex = Enumerable.Range(0, combo.Items.Count).First(Function(i) combo.GetItemText(combo.Items(i)) = itemText)
        Call_(combo, "OnSelectionChangeCommitted", EventArgs.Empty)
        Application.DoEvents()
    End Sub

    Function Db(sql As String) As DataTable
        Dim dt As New DataTable
        Using con As New MySqlConnection(TestConnectionString())
            con.Open()
            Using reader = con.ExecuteReader(sql)
                dt.Load(reader)
            End Using
        End Using
        Return dt
    End Function

    Function Today() As String
        Return Format(Date.Now, "yyyyMMdd")
    End Function
End Module
