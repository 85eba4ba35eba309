Imports Cylaza.Mediware.CAS.Core
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain

    Public Class PatientBLL

        Private Const VisitsOfPatient As String = "ptc_ptno = @patient AND vsc_slno = ANY (string_to_array(@visits, ',')::integer[])"

        ''' <summary>The stored patient number for the typed one, or "" when no patient has it.</summary>
        Public Function PatientNumberConvert(ByVal patientNo As String) As String
            Dim table As DataTable = GetTable("SELECT ptc_ptno FROM patient WHERE upper(ptc_ptno) = upper(@patient)",
                                              Parameter("patient", patientNo.Trim()))
            Return If(table.Rows.Count = 0, "", table.Rows(0)("PTC_PTNO").ToString())
        End Function

        ''' <summary>
        ''' A row for each visit of the patient on the date: the patient's name, address and mobile, and
        ''' the visit's scheme (SCC_DESC, SC_CODE; null where it has none) and serial (VSC_SLNO).
        ''' </summary>
        Public Function GetPatientScheme(ByVal patientNo As String, ByVal visitDate As Date) As DataTable
            Return GetTable("SELECT p.ptc_ptname, p.ptc_address AS address, p.ptc_mobile, s.scc_desc, v.sc_code, v.vsc_slno" &
                            " FROM visit v JOIN patient p ON p.ptc_ptno = v.ptc_ptno LEFT JOIN scheme s ON s.sc_code = v.sc_code" &
                            " WHERE v.ptc_ptno = @patient AND v.vsc_date = @date ORDER BY v.vsc_slno",
                            Parameter("patient", patientNo), New NpgsqlParameter("date", NpgsqlTypes.NpgsqlDbType.Date) With {.Value = visitDate.Date})
        End Function

        ''' <summary>The patient's registration on the scheme at the hospital, with PTD_VALIDFROM and PTD_VALIDTO.</summary>
        Public Function GetPatientPayScheme(ByVal patientNo As String, ByVal schemeCode As String, ByVal hoCode As String) As DataTable
            Return GetTable("SELECT ptd_validfrom, ptd_validto FROM patient_scheme WHERE ptc_ptno = @patient AND sc_code = @scheme AND ho_code = @hocode",
                            Parameter("patient", patientNo), Parameter("scheme", schemeCode), Parameter("hocode", hoCode))
        End Function

        ''' <summary>
        ''' Puts dto.SchemeCode on the visits that dto.VisitNo lists. With isAllowEditSch the patient's
        ''' registration on that scheme, at the hospital in the settings, takes dto.Validfrom and
        ''' dto.Validto, and is added where there is none.
        ''' </summary>
        Public Function ChangePatientScheme(ByVal dto As ChangePatientDTO, ByVal isAllowEditSch As Boolean) As Boolean
            Dim statements As New List(Of NpgsqlCommand) From {
                Statement("UPDATE visit SET sc_code = @scheme WHERE " & VisitsOfPatient,
                          Parameter("scheme", dto.SchemeCode), Parameter("patient", dto.PatientNo), Parameter("visits", dto.VisitNo))}
            If isAllowEditSch Then
                statements.Add(Statement("INSERT INTO patient_scheme (ptc_ptno, sc_code, ho_code, ptd_validfrom, ptd_validto)" &
                                         " VALUES (@patient, @scheme, @hocode, @from, @to) ON CONFLICT (ptc_ptno, sc_code, ho_code)" &
                                         " DO UPDATE SET ptd_validfrom = excluded.ptd_validfrom, ptd_validto = excluded.ptd_validto",
                                         Parameter("patient", dto.PatientNo), Parameter("scheme", dto.SchemeCode), HospitalCode(),
                                         Parameter("from", dto.Validfrom), Parameter("to", dto.Validto)))
            End If
            Return RunInTransaction(statements.ToArray())
        End Function

        ''' <summary>
        ''' Takes the scheme off the visits that dto.VisitNo lists; with isAllowEditSch the patient's
        ''' registration on dto.SchemeCode, at the hospital in the settings, goes too.
        ''' </summary>
        Public Function RemovePatientScheme(ByVal dto As ChangePatientDTO, ByVal isAllowEditSch As Boolean) As Boolean
            Dim statements As New List(Of NpgsqlCommand) From {
                Statement("UPDATE visit SET sc_code = NULL WHERE " & VisitsOfPatient,
                          Parameter("patient", dto.PatientNo), Parameter("visits", dto.VisitNo))}
            If isAllowEditSch Then
                statements.Add(Statement("DELETE FROM patient_scheme WHERE ptc_ptno = @patient AND sc_code = @scheme AND ho_code = @hocode",
                                         Parameter("patient", dto.PatientNo), Parameter("scheme", dto.SchemeCode), HospitalCode()))
            End If
            Return RunInTransaction(statements.ToArray())
        End Function

        Private Function HospitalCode() As NpgsqlParameter
            Return Parameter("hocode", New SettingsBLL().GetHospitalSettings().HoCode)
        End Function

    End Class

End Namespace
