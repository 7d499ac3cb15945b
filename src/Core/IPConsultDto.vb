Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>A doctor's consultation of an admission (the order header).</summary>
    Public Class IPConsultDto
        ''' <summary>The consultation's key; 0 when there is none.</summary>
        Public Property OpnKey As Long
        Public Property VisitDate As Date
        Public Property CurrentDateTime As Date
        Public Property DoctorCode As String
        ''' <summary>The admission (IP) number.</summary>
        Public Property VisitSlNo As String
        Public Property PatientNo As String
        Public Property UserCode As String
        Public Property InsuranceNo As String
        Public Property CVSlno As String
        Public Property TRSlno As String
        Public Property IPOthrInvestigation As String
        ''' <summary>L routine, H urgent, S.</summary>
        Public Property Priority As String = "L"
        Public Property BedCode As String
    End Class

End Namespace
