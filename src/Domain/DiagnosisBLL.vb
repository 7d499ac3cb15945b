Namespace Cylaza.Mediware.CAS.Domain

    Public Class DiagnosisBLL

        ''' <summary>
        ''' Whether the procedure is mapped to one of the ICD codes. Only procedures have ICD
        ''' mappings here, so isMedicine must be False.
        ''' </summary>
        Public Function CheckIfProcMappedToICD(ByVal icdCodes As List(Of String), ByVal pdCode As String, ByVal isMedicine As Boolean) As Boolean
            If isMedicine Then Throw New NotSupportedException("ICD mappings are kept for procedures only.")
            If icdCodes Is Nothing OrElse icdCodes.Count = 0 Then Return False
            Return Db.Scalar(
                "SELECT 1 FROM procedure_icd WHERE pd_code = @pd AND icd_code = ANY(@icd) LIMIT 1",
                "pd", pdCode, "icd", icdCodes.ToArray()) IsNot Nothing
        End Function

    End Class

End Namespace
