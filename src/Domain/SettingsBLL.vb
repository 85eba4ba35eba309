Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    Public Class SettingsBLL

        ''' <summary>The hospital's settings row; an empty DTO when there is none.</summary>
        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim settings As New HospitalSettingsDto
            Dim table As DataTable = GetTable("SELECT ho_code, hon_fmonth FROM hospital_settings LIMIT 1")
            If table.Rows.Count > 0 Then
                settings.HoCode = table.Rows(0)("HO_CODE").ToString()
                settings.FMonth = CInt(table.Rows(0)("HON_FMONTH"))
            End If
            Return settings
        End Function

    End Class

    Public Class OPAdvanceBLL

        ''' <summary>The first month of the financial year, from the hospital's settings.</summary>
        Public Function GetHON_FMONTH() As Integer
            Return New SettingsBLL().GetHospitalSettings().FMonth
        End Function

    End Class

    Public Class OPPettyCashBLL

        ''' <summary>The database's current date.</summary>
        Public Function GetDate() As Date
            Return CDate(GetTable("SELECT CURRENT_DATE").Rows(0)(0))
        End Function

    End Class

End Namespace
