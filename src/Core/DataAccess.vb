Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Runs the page's queries on the database that the connection string "LabDb" names, through
    ''' the ADO.NET provider that it names. Environment variables in the string (%LAB_DB%) are
    ''' expanded, so that each host can point the page at its own database file.
    ''' </summary>
    Friend Module DataAccess
        ''' <summary>
        ''' Fills a table from the query; values(0) is bound to @p0, values(1) to @p1 and so on.
        ''' </summary>
        Friend Function GetDataTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("LabDb")
            Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(setting.ProviderName)
            Dim table As New DataTable()
            Using connection As DbConnection = factory.CreateConnection()
                connection.ConnectionString = Environment.ExpandEnvironmentVariables(setting.ConnectionString)
                Using command As DbCommand = connection.CreateCommand()
                    command.CommandText = sql
                    For index As Integer = 0 To values.Length - 1
                        Dim parameter As DbParameter = command.CreateParameter()
                        parameter.ParameterName = "@p" & index
                        parameter.Value = If(values(index), DBNull.Value)
                        command.Parameters.Add(parameter)
                    Next
                    Using adapter As DbDataAdapter = factory.CreateDataAdapter()
                        adapter.SelectCommand = command
                        adapter.Fill(table)
                    End Using
                End Using
            End Using
            Return table
        End Function
    End Module
End Namespace
