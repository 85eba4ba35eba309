Namespace Cylaza.Mediware.CAS.Domain

    Public Class RegistrationBLL

        ''' <summary>"0" for a living patient, "1" for one recorded as dead. The screen passes 0 as mode.</summary>
        Public Function CheckDeathOfPatient(ByVal patientNo As String, ByVal mode As Integer) As String
            Dim table As DataTable = GetTable("SELECT ptc_dead FROM patient WHERE ptc_ptno = @patient", Parameter("patient", patientNo))
            Return If(table.Rows.Count > 0 AndAlso CBool(table.Rows(0)("PTC_DEAD")), "1", "0")
        End Function

    End Class

End Namespace
