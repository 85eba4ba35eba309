Imports System.Configuration
Imports Npgsql

''' <summary>Rows that the tests make in the database that the connection string "Hospital" names.</summary>
Module TestData

    ''' <summary>Runs the SQL with values as @p0, @p1, ... and gives its first column of the first row.</summary>
    Function Sql(ByVal query As String, ByVal ParamArray values() As Object) As Object
        Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Hospital").ConnectionString)
            connection.Open()
            Using command As New NpgsqlCommand(query, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
                Next
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A new patient, with the hospital H1 in the settings and the schemes GEN and INS.</summary>
    Function NewPatient(Optional ByVal dead As Boolean = False) As String
        Sql("INSERT INTO hospital_settings SELECT 'H1', 4 WHERE NOT EXISTS (SELECT 1 FROM hospital_settings)")
        Sql("INSERT INTO scheme VALUES ('GEN', 'General'), ('INS', 'Insurance') ON CONFLICT DO NOTHING")
        Dim patientNo As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 12).ToUpperInvariant()
        Sql("INSERT INTO patient VALUES (@p0, 'Test Patient', '1 Test Street', '5550100', @p1)", patientNo, dead)
        Return patientNo
    End Function

    ''' <summary>A new visit of the patient on the date, with the scheme or none; gives its serial.</summary>
    Function NewVisit(ByVal patientNo As String, ByVal visitDate As Date, ByVal schemeCode As String) As Integer
        Return CInt(Sql("INSERT INTO visit (ptc_ptno, vsc_date, sc_code) VALUES (@p0, @p1::date, @p2::varchar) RETURNING vsc_slno",
                        patientNo, visitDate, schemeCode))
    End Function

    ''' <summary>The schemes of the patient's visits in serial order, "-" for none.</summary>
    Function SchemesOf(ByVal patientNo As String) As String
        Return Sql("SELECT string_agg(coalesce(sc_code, '-'), ',' ORDER BY vsc_slno) FROM visit WHERE ptc_ptno = @p0", patientNo).ToString()
    End Function

End Module
