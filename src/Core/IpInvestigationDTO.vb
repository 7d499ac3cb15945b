Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>One procedure of an investigation order.</summary>
    Public Class IpInvestigationDTO
        Public Property ProcedureCode As String
        Public Property ProcedureName As String
        Public Property Remarks As String
        Public Property OutletCode As String
        Public Property ApprovalReq As Boolean
        ''' <summary>"Y" when the admission's insurance covers it.</summary>
        Public Property InsuranceCoverd As String
        ''' <summary>False for a new item, True for a saved one.</summary>
        Public Property ItemEditted As Boolean
        Public Property VisitDate As Date
        Public Property Removed As Boolean
        Public Property Rate As Decimal
        ''' <summary>"Y" when the doctor changed the normal rate.</summary>
        Public Property DocRateEdited As String
        Public Property UserCode As String
        Public Property InsuranceSlno As String
        Public Property Schemecode As String
        Public Property RoomCode As String
        Public Property Serialno As Integer
        Public Property CVSlno As String
        Public Property TRSlno As String
        ''' <summary>The saved request's serial; empty for a new item.</summary>
        Public Property PRSlno As String
        ''' <summary>Date.MinValue when it is not a future request.</summary>
        Public Property FutureReqDate As Date
        Public Property Requesteddate As Date
        Public Property ProcdPriority As String
        Public Property lstPathology As New List(Of PathologyDTO)
        Public Property RadChecklist As New List(Of Global.Cylaza.Mediware.CAS.Core.RadChecklist)
    End Class

End Namespace
