' The maker's common library (pelnodexModCommon), written here from what talreTia calls of it.
Option Strict Off
Option Explicit On

Imports System.Collections.Specialized
Imports Dapper
Imports MySql.Data.MySqlClient

Namespace pelnodexModCommon

    ''' <summary>
    ''' The maker's common module: the program's connection and records, database calls run on it
    ''' (inside the current transaction while Transaction runs), messages, the log file and the
    ''' saved control layout.
    ''' </summary>
    Public Module modCommon

        ''' <summary> The program's connection. Sub Main creates and opens it. </summary>
        Public myCon As MySqlConnection

        Public Structure WSRecord
            ''' <summary> The database name used by every My_SELECT. </summary>
            Dim DBDir As String
            ''' <summary> Setup option 231, read by besikSeek ("0" or blank: it runs TrySetLastBesik). </summary>
            Dim Setup231 As String
        End Structure

        ''' <summary> The workstation the program runs on. </summary>
        Public Structure WKSRecord
            Dim ComName As String
        End Structure

        Public Structure userRecord
            Dim ID As String
            Dim Name As String
            Dim Bu As String
            ''' <summary> The user's ward; "00" lets the user see every ward. </summary>
            Dim Jinchal As String
            ''' <summary> "1" when the user may print. </summary>
            Dim aPrint As String
        End Structure

        Public WSREC As WSRecord
        Public WKSREC As WKSRecord

        ' The transaction that Transaction has open while its work runs.
        Private curTran As MySqlTransaction

        ''' <summary> The open transaction when it belongs to con, else Nothing. </summary>
        Friend Function TranOf(con As MySqlConnection) As MySqlTransaction
            If curTran IsNot Nothing AndAlso curTran.Connection Is con Then Return curTran
            Return Nothing
        End Function

        Private Sub UseDb(con As MySqlConnection, db As String)
            If Not String.IsNullOrEmpty(db) AndAlso con.Database <> db Then con.ChangeDatabase(db)
        End Sub

        Public Function My_SELECT(con As MySqlConnection, sql As String, Optional db As String = "") As DataTable
            UseDb(con, db)
            Dim dt As New DataTable
            Using cmd As New MySqlCommand(sql, con, TranOf(con)), da As New MySqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            Return dt
        End Function

        Public Function My_EXECUTE(con As MySqlConnection, sql As String, Optional db As String = "") As Integer
            UseDb(con, db)
            Using cmd As New MySqlCommand(sql, con, TranOf(con))
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Runs sql with param's properties as @parameters. tag names the call in the log when it fails;
        ''' the error is then passed on, so that a Transaction around it rolls back.
        ''' </summary>
        Public Function DpExecute(con As MySqlConnection, sql As String, Optional param As Object = Nothing, Optional tag As String = "") As Integer
            Try
                Return con.Execute(sql, param, TranOf(con))
            Catch ex As Exception
                ErrLog2(tag & " DpExecute: " & ex.Message & vbCrLf & sql, False)
                Throw
            End Try
        End Function

        ''' <summary> Reads sql with param's properties as @parameters from the program's database. </summary>
        Public Function QueryTable(sql As String, param As Object) As DataTable
            UseDb(myCon, WSREC.DBDir)
            Dim dt As New DataTable
            Using rd = myCon.ExecuteReader(sql, param, TranOf(myCon))
                dt.Load(rd)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' Runs work inside one transaction on con: commits when it ends, or rolls back and shows the
        ''' error when it throws. The save passes True for the last argument; nothing shows what it
        ''' changes, so it is taken and not used.
        ''' </summary>
        Public Sub Transaction(con As MySqlConnection, work As Action, Optional flag As Boolean = False)
            Dim tr As MySqlTransaction = con.BeginTransaction()
            curTran = tr
            Try
                work()
                tr.Commit()
            Catch ex As Exception
                tr.Rollback()
                ErrLog2("Transaction: " & ex.Message, True)
            Finally
                curTran = Nothing
                tr.Dispose()
            End Try
        End Sub

        ''' <summary> Makes text safe inside a quoted SQL literal. Nothing gives "". </summary>
        Public Function SqlStr(text As String) As String
            If text Is Nothing Then Return ""
            Return MySqlHelper.EscapeString(text)
        End Function

        ''' <summary> Shows a message box. icon: 0 none, 1 information, 2 question, 3 warning, 4 error. </summary>
        Public Function Msg(text As String, Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional icon As Integer = 0, Optional title As String = "") As DialogResult
            Dim icons() As MessageBoxIcon = {MessageBoxIcon.None, MessageBoxIcon.Information, MessageBoxIcon.Question, MessageBoxIcon.Warning, MessageBoxIcon.Error}
            If icon < 0 OrElse icon >= icons.Length Then icon = 0
            If String.IsNullOrEmpty(title) Then title = Application.ProductName
            Return MessageBox.Show(text, title, buttons, icons(icon))
        End Function

        ''' <summary>
        ''' The name of a code from kt, e.g. kind "유형" looks up kt_code "11" &amp; code. "" when none.
        ''' src passes False, "", False for the last three; nothing shows what they change, so they
        ''' are taken and not used.
        ''' </summary>
        Public Function CodeMyungSeek(kind As String, code As String, Optional opt1 As Boolean = False, Optional optText As String = "", Optional opt2 As Boolean = False) As String
            Dim group As String
            Select Case kind
                Case "유형" : group = "11"
                Case Else : Return ""
            End Select
            Dim dt = QueryTable("SELECT kt_myung FROM kt WHERE kt_code = @code", New With {.code = group & code})
            If dt.Rows.Count = 0 Then Return ""
            Return Trim(dt.Rows(0)(0) & "")
        End Function

        ''' <summary> Appends a time-stamped line to ErrLog.txt beside the program; show also shows it. </summary>
        Public Sub ErrLog2(text As String, Optional show As Boolean = False)
            Try
                IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "ErrLog.txt"), Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & text & vbCrLf)
            Catch
            End Try
            If show Then Msg(text, MessageBoxButtons.OK, 4)
        End Sub

        Private Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
            For Each c As Control In parent.Controls
                Yield c
                For Each cc In AllControls(c)
                    Yield cc
                Next
            Next
        End Function

        ''' <summary> Gives the form's grids the default cursor. </summary>
        Public Sub SpreadSetCursor(form As Control)
            For Each c In AllControls(form)
                If TypeOf c Is FarPoint.Win.Spread.FpSpread Then c.Cursor = Cursors.Default
            Next
        End Sub

        ''' <summary> Puts "name,left,top,width,height" of each named control of form into collection. </summary>
        Public Sub ControlsSize_MakeCollection(form As Control, ByRef collection As StringCollection)
            If collection Is Nothing Then collection = New StringCollection
            collection.Clear()
            For Each c In AllControls(form)
                If c.Name <> "" Then collection.Add(String.Join(",", c.Name, c.Left, c.Top, c.Width, c.Height))
            Next
        End Sub

        ''' <summary> Puts back the sizes and places that ControlsSize_MakeCollection saved. </summary>
        Public Sub ControlsSize_Load(form As Control, collection As StringCollection)
            If collection Is Nothing OrElse collection.Count = 0 Then Exit Sub
            Dim byName As New Dictionary(Of String, Control)
            For Each c In AllControls(form)
                If c.Name <> "" Then byName(c.Name) = c
            Next
            For Each line As String In collection
                Dim p() As String = line.Split(","c)
                If p.Length = 5 AndAlso byName.ContainsKey(p(0)) Then byName(p(0)).SetBounds(CInt(p(1)), CInt(p(2)), CInt(p(3)), CInt(p(4)))
            Next
        End Sub

        Public Function Clamp(value As Integer, min As Integer, max As Integer) As Integer
            Return Math.Max(min, Math.Min(max, value))
        End Function

    End Module

End Namespace
