Namespace Cylaza.Mediware.CAS.Core

    Public Class InsuranceDto
        ''' <summary>The in-patient credit limit; 0 when none.</summary>
        Public Property IpMaxLimit As Decimal
    End Class

End Namespace
