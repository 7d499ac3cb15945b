Namespace Cylaza.Mediware.CAS.Core

    Public Class HospitalSettingsDto
        ''' <summary>Decimal places of amounts.</summary>
        Public Property HospitalDecimal As Integer = 2
        ''' <summary>"Y" hides the rates on the investigation screens.</summary>
        Public Property HideInvgstPrescRates As String = "N"
        ''' <summary>Saved investigations are sent to the performing department as requests.</summary>
        Public Property EnableInvgstRequest As Boolean
    End Class

End Namespace
