Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>A scheme change or removal for the listed visits of a patient.</summary>
    Public Class ChangePatientDTO
        Public Property PatientNo As String
        Public Property SchemeCode As String
        Public Property PrevSchemeCode As String
        ''' <summary>The visits' serials (VSC_SLNO), comma-separated.</summary>
        Public Property VisitNo As String
        Public Property Validfrom As Date?
        Public Property Validto As Date?
    End Class

    ''' <summary>The hospital's settings row.</summary>
    Public Class HospitalSettingsDto
        Public Property HoCode As String
        ''' <summary>The first month of the financial year (HON_FMONTH), 1 to 12.</summary>
        Public Property FMonth As Integer
    End Class

End Namespace
