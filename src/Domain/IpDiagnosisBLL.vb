Namespace Cylaza.Mediware.CAS.Domain

    Public Class IpDiagnosisBLL

        ''' <summary>
        ''' The admission's diagnoses (ICD_CODE, ICD_DESC, PRINCIPAL), principal first. Diagnoses
        ''' belong to the admission, so opnKey, fromDate, doCode and diagType are taken for the
        ''' callers' sake and do not narrow the list.
        ''' </summary>
        Public Function LoadDiagnosis(ByVal ptNo As String, ByVal opnKey As Long, ByVal fromDate As Object, ByVal doCode As String,
                                      ByVal ipNo As String, Optional ByVal diagType As String = "") As DataTable
            Return Db.Table(
                "SELECT d.icd_code AS ""ICD_CODE"", m.icd_desc AS ""ICD_DESC"", d.principal AS ""PRINCIPAL""
                   FROM ip_diagnosis d JOIN icd_master m ON m.icd_code = d.icd_code
                  WHERE d.ip_no = @ip AND d.pt_no = @pt
                  ORDER BY d.principal DESC, d.dg_slno", "ip", ipNo, "pt", ptNo)
        End Function

        ''' <summary>The admission's principal diagnoses.</summary>
        Public Function CheckPrimaryDiagnosis(ByVal ipNo As String) As DataTable
            Return Db.Table(
                "SELECT d.icd_code AS ""ICD_CODE"", m.icd_desc AS ""ICD_DESC""
                   FROM ip_diagnosis d JOIN icd_master m ON m.icd_code = d.icd_code
                  WHERE d.ip_no = @ip AND d.principal = 'Y'
                  ORDER BY d.dg_slno", "ip", ipNo)
        End Function

    End Class

End Namespace
