Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Runs the screen's SQL on the PostgreSQL database that the connection string "Hospital" names.
    ''' </summary>
    Friend Module Database

        ''' <summary>
        ''' A Nothing value becomes DBNull.Value, which Npgsql sends as SQL NULL; an unset Date?
        ''' such as dto.Validfrom boxes to Nothing, so it is stored as NULL.
        ''' </summary>
        Friend Function Parameter(ByVal name As String, ByVal value As Object) As NpgsqlParameter
            Return New NpgsqlParameter(name, If(value, DBNull.Value))
        End Function

        ''' <summary>
        ''' Each call opens a fresh connection from the "Hospital" connection string, and the
        ''' callers dispose it with Using.
        ''' </summary>
        Private Function Open() As NpgsqlConnection
            Dim connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Hospital").ConnectionString)
            connection.Open()
            Return connection
        End Function

        ''' <summary>
        ''' The reader is loaded whole before the connection closes, so the returned table stays
        ''' usable. Columns keep PostgreSQL's lower-case names, and callers read them in upper case,
        ''' which DataTable's case-insensitive column lookup accepts.
        ''' </summary>
        Friend Function GetTable(ByVal sql As String, ByVal ParamArray parameters() As NpgsqlParameter) As DataTable
            Dim table As New DataTable
            Using connection As NpgsqlConnection = Open(), command As New NpgsqlCommand(sql, connection)
                command.Parameters.AddRange(parameters)
                Using reader As NpgsqlDataReader = command.ExecuteReader()
                    table.Load(reader)
                End Using
            End Using
            Return table
        End Function

        ''' <summary>Runs the statements in one transaction: True when all are done, else False and logged.</summary>
        Friend Function RunInTransaction(ByVal ParamArray statements() As NpgsqlCommand) As Boolean
            Try
                ' Statement builds commands with no connection. Each one is bound here to the one
                ' connection whose transaction is open, and they run in the order given.
                Using connection As NpgsqlConnection = Open(), transaction As NpgsqlTransaction = connection.BeginTransaction()
                    For Each command As NpgsqlCommand In statements
                        command.Connection = connection
                        command.ExecuteNonQuery()
                    Next
                    ' Commit is reached only when every statement has run. If one throws, the
                    ' transaction is disposed uncommitted and rolled back, so a failing INSERT
                    ' also undoes the visit UPDATE before it.
                    transaction.Commit()
                End Using
                Return True
            Catch ex As Exception
                Dim genFunction As New GenFunction
                genFunction.AddToLogFile("Method : RunInTransaction , Exception: " & ex.Message, ex, "", "")
                Return False
            End Try
        End Function

        Friend Function Statement(ByVal sql As String, ByVal ParamArray parameters() As NpgsqlParameter) As NpgsqlCommand
            Dim command As New NpgsqlCommand(sql)
            command.Parameters.AddRange(parameters)
            Return command
        End Function

    End Module

End Namespace
