Namespace Cylaza.Mediware.CAS.Domain

    Public Class IPDischargeBLL

        ''' <summary>"Discharged on dd/MM/yyyy" when the admission is discharged, else "".</summary>
        Public Function CheckDischarge(ByVal ipNo As String) As String
            ' The text is built in SQL. For an admission without a discharge date, or an unknown
            ' ipNo, no row comes back, Scalar gives Nothing, and "" is returned.
            Dim discharged As Object = Db.Scalar(
                "SELECT 'Discharged on ' || to_char(discharge_date, 'DD/MM/YYYY')
                   FROM ip_admission WHERE ip_no = @ip AND discharge_date IS NOT NULL", "ip", ipNo)
            If discharged Is Nothing Then Return ""
            Return CStr(discharged)
        End Function

    End Class

End Namespace
