Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports Xunit

''' <summary>The patient and scheme rules of the Domain classes, on a real PostgreSQL.</summary>
Public Class DomainTests

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test gets its own PatientBLL.
    ''' </summary>
    Private ReadOnly patientBLL As New PatientBLL

    <Fact>
    Public Sub PatientNumbersAreLookedUpAndTheDeadAreKnown()
        ' NewPatient makes a unique upper-case number each time, so tests sharing the database
        ' don't see one another's rows.
        Dim living As String = NewPatient()
        Dim dead As String = NewPatient(dead:=True)
        ' Lower-casing the number checks that the lookup ignores case and returns the number as
        ' stored.
        Assert.Equal(living, patientBLL.PatientNumberConvert(living.ToLowerInvariant()))
        Assert.Equal("", patientBLL.PatientNumberConvert("NO-SUCH-PATIENT"))
        Dim registrationBLL As New RegistrationBLL
        Assert.Equal("0", registrationBLL.CheckDeathOfPatient(living, 0))
        Assert.NotEqual("0", registrationBLL.CheckDeathOfPatient(dead, 0))
    End Sub

    <Fact>
    Public Sub GetPatientSchemeGivesTheVisitsOnTheDateWithTheirSchemes()
        Dim patientNo As String = NewPatient()
        Dim withScheme As Integer = NewVisit(patientNo, Date.Today, "GEN")
        Dim withoutScheme As Integer = NewVisit(patientNo, Date.Today, Nothing)
        NewVisit(patientNo, Date.Today.AddDays(-1), "GEN")

        ' The date goes as text, and Visual Basic's implicit conversion turns it into the Date
        ' that GetPatientScheme expects.
        Dim visits As DataTable = patientBLL.GetPatientScheme(patientNo, Date.Today.ToString("yyyy-MM-dd"))

        ' Yesterday's visit is filtered out by date. Rows come in serial order, so the visit made
        ' first, with GEN, is row 0, and the one with no scheme comes through the LEFT JOIN with
        ' null scheme columns.
        Assert.Equal(2, visits.Rows.Count)
        Assert.Equal("Test Patient", visits.Rows(0)("PTC_PTNAME"))
        Assert.Equal("1 Test Street", visits.Rows(0)("ADDRESS"))
        Assert.Equal("5550100", visits.Rows(0)("PTC_MOBILE"))
        Assert.Equal("General", visits.Rows(0)("SCC_DESC"))
        Assert.Equal("GEN", visits.Rows(0)("SC_CODE"))
        Assert.Equal(withScheme, CInt(visits.Rows(0)("VSC_SLNO")))
        Assert.True(IsDBNull(visits.Rows(1)("SC_CODE")))
        Assert.Equal(withoutScheme, CInt(visits.Rows(1)("VSC_SLNO")))
    End Sub

    <Fact>
    Public Sub ChangeWithoutValidityPutsTheSchemeOnTheListedVisitsOnly()
        Dim patientNo As String = NewPatient()
        Dim first As Integer = NewVisit(patientNo, Date.Today, "GEN")
        Dim second As Integer = NewVisit(patientNo, Date.Today, Nothing)
        ' This visit is left out of VisitNo, so it keeps GEN and the result ends in it.
        NewVisit(patientNo, Date.Today, "GEN")

        Dim dto As New ChangePatientDTO With {.PatientNo = patientNo, .SchemeCode = "INS", .VisitNo = first & "," & second}
        Assert.True(patientBLL.ChangePatientScheme(dto, False))

        Assert.Equal("INS,INS,GEN", SchemesOf(patientNo))
        ' With isAllowEditSch False only the visits change, and no registration is written.
        Assert.Equal(0, patientBLL.GetPatientPayScheme(patientNo, "INS", "H1").Rows.Count)
    End Sub

    <Fact>
    Public Sub ChangeWithValidityAddsThenUpdatesTheRegistration()
        Dim patientNo As String = NewPatient()
        Dim visit As Integer = NewVisit(patientNo, Date.Today, "GEN")
        Dim dto As New ChangePatientDTO With {.PatientNo = patientNo, .SchemeCode = "INS", .VisitNo = visit.ToString(),
                                              .Validfrom = #1/1/2026#, .Validto = #12/31/2026#}

        Assert.True(patientBLL.ChangePatientScheme(dto, True))
        Dim registration As DataTable = patientBLL.GetPatientPayScheme(patientNo, "INS", "H1")
        Assert.Equal(#1/1/2026#, registration.Rows(0)("PTD_VALIDFROM"))
        Assert.Equal(#12/31/2026#, registration.Rows(0)("PTD_VALIDTO"))

        ' Parameter turns the now empty Validfrom into NULL. ON CONFLICT updates the existing row,
        ' so the count stays 1 and its start becomes null.
        dto.Validfrom = Nothing
        Assert.True(patientBLL.ChangePatientScheme(dto, True))
        registration = patientBLL.GetPatientPayScheme(patientNo, "INS", "H1")
        Assert.Equal(1, registration.Rows.Count)
        Assert.True(IsDBNull(registration.Rows(0)("PTD_VALIDFROM")))
        Assert.Equal("INS", SchemesOf(patientNo))
    End Sub

    <Fact>
    Public Sub ChangeToASchemeThatDoesNotExistFailsAndChangesNothing()
        Dim patientNo As String = NewPatient()
        Dim visit As Integer = NewVisit(patientNo, Date.Today, "GEN")
        ' NONE is not among the schemes NewPatient adds. The change is expected to fail, and the
        ' visit's UPDATE, run first in the same transaction, must be rolled back with it.
        Dim dto As New ChangePatientDTO With {.PatientNo = patientNo, .SchemeCode = "NONE", .VisitNo = visit.ToString()}

        Assert.False(patientBLL.ChangePatientScheme(dto, True))
        Assert.Equal("GEN", SchemesOf(patientNo))
    End Sub

    <Fact>
    Public Sub RemoveTakesTheSchemeOffTheVisitsAndTheRegistrationWithIt()
        Dim patientNo As String = NewPatient()
        Dim visit As Integer = NewVisit(patientNo, Date.Today, "GEN")
        NewVisit(patientNo, Date.Today, "GEN")
        Dim dto As New ChangePatientDTO With {.PatientNo = patientNo, .SchemeCode = "GEN", .VisitNo = visit.ToString()}
        ' The change with validity first adds the GEN registration, so the removal has a row to
        ' delete.
        Assert.True(patientBLL.ChangePatientScheme(dto, True))

        Assert.True(patientBLL.RemovePatientScheme(dto, True))

        ' Only the listed visit loses its scheme, giving "-" for it and GEN for the other.
        Assert.Equal("-,GEN", SchemesOf(patientNo))
        Assert.Equal(0, patientBLL.GetPatientPayScheme(patientNo, "GEN", "H1").Rows.Count)
    End Sub

End Class
