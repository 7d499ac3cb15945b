Namespace Cylaza.Mediware.CAS.Core

    Public Class InvestigationDto

        ''' <summary>Procedure types; the values are those of the screen's type filter.</summary>
        Public Enum InvestigationType
            All = 0
            Laboratory = 1
            Radiology = 2
            InvestigativeProcedure = 3
            TreatmentProcedure = 4
            Template = 7
        End Enum

    End Class

End Namespace
