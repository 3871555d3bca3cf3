''' <summary>
''' 식이일괄등록 시작: talreTia.exe 사용자ID [양한방코드 1=양방(기본) 2=한방]
''' </summary>
Module Program
    ''' <summary>
    ''' CreateScreen returns Nothing for an unknown user, so the message loop runs only when a user
    ''' row was found.
    ''' </summary>
    Sub Main(args As String())
        Application.EnableVisualStyles()
        Dim form As frmDaysBesik = CreateScreen(args)
        If form IsNot Nothing Then Application.Run(form)
    End Sub

    ''' <summary> 연결을 열고 사용자를 읽어 화면을 만든다. 없는 사용자이면 메시지 후 Nothing. </summary>
    Friend Function CreateScreen(args As String()) As frmDaysBesik
        myCon = New MySqlConnection(My.Settings.ConnectionString)
        myCon.Open()
        ' DBDir is taken from the database named in the connection string; My_SELECT and
        ' QueryTable switch to it before each call.
        WSREC.DBDir = myCon.Database
        WSREC.Setup231 = My.Settings.Setup231

        Dim userId As String = If(args.Length > 0, args(0), "")
        Dim dt As DataTable = QueryTable("SELECT us_id, us_name, us_bu, us_jinchal, us_aprint FROM userlist WHERE us_id = @userId", New With {userId})
        If dt.Rows.Count = 0 Then
            Msg("등록되지 않은 사용자입니다. (" & userId & ")")
            Return Nothing
        End If

        Dim form As New frmDaysBesik
        With dt.Rows(0)
            form.mUsrR.ID = .Item("us_id") & ""
            form.mUsrR.Name = .Item("us_name") & ""
            form.mUsrR.Bu = .Item("us_bu") & ""
            form.mUsrR.Jinchal = .Item("us_jinchal") & ""
            form.mUsrR.aPrint = .Item("us_aprint") & ""
        End With
        ' Only a second argument of exactly "2" picks the 한방 side; a missing or any other value
        ' gives "1". For example, "talreTia.exe A01 2" opens 한방식이등록.
        form.YangHanCode = If(args.Length > 1 AndAlso args(1) = "2", "2", "1")
        Return form
    End Function
End Module
