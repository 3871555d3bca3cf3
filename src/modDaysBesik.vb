' Builds lookup data for screens from the kt, doctor, bsbase and besiklist tables and binds it to
' combo boxes. Each lookup builds an SQL string, runs it through modCommon.My_SELECT on
' modCommon.myCon, and turns the rows into a Dictionary or a scalar. Combo binders wrap the
' dictionary in a BindingSource with Key as value and Value as display text, so callers read
' SelectedValue as the code. String arguments pass through SqlValue before they are placed inside
' quoted literals. A blRecord structure and its clear routines hold per-slot record state.
Imports pelnodexModCommon
Imports MySql.Data.MySqlClient

Module modDaysBesik
    'talreTia 에서 Gubun = 48인것을 이모듈에 한방 모아놓고 처리하기
    Public pGubun As Integer

    ''' <summary>
    ''' Maps each bsb_index 0 station code to its name, trimming both. If two rows trim to the same
    ''' code, Dictionary.Add throws.
    ''' </summary>
    Friend Function SetWardStation_Dictionary() As Dictionary(Of String, String)
        Dim dt As DataTable
        Dim sql As String
        Dim dicBase As New Dictionary(Of String, String)

        sql = " SELECT bsb_station, bsb_stationname FROM bsbase "
        sql &= " WHERE bsb_index = 0 "
        dt = modCommon.My_SELECT(modCommon.myCon, sql, modCommon.WSREC.DBDir)
        If dt.Rows.Count > 0 Then
            For Each row As DataRow In dt.Rows
                dicBase.Add(Trim(row(0)), Trim(row(1)))
            Next
        End If
        dt = Nothing
        Return dicBase
    End Function

    ''' <summary>
    ''' The first three characters of BsCode are the dictionary key and characters four to seven are
    ''' appended, so "1010501" with key "101" gives "&lt;name&gt; 0501호". An unknown prefix gives
    ''' "".
    ''' </summary>
    Friend Function WardStationSeek(BsCode As String, DicWard As Dictionary(Of String, String)) As String
        If DicWard.Keys.Contains(Mid(BsCode, 1, 3)) Then
            Return DicWard(Mid(BsCode, 1, 3)) & " " & Mid(BsCode, 4, 4) & "호"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Characters 3-4 of kt codes that start with "48" become the keys, and the "00" entry is
    ''' skipped. There is no ORDER BY, so items follow row order. No SelectedIndex is set, and an
    ''' empty result leaves the combo unbound.
    ''' </summary>
    Public Sub MCombox_Group(ByVal ComObj As Object)
        Dim sql As String
        Dim dt As New DataTable

        sql = ""
        sql &= vbLf & "Select substring(kt_code, 3,2) as kt_code, kt_myung"
        sql &= vbLf & "from kt"
        sql &= vbLf & "WHERE substring(kt_code,1,2) = '48'"
        sql &= vbLf & "AND substring(kt_code, 3,2) <> '00'"
        dt = modCommon.My_SELECT(modCommon.myCon, sql, modCommon.WSREC.DBDir)

        Dim dic As Dictionary(Of String, String)
        If dt.Rows.Count > 0 Then
            dic = New Dictionary(Of String, String)
            For Each row As DataRow In dt.Rows
                dic.Add(row("kt_code"), row("kt_myung"))
            Next
            ComObj.DataSource = New BindingSource(dic, Nothing)
            ComObj.DisplayMember = "Value"
            ComObj.ValueMember = "Key"
        End If
        dt = Nothing
    End Sub

    ''' <summary>
    ''' A doctor counts only if doctor_ymd is on or before Ymd and doctor_jungji is blank or on or
    ''' after Ymd. These are string comparisons, so Ymd must use the same fixed-width format as the
    ''' columns.
    ''' </summary>
    Public Sub MCombox_Doctor(ByVal ComObj As Object, ByVal Ymd As String, Optional All As Boolean = False, Optional Hanbang As Boolean = False, Optional Listall As Boolean = False)
        Dim sql As String
        Dim dt As New DataTable

        sql = ""
        sql &= vbLf & "SELECT DISTINCT  doctor_code as Code, doctor_myung as Myung"
        sql &= vbLf & "FROM doctor"
        sql &= vbLf & "WHERE 1 = 1"
        ' All skips the kwamok split. Otherwise Hanbang picks codes from "80" upward, and the rest
        ' picks codes below "80".
        If All = False Then
            If Hanbang = False Then
                sql &= vbLf & " AND doctor_Kwamok < '80'"
            Else
                sql &= vbLf & " AND doctor_Kwamok >= '80'"
            End If
        End If
        sql &= vbLf & "  AND ((doctor_jungji = '' AND doctor_ymd <= '" & SqlValue(Ymd) & "' ) "
        sql &= vbLf & "    OR ( doctor_jungji <> '' AND doctor_ymd <= '" & SqlValue(Ymd) & "' AND doctor_jungji >= '" & SqlValue(Ymd) & "' ))"
        sql &= vbLf & "ORDER BY doctor_code"
        dt = modCommon.My_SELECT(modCommon.myCon, sql, modCommon.WSREC.DBDir)

        Dim dic As Dictionary(Of String, String)
        If dt.Rows.Count > 0 Then
            dic = New Dictionary(Of String, String)
            ' The "00" entry is added first, so SelectedIndex 0 below selects it when Listall is
            ' set.
            If Listall = True Then dic.Add("00", "00 전체")
            For Each row As DataRow In dt.Rows
                ' DISTINCT covers both code and name, so one code with two names would throw on
                ' Add.
                dic.Add(row("Code"), row("Code") & " " & row("Myung"))
            Next
            ComObj.DataSource = New BindingSource(dic, Nothing)
            ComObj.DisplayMember = "Value"
            ComObj.ValueMember = "Key"
            ComObj.SelectedIndex = 0
        End If
        dt = Nothing
    End Sub

    ''' <summary>
    ''' An empty result hides only ComboBox; LabObj keeps its state.
    ''' </summary>
    Public Sub MCombox_Saup(ByVal ComObj As Object, ByVal LabObj As Object, Optional tHanbang As Boolean = False)
        Dim dt As New DataTable
        Dim sql As String

        sql = ""
        sql &= vbLf & "SELECT DISTINCT doctor_saup"
        sql &= vbLf & "FROM doctor "
        If tHanbang = True Then
            sql += vbLf & " WHERE doctor_kwamok >= '80' "
        Else
            sql += vbLf & " WHERE doctor_kwamok < '80' "
        End If
        sql += vbLf & " ORDER BY doctor_saup ASC "
        dt = modCommon.My_SELECT(modCommon.myCon, sql, modCommon.WSREC.DBDir)
        If dt.Rows.Count = 0 Then
            ComObj.Visible = False
            Exit Sub
        End If

        Dim dic As New Dictionary(Of String, String)
        For Each row As DataRow In dt.Rows
            dic.Add(row("doctor_saup"), row("doctor_saup") & " 사업자")
        Next

        ComObj.DataSource = New BindingSource(dic, Nothing)
        ComObj.DisplayMember = "Value"
        ComObj.ValueMember = "Key"
        ComObj.SelectedIndex = 0
        ' With exactly one row the combo is still bound and selected, so SelectedValue remains
        ' readable while both controls are hidden.
        If dt.Rows.Count = 1 Then
            LabObj.Visible = False
            ComObj.Visible = False
        Else
            LabObj.Visible = True
            ComObj.Visible = True
        End If
        dt = Nothing
    End Sub

    ''' <summary>
    ''' Same as MCombox_Group but with prefix "16" and ordered by kt_code. SelectedIndex -1 leaves
    ''' nothing selected initially.
    ''' </summary>
    Public Sub MCombox_Kwamok(ByVal ComObj As Object)
        Dim sql As String
        Dim dt As New DataTable

        sql = ""
        sql &= vbLf & "SELECT mid(kt_code, 3,2) as Code, kt_myung as Myung"
        sql &= vbLf & "FROM kt"
        sql &= vbLf & "WHERE mid(kt_code,1,2) = '16'"
        sql &= vbLf & " AND mid(kt_code, 3,2) <> '00'"
        sql &= vbLf & "ORDER BY kt_code"
        dt = modCommon.My_SELECT(modCommon.myCon, sql, modCommon.WSREC.DBDir)

        Dim dic As Dictionary(Of String, String)
        If dt.Rows.Count > 0 Then
            dic = New Dictionary(Of String, String)
            For Each row As DataRow In dt.Rows
                dic.Add(row("Code"), row("Myung"))
            Next
            ComObj.DataSource = New BindingSource(dic, Nothing)
            ComObj.DisplayMember = "Value"
            ComObj.ValueMember = "Key"
            ComObj.SelectedIndex = -1
        End If
        dt = Nothing
    End Sub

    ''' <summary>
    ''' Gu 0 reformats the whole string as a number, so "0120305001" becomes 120305001 and then
    ''' "012/0305/001". Gu 1 takes characters 5-7, so "1203050" gives "050" and then "050호". Other
    ''' Gu values or an empty Str return the input unchanged. Non-numeric text makes CInt throw.
    ''' </summary>
    Public Function Bstrim(Str As String, Gu As Integer) As String
        If Str <> "" Then
            If Gu = 0 Then
                Str = Format(CInt(Str), "000/0000/000")
            ElseIf Gu = 1 Then
                Str = Format(CInt(Mid(Str, 5, 3)), "000호")
            End If
        End If
        Return Str
    End Function

    ''' <summary>
    ''' Fields with a prev prefix pair with the same-named current fields, which lets a caller
    ''' compare the old and new state of one slot.
    ''' </summary>
    Structure blRecord
        Dim blAuto As Double
        Dim prevChk As String
        Dim Chk As String
        Dim Gubun As String
        Dim Name As String
        Dim bGubun As String
        Dim bName As String
        Dim Calory As String
        Dim inUser As String
        Dim caUser As String
        Dim Memo As String
        Dim Cancel As String
        Dim oTime As String
        Dim Changed As String
        Dim prevGubun As String
        Dim prevName As String
        Dim prevBGubun As String
        Dim prevBName As String
        Dim prevCalory As String
        Dim prevMemo As String
        Dim prevChange As String

        Dim yCheck As String
        Dim yMemo As String
        Dim yUser As String
        Dim yDate As String
        Dim yupUser As String
        Dim yupDate As String
        Dim yDc As String
        Dim ydcUser As String
        Dim ydcDate As String
    End Structure

    ''' <summary>
    ''' Clears slots 0 to 3, so the array needs at least four elements.
    ''' </summary>
    Public Sub blRecordClear(blR() As blRecord)
        For ii As Integer = 0 To 3
            blRecordOneClear(blR(ii))
        Next
    End Sub

    ''' <summary>
    ''' Flag-like fields such as Chk, Cancel, Changed, yCheck, yDc and prevChange receive the number
    ''' 0, which is stored in these String fields as "0" rather than "".
    ''' </summary>
    Public Sub blRecordOneClear(ByRef blR As blRecord)
        blR.blAuto = 0
        blR.prevChk = 0
        blR.Chk = 0
        blR.Gubun = ""
        blR.Name = ""
        blR.bGubun = ""
        blR.bName = ""
        blR.Calory = ""
        blR.inUser = ""
        blR.caUser = ""
        blR.Memo = ""
        blR.Cancel = 0
        blR.oTime = ""
        blR.Changed = 0
        blR.yCheck = 0

        blR.yMemo = ""
        blR.yUser = ""
        blR.yDate = ""
        blR.yupUser = ""
        blR.yupDate = ""
        blR.yDc = 0
        blR.ydcUser = ""
        blR.ydcDate = ""

        blR.prevGubun = ""
        blR.prevName = ""
        blR.prevBGubun = ""
        blR.prevBName = ""
        blR.prevCalory = ""
        blR.prevMemo = ""
        blR.prevChange = 0
    End Sub

    ''' <summary>
    ''' Returns the bl_auto of the first row matching business, chart and day, or 0 when no row
    ''' matches.
    ''' </summary>
    Public Function blAutoSeek(ByVal Saup As String, ByVal Chart As String, ByVal Ymd As String) As Double
        Dim dt As New DataTable
        Dim sql As String

        sql = ""
        sql &= vbLf & "SELECT bl_auto"
        sql &= vbLf & "FROM besiklist "
        sql &= vbLf & "WHERE bl_saup = '" & SqlValue(Saup) & "' "
        sql &= vbLf & "  AND bl_chart = '" & SqlValue(Chart) & "' "
        sql &= vbLf & "  AND bl_ymd = '" & SqlValue(Ymd) & "' "
        dt = modCommon.My_SELECT(modCommon.myCon, sql, modCommon.WSREC.DBDir)
        If dt.Rows.Count = 0 Then
            blAutoSeek = 0
        Else
            blAutoSeek = dt.Rows(0)("bl_auto")
        End If
        dt = Nothing
    End Function

    Public Function foodTimeSeek(ByVal Code As String) As String
        Dim sql As String
        Dim dt As New DataTable

        sql = ""
        sql += vbLf & "SELECT kt_myung FROM kt "
        ' The code is prefixed with "27" to form the full kt_code. Because & "" turns a DBNull
        ' name into "", Trim never sees a null.
        sql += vbLf & "WHERE kt_code = '27" & SqlValue(Code) & "' "
        dt = modCommon.My_SELECT(modCommon.myCon, sql, modCommon.WSREC.DBDir)
        If dt.Rows.Count = 0 Then
            foodTimeSeek = ""
        Else
            foodTimeSeek = Trim(dt.Rows(0)("kt_myung") & "")
        End If
        dt = Nothing
    End Function

    ''' <summary>
    ''' Collects the bsb_index 2 wards of a station as a quoted, comma-separated list, such as
    ''' "'A1', 'A2'", in the shape of an SQL IN list. It returns "" when there are none.
    ''' </summary>
    Public Function stationSeek(ByVal Station As String) As String
        Dim dt As New DataTable
        Dim sql, strW As String

        strW = ""
        sql = ""
        sql &= vbLf & "SELECT bsb_ward"
        sql &= vbLf & " FROM bsbase"
        sql &= vbLf & "WHERE bsb_index = '2'"
        sql &= vbLf & "  AND bsb_station = '" & SqlValue(Station) & "'"
        sql &= vbLf & "ORDER BY bsb_ward ASC"
        dt = modCommon.My_SELECT(modCommon.myCon, sql, modCommon.WSREC.DBDir)

        If dt.Rows.Count = 0 Then
            dt = Nothing
            Return ""
        Else
            For ii As Integer = 0 To dt.Rows.Count - 1
                If Trim(strW) = "" Then
                    strW = "'" & Trim(dt.Rows(ii)("bsb_ward") & "") & "'"
                Else
                    strW &= ", '" & Trim(dt.Rows(ii)("bsb_ward") & "") & "'"
                End If
            Next
            dt = Nothing
            Return strW
        End If
    End Function

    ''' <summary>
    ''' Nothing becomes "", and other text has quotes and special characters escaped so it can sit
    ''' inside a single-quoted MySQL literal.
    ''' </summary>
    Private Function SqlValue(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(Value)
    End Function
End Module
