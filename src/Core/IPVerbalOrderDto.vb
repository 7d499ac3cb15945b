Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>A verbal order that carries investigations.</summary>
    Public Class IPVerbalOrderDto
        ''' <summary>
        ''' When IP_NO is Nothing, Save stores the consultation's admission number instead.
        ''' </summary>
        Public Property IP_NO As String
        ''' <summary>
        ''' When this is Nothing, Save falls back to the consultation's user code.
        ''' </summary>
        Public Property UserCode As String
        Public Property VOC_ADMDOCODE As String
        Public Property VOC_CALLDOCODE As String
        Public Property VOC_CALLUSCODE As String
        Public Property VOC_INSTRCTIONS As String
        Public Property VOC_VERIFYINSTR As String
        Public Property VOD_CALLDATE As Date
        ''' <summary>
        ''' When False, Save stores "N" and writes NULL for dblVerifUser, whatever that holds;
        ''' EyeWitnessChk governs EyeWitnessUser the same way.
        ''' </summary>
        Public Property dblVerifChk As Boolean
        Public Property dblVerifUser As String
        Public Property EyeWitnessChk As Boolean
        Public Property EyeWitnessUser As String
        ''' <summary>The verbal order's number, set by IPInvestigationBLL.Save.</summary>
        Public Property VON_SLNO As Long
    End Class

End Namespace
