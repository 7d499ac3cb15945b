Namespace Cylaza.Mediware.CAS.Domain

    Public Class InvestigationBLL

        ''' <summary>"Y" when the procedure needs remarks, else "N".</summary>
        Public Function CheckRemarksRequired(ByVal pdCode As String) As String
            Dim required As Object = Db.Scalar("SELECT remarks_required FROM procedure_master WHERE pd_code = @pd", "pd", pdCode)
            If required Is Nothing Then Return "N"
            Return CStr(required)
        End Function

        ''' <summary>
        ''' The procedure's normal rate (PDN_RATE): the hospital's rate, else its base rate. No row
        ''' when the procedure has neither.
        ''' </summary>
        Public Function CheckNNullPdCode(ByVal pdCode As String, ByVal hoCode As String) As DataTable
            Return Db.Table(
                "SELECT p.pd_code AS ""PDCODE"", COALESCE(h.pdn_rate, p.base_rate) AS ""PDN_RATE""
                   FROM procedure_master p
                   LEFT JOIN procedure_hospital_rate h ON h.pd_code = p.pd_code AND h.ho_code = @ho
                  WHERE p.pd_code = @pd AND COALESCE(h.pdn_rate, p.base_rate) IS NOT NULL",
                "pd", pdCode, "ho", hoCode)
        End Function

    End Class

End Namespace
