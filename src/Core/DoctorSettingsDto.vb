Namespace Cylaza.Mediware.CAS.Core

    Public Class DoctorSettingsDto
        Public Property ShowAllInvgst As Boolean
        Public Property HidePrescriptionColumns As Boolean
        Public Property ShowProcViaICD As Boolean
        Public Property EnableProcRateEditing As Boolean
        Public Property LoadDeptWisePrcdAndMedc As Boolean
        Public Property AnyWhereSearch As Boolean
        ''' <summary>"Y" when a principal diagnosis is required before investigations.</summary>
        Public Property DoctorDiagMandatory As String = "N"
        ''' <summary>"Y" shows the procedures' secondary description.</summary>
        Public Property ShowSecondaryDesc As String = "N"
    End Class

End Namespace
