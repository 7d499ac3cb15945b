Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>The radiology checklist of an ordered procedure; answers are "Y", "N" or empty.</summary>
    Public Class RadChecklist
        Public Property Plain As String
        Public Property IVContrast As String
        Public Property RectalContrast As String
        Public Property OralContrast As String
        Public Property Mannitol As String
        Public Property ProcCode As String
        ''' <summary>The item's serial in the order.</summary>
        Public Property RCOrder As Integer
    End Class

End Namespace
