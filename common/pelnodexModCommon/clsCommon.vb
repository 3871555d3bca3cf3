' The maker's common library (pelnodexModCommon), written here from what talreTia calls of it.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Dapper
Imports GrapeCity.Win.Spread.InputMan.CellType

Namespace pelnodexModCommon

    ''' <summary> What a change-log line records. </summary>
    Public Enum SaveLogKind
        cLog_2001   ' a meal list row added
        cLog_2002   ' a meal list row changed
        Update
        Cert
    End Enum

    ''' <summary> What a request to the e-signature service asks for. </summary>
    Public Enum RequestKind
        Request_결재
        BesikDayFoodCancel
    End Enum

    Public Class Cert
        ''' <summary> The key of the row a request is about. </summary>
        Public Class RequestKey
            Public ReadOnly Property Key As Long
            Public Sub New(key As Long)
                Me.Key = key
            End Sub
        End Class
    End Class

    ''' <summary> The value of a combo bound through DataSource and ValueMember. </summary>
    Public Class csCombo
        ''' <summary> Get: the selected item's value, or Nothing. Set: selects the item with that value. </summary>
        Public Shared Property SelectedValue(combo As Object) As Object
            Get
                Dim c As ListControl = combo
                If c.SelectedIndex < 0 Then Return Nothing
                Return c.SelectedValue
            End Get
            Set(value As Object)
                Dim c As ComboBox = combo
                For i As Integer = 0 To c.Items.Count - 1
                    Dim item As Object = c.Items(i)
                    Dim v As Object = If(c.ValueMember = "", item, TypeDescriptor.GetProperties(item)(c.ValueMember)?.GetValue(item))
                    If (v & "") = (value & "") Then
                        c.SelectedIndex = i
                        Exit Property
                    End If
                Next
            End Set
        End Property
    End Class

    ''' <summary> The change log: what a table's rows held after a change, in the table cslog. </summary>
    Public Class CsLog
        ''' <summary>
        ''' Writes one cslog line for each row of table that whereClause (e.g. "AND bl_auto = 5") picks,
        ''' with the kind, the user, the time and the row as "col=value|col=value".
        ''' </summary>
        Public Shared Sub Save(db As String, table As String, kind As SaveLogKind, userId As String, whereClause As String)
            Dim dt As DataTable = My_SELECT(myCon, "SELECT * FROM " & table & " WHERE 1=1 " & whereClause, db)
            For Each r As DataRow In dt.Rows
                Dim data As String = String.Join("|", From c As DataColumn In dt.Columns Select c.ColumnName & "=" & r(c).ToString())
                DpExecute(myCon, "INSERT INTO cslog (cl_table, cl_kind, cl_user, cl_time, cl_data) VALUES (@table, @kind, @userId, @time, @data)",
                          New With {table, .kind = kind.ToString(), userId, .time = Format(Now, "yyyyMMddHHmmss"), data}, "CsLog")
            Next
        End Sub
    End Class

    Public Class GcCombo
        ''' <summary>
        ''' A combo cell listing the diet codes valid on ymd for patient type yuhyung (all types when
        ''' empty) on the hanbang or regular side: gubun '07' alone for a guardian, else every gubun
        ''' but '07'. Values are gubun + selection flag + secode (e.g. "01105"), texts the names,
        ''' after an empty entry that clears the cell.
        ''' </summary>
        Public Shared Function GetCellType_Food(ymd As String, yuhyung As String, guardian As Boolean, hanbang As Boolean) As GcComboBoxCellType
            Dim sql As String = "SELECT CONCAT(a.bc_gubun, IF(a.bc_secode = '1', '1', '0'), b.bc_secode) bccode, b.bc_semyung semyung FROM besikcode a" &
                " INNER JOIN besikcode b ON a.bc_gubun = b.bc_gubun AND a.bc_yanghan = @yanghan AND a.bc_index = '0' AND b.bc_index = '1'" &
                " AND @ymd BETWEEN a.bc_startymd AND a.bc_endymd AND @ymd BETWEEN b.bc_startymd AND b.bc_endymd" &
                If(guardian, " AND a.bc_gubun = '07'", " AND a.bc_gubun <> '07'")
            If Not String.IsNullOrEmpty(yuhyung) Then sql &= " AND a.bc_yuhyung = @yuhyung"
            Dim dt As DataTable = QueryTable(sql & " GROUP BY bccode ORDER BY bccode",
                                             New With {.yanghan = If(hanbang, "2", "1"), ymd, yuhyung})
            Dim ct As New GcComboBoxCellType
            ct.Items.Add(New ListItem("", ""))
            For Each r As DataRow In dt.Rows
                ct.Items.Add(New ListItem(r("bccode") & "", r("semyung") & ""))
            Next
            Return ct
        End Function
    End Class

End Namespace
