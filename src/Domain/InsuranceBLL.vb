Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Looks up the inpatient maximum limit for one insurance serial number with a single scalar
    ''' query and returns it in a new InsuranceDto. When the query gives back Nothing, IpMaxLimit
    ''' keeps the DTO's default value.
    ''' </summary>
    Public Class InsuranceBLL

        ''' <summary>The insurance record; IpMaxLimit 0 when there is none.</summary>
        Public Function GetInsurancesByInsSlNo(ByVal insSlno As Long) As InsuranceDto
            Dim insurance As New InsuranceDto
            Dim limit As Object = Db.Scalar("SELECT ip_max_limit FROM insurance WHERE ins_slno = @ins", "ins", insSlno)
            If limit IsNot Nothing Then insurance.IpMaxLimit = CDec(limit)
            Return insurance
        End Function

    End Class

End Namespace
