Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Reads hospital-wide and per-doctor settings into new DTOs, one query each.
    ''' GetHospitalSettings takes the first hospital_settings row by ho_code. It sets
    ''' EnableInvgstRequest to True only for exactly "Y", and keeps hide_invgst_presc_rates as text.
    ''' GetDoctorSettings reads the row for the given doctor code, converting six flag columns with
    ''' CBool and copying two as strings. Only the first row of each result is used. When a query
    ''' returns no rows, the DTO is returned as constructed. The two methods share no state and can
    ''' be called in any order.
    ''' </summary>
    Public Class SettingsBLL

        ''' <summary>
        ''' The hospital settings record (one per installation); defaults when there is none.
        ''' </summary>
        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim settings As New HospitalSettingsDto
            Dim dt As DataTable = Db.Table(
                "SELECT hospital_decimal, hide_invgst_presc_rates, enable_invgst_request
                   FROM hospital_settings ORDER BY ho_code LIMIT 1")
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                settings.HospitalDecimal = CInt(row("hospital_decimal"))
                settings.HideInvgstPrescRates = CStr(row("hide_invgst_presc_rates"))
                settings.EnableInvgstRequest = (CStr(row("enable_invgst_request")) = "Y")
            End If
            Return settings
        End Function

        ''' <summary>The doctor's settings; all off when the doctor has no record.</summary>
        Public Function GetDoctorSettings(ByVal doCode As String) As DoctorSettingsDto
            Dim settings As New DoctorSettingsDto
            Dim dt As DataTable = Db.Table(
                "SELECT show_all_invgst, hide_prescription_columns, show_proc_via_icd, enable_proc_rate_editing,
                        load_dept_wise_prcd_and_medc, any_where_search, doctor_diag_mandatory, show_secondary_desc
                   FROM doctor_settings WHERE do_code = @do", "do", doCode)
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                settings.ShowAllInvgst = CBool(row("show_all_invgst"))
                settings.HidePrescriptionColumns = CBool(row("hide_prescription_columns"))
                settings.ShowProcViaICD = CBool(row("show_proc_via_icd"))
                settings.EnableProcRateEditing = CBool(row("enable_proc_rate_editing"))
                settings.LoadDeptWisePrcdAndMedc = CBool(row("load_dept_wise_prcd_and_medc"))
                settings.AnyWhereSearch = CBool(row("any_where_search"))
                settings.DoctorDiagMandatory = CStr(row("doctor_diag_mandatory"))
                settings.ShowSecondaryDesc = CStr(row("show_secondary_desc"))
            End If
            Return settings
        End Function

    End Class

End Namespace
