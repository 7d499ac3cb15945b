Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>A pathology request form of an ordered procedure.</summary>
    Public Class PathologyDTO
        ''' <summary>
        ''' Save does not read this: the stored form is keyed by the item's request serial, and its
        ''' procedure code comes from the ordered item.
        ''' </summary>
        Public Property ProcedureCode As String
        Public Property RequestType As String
        Public Property Specimen As String
        Public Property Diagnosis As String
        Public Property ClinicalDetail As String
        Public Property Radiologyfinding As String
        Public Property PreOperativeFind As String
        ''' <summary>
        ''' Stored as "Y" or "N"; IsfutureBiopsy is stored the same way.
        ''' </summary>
        Public Property IsPrevBiopsy As Boolean
        Public Property PrevBiopsyDetail As String
        Public Property IsfutureBiopsy As Boolean
        Public Property futureBiopsyDetail As String
        Public Property haematologyDetail As String
        Public Property Comments As String
        ''' <summary>
        ''' Date.MinValue is stored as the save time.
        ''' </summary>
        Public Property Pathdate As Date
    End Class

End Namespace
