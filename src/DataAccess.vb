Namespace Cylaza.Mediware.CAS.Domain
    ' Runs a query on the database that web.config's connection string names; args are @p0, @p1, ...
    Friend Module DataAccess
        ''' <summary>
        ''' Each call opens its own connection and disposes of it before returning, so callers get
        ''' back only a filled table that is no longer tied to the database.
        ''' </summary>
        Friend Function GetTable(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
            Dim dt As New DataTable
            Using con As New SqliteConnection(ConfigurationManager.ConnectionStrings("StoresDb").ConnectionString)
                Using cmd As New SqliteCommand(sql, con)
                    ' Parameters are bound by position: args(0) becomes @p0 and args(1) becomes
                    ' @p1, so the SQL's placeholders must follow the order of the arguments.
                    For i As Integer = 0 To args.Length - 1
                        cmd.Parameters.AddWithValue("@p" & i, args(i))
                    Next
                    Using da As New SqliteDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
            End Using
            Return dt
        End Function
    End Module
End Namespace
