''' <summary>
''' The test database (connection string "CAS" of the tests' App.config, the one the test site
''' uses): Reset empties every table and loads tests/seed.sql; the rest run parameterised SQL
''' with name/value pairs.
''' </summary>
Public Module TestDb
    Private Function Command(ByVal conn As NpgsqlConnection, ByVal sql As String, ByVal args() As Object) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(sql, conn)
        For i As Integer = 0 To args.Length - 2 Step 2
            cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
        Next
        Return cmd
    End Function

    Private Function Open() As NpgsqlConnection
        Dim conn As New NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
        conn.Open()
        Return conn
    End Function

    Public Sub Execute(ByVal sql As String, ByVal ParamArray args() As Object)
        Using conn = Open(), cmd = Command(conn, sql, args)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using conn = Open(), cmd = Command(conn, sql, args)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function Table(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Dim dt As New DataTable
        Using conn = Open(), cmd = Command(conn, sql, args), adapter As New NpgsqlDataAdapter(cmd)
            adapter.Fill(dt)
        End Using
        Return dt
    End Function

    Public Sub Reset()
        Dim tables = Table("SELECT string_agg(tablename, ', ') FROM pg_tables WHERE schemaname = 'public'").Rows(0)(0)
        Execute("TRUNCATE " & tables & " RESTART IDENTITY CASCADE")
        Execute(System.IO.File.ReadAllText(System.IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "seed.sql")))
    End Sub

    ''' <summary>D1's consultation of ipNo, opened today; its OpnKey.</summary>
    Public Function AddConsultation(Optional ByVal ipNo As String = "IP1", Optional ByVal otherInvestigations As String = Nothing) As Long
        Return Scalar("INSERT INTO ip_consultation (ip_no, pt_no, do_code, opn_date, other_invgst, usr_code, upd_date) " &
                      "VALUES (@ip, 'P1', 'D1', LOCALTIMESTAMP, @other, 'U1', LOCALTIMESTAMP) RETURNING opn_key", "ip", ipNo, "other", otherInvestigations)
    End Function

    ''' <summary>A saved request of pdCode in the consultation, billed when asked; its PRSlno.</summary>
    Public Function AddRequest(ByVal opnKey As Long, ByVal pdCode As String, ByVal rate As Decimal, Optional ByVal billed As Boolean = False,
                               Optional ByVal priority As String = "L", Optional ByVal scheme As String = "N") As Long
        Dim prSlno As Long = Scalar("INSERT INTO ip_invgst_request (opn_key, ip_no, pt_no, do_code, pd_code, item_slno, req_date, rate, " &
            "insurance_covered, priority, usr_code, ent_date) SELECT @opn, ip_no, pt_no, do_code, @pd, " &
            "(SELECT count(*) + 1 FROM ip_invgst_request WHERE opn_key = @opn), LOCALTIMESTAMP, @rate, @scheme, @priority, 'U1', LOCALTIMESTAMP " &
            "FROM ip_consultation WHERE opn_key = @opn RETURNING pr_slno", "opn", opnKey, "pd", pdCode, "rate", rate, "scheme", scheme, "priority", priority)
        If billed Then AddBill(pdCode, prSlno, 0)
        Return prSlno
    End Function

    ''' <summary>A bill of pdCode for P1 in IP1, daysAgo days ago, of the request prSlno (or of none).</summary>
    Public Sub AddBill(ByVal pdCode As String, ByVal prSlno As Object, ByVal daysAgo As Integer)
        Execute("INSERT INTO ip_bill_item (bill_no, pt_no, ip_no, pd_code, pr_slno, bill_date) " &
                "VALUES ('B1', 'P1', 'IP1', @pd, @pr, LOCALTIMESTAMP - make_interval(days => @days))", "pd", pdCode, "pr", prSlno, "days", daysAgo)
    End Sub
End Module
