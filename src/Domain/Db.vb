Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Runs parameterised SQL against the CAS database (connection string "CAS"). Parameters are
    ''' given as name/value pairs: Db.Table("... WHERE ip_no = @ip", "ip", ipNo). Nothing and
    ''' Date.MinValue are written as NULL.
    ''' </summary>
    Friend NotInheritable Class Db

        ''' <summary>
        ''' The constructor is private, so no instance can be made outside the class; everything
        ''' here is Shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Each call opens a new connection from the "CAS" connection string. The caller owns it
        ''' and must dispose it, as the overloads without a connection do with Using.
        ''' </summary>
        Friend Shared Function Open() As NpgsqlConnection
            Dim conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            conn.Open()
            Return conn
        End Function

        ''' <summary>
        ''' args alternates names and values. The loop stops at Length - 2, so a trailing name
        ''' without a value is dropped: 5 args give the pairs (0,1) and (2,3).
        ''' </summary>
        Friend Shared Function Command(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal sql As String, ByVal args() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, conn, tx)
            For i As Integer = 0 To args.Length - 2 Step 2
                Dim value As Object = args(i + 1)
                ' Date.MinValue is how the DTOs say "no date" (for example FutureReqDate), so it
                ' reaches the table as NULL rather than as a real date.
                If value Is Nothing OrElse (TypeOf value Is Date AndAlso CDate(value) = Date.MinValue) Then value = DBNull.Value
                cmd.Parameters.AddWithValue(CStr(args(i)), value)
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' Opens and closes its own connection; to read inside a transaction, use the overload that
        ''' takes conn and tx.
        ''' </summary>
        Friend Shared Function Table(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
            Using conn As NpgsqlConnection = Open()
                Return Table(conn, Nothing, sql, args)
            End Using
        End Function

        ''' <summary>
        ''' conn must already be open. When tx is given, the command runs as part of that
        ''' transaction.
        ''' </summary>
        Friend Shared Function Table(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
            Dim dt As New DataTable
            Using cmd As NpgsqlCommand = Command(conn, tx, sql, args)
                Using adapter As New NpgsqlDataAdapter(cmd)
                    adapter.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        ''' <summary>The first column of the first row, or Nothing.</summary>
        Friend Shared Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
            Using conn As NpgsqlConnection = Open()
                Return Scalar(conn, Nothing, sql, args)
            End Using
        End Function

        Friend Shared Function Scalar(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal sql As String, ByVal ParamArray args() As Object) As Object
            Using cmd As NpgsqlCommand = Command(conn, tx, sql, args)
                ' ExecuteScalar gives Nothing when there is no row and DBNull for a NULL column;
                ' both come back as Nothing, so callers test one value.
                Dim value As Object = cmd.ExecuteScalar()
                If IsDBNull(value) Then Return Nothing
                Return value
            End Using
        End Function

        ''' <summary>
        ''' Returns the count of rows affected, which callers test to see whether an UPDATE matched
        ''' anything.
        ''' </summary>
        Friend Shared Function Execute(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal sql As String, ByVal ParamArray args() As Object) As Integer
            Using cmd As NpgsqlCommand = Command(conn, tx, sql, args)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>A serial given as text ("12"), or 0 when it is empty or not a number.</summary>
        Friend Shared Function ToSerial(ByVal value As Object) As Long
            Dim result As Long
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            ' Text is trimmed and parsed invariantly, sign allowed: " 12 " gives 12 and "-5" gives
            ' -5; "12a", "" and numbers beyond Long's range give 0.
            If Long.TryParse(Convert.ToString(value, CultureInfo.InvariantCulture).Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, result) Then Return result
            Return 0
        End Function

        ''' <summary>A serial given as text, or Nothing (NULL) when it is empty or not a number.</summary>
        Friend Shared Function ToNullableSerial(ByVal value As Object) As Object
            Dim result As Long = ToSerial(value)
            ' Blank or unparsable text, and "0" itself, give 0 from ToSerial and so become
            ' Nothing, which Command writes as NULL. Negative numbers pass through.
            If result = 0 Then Return Nothing
            Return result
        End Function

        ''' <summary>
        ''' Flags are stored in the tables as "Y" / "N" text.
        ''' </summary>
        Friend Shared Function YN(ByVal flag As Boolean) As String
            Return If(flag, "Y", "N")
        End Function

    End Class

End Namespace
