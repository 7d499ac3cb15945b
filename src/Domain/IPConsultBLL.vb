Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Read-only queries over ip_admission and ip_consultation; each public method opens and closes
    ''' its own connection.
    ''' </summary>
    Public Class IPConsultBLL

        ''' <summary>The admission: INS_SLNO, SC_CODE, RC_CODE, BD_CODE (NULL when absent).</summary>
        Public Function Get_IPAdmissDetails(ByVal ipNo As String) As DataTable
            ' The aliases are quoted so the DataTable keeps upper-case column names (PostgreSQL
            ' folds unquoted ones to lower case). An unknown ipNo gives an empty table.
            Return Db.Table(
                "SELECT ip_no AS ""IP_NO"", pt_no AS ""PT_NO"", ins_slno AS ""INS_SLNO"", sc_code AS ""SC_CODE"",
                        rc_code AS ""RC_CODE"", bd_code AS ""BD_CODE"", admit_date AS ""ADMIT_DATE""
                   FROM ip_admission WHERE ip_no = @ip", "ip", ipNo)
        End Function

        ''' <summary>The doctor's latest consultation of the admission; OpnKey 0 when none.</summary>
        Public Function GetIPConsultation(ByVal ipNo As String, ByVal ptNo As String, ByVal doCode As String) As IPConsultDto
            ' Passes empty CV / TR serials, which switches that narrowing off, so the result is
            ' the doctor's latest consultation whatever its serials.
            Return GetIPConsultation(ipNo, ptNo, doCode, Date.Now, "", "", Date.MinValue)
        End Function

        ''' <summary>
        ''' The doctor's latest consultation of the admission, narrowed to the CV / TR serials when
        ''' they are given. currentTime and visitDate are taken for the callers' sake and not used.
        ''' </summary>
        Public Function GetIPConsultation(ByVal ipNo As String, ByVal ptNo As String, ByVal doCode As String, ByVal currentTime As Date,
                                          ByVal cvSlno As String, ByVal trSlno As String, ByVal visitDate As Date) As IPConsultDto
            ' This connection has no transaction; Find does not close the connection it is given.
            Using conn As NpgsqlConnection = Db.Open()
                Return Find(conn, Nothing, ipNo, ptNo, doCode, cvSlno, trSlno)
            End Using
        End Function

        ' Also used by IPInvestigationBLL.Save, inside its transaction.
        Friend Shared Function Find(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal ipNo As String, ByVal ptNo As String,
                                    ByVal doCode As String, ByVal cvSlno As String, ByVal trSlno As String) As IPConsultDto
            Dim consult As New IPConsultDto
            ' An empty @cv or @tr switches its filter off: with cvSlno "" any cv_slno matches,
            ' with "CV1" only that serial does. Nothing is turned into "" first, because comparing
            ' a NULL parameter with '' gives NULL and would drop every row. On equal opn_date the
            ' higher opn_key wins.
            Dim dt As DataTable = Db.Table(conn, tx,
                "SELECT opn_key, opn_date, do_code, ip_no, pt_no, cv_slno, tr_slno, ins_slno, bd_code, priority, other_invgst, usr_code
                   FROM ip_consultation
                  WHERE ip_no = @ip AND pt_no = @pt AND do_code = @do
                    AND (@cv = '' OR cv_slno = @cv) AND (@tr = '' OR tr_slno = @tr)
                  ORDER BY opn_date DESC, opn_key DESC LIMIT 1",
                "ip", ipNo, "pt", ptNo, "do", doCode, "cv", If(cvSlno, "").Trim(), "tr", If(trSlno, "").Trim())
            ' With no row, the DTO keeps its defaults (OpnKey 0, Priority "L"), which SaveHeader
            ' takes to mean there is no header yet.
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                consult.OpnKey = CLng(row("opn_key"))
                consult.VisitDate = CDate(row("opn_date"))
                consult.DoctorCode = CStr(row("do_code"))
                consult.VisitSlNo = CStr(row("ip_no"))
                consult.PatientNo = CStr(row("pt_no"))
                ' Nullable columns are mapped to "" so callers never meet DBNull. The key, date,
                ' codes and priority above are converted directly.
                consult.CVSlno = If(IsDBNull(row("cv_slno")), "", CStr(row("cv_slno")))
                consult.TRSlno = If(IsDBNull(row("tr_slno")), "", CStr(row("tr_slno")))
                consult.InsuranceNo = If(IsDBNull(row("ins_slno")), "", CStr(row("ins_slno")))
                consult.BedCode = If(IsDBNull(row("bd_code")), "", CStr(row("bd_code")))
                consult.Priority = CStr(row("priority"))
                consult.IPOthrInvestigation = If(IsDBNull(row("other_invgst")), "", CStr(row("other_invgst")))
                consult.UserCode = If(IsDBNull(row("usr_code")), "", CStr(row("usr_code")))
            End If
            Return consult
        End Function

    End Class

End Namespace
