Imports System.Configuration
Imports System.Data.Common
Imports System.IO
Imports System.Web.Hosting

Namespace MinoLix.Web

    ''' <summary>
    ''' The site's store, whose provider and database the "MinoLix" connection string names. The first
    ''' use after start applies App_Data/schema.sql, which creates the tables of a new database.
    ''' </summary>
    Friend NotInheritable Class DataStore
        Private Shared _schemaApplied As Boolean

        Private Shared Function Open() As DbConnection
            Dim settings As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("MinoLix")
            Dim connection As DbConnection = DbProviderFactories.GetFactory(settings.ProviderName).CreateConnection()
            connection.ConnectionString = settings.ConnectionString
            connection.Open()
            If Not _schemaApplied Then
                Using command As DbCommand = CreateCommand(connection, File.ReadAllText(HostingEnvironment.MapPath("~/App_Data/schema.sql")), New Object() {})
                    command.ExecuteNonQuery()
                End Using
                _schemaApplied = True
            End If
            Return connection
        End Function

        ''' <summary>
        ''' The values come in pairs of a parameter's name and its value, as "@id", 5.
        ''' </summary>
        Private Shared Function CreateCommand(ByVal connection As DbConnection, ByVal sql As String, ByVal values() As Object) As DbCommand
            Dim command As DbCommand = connection.CreateCommand()
            command.CommandText = sql
            For i As Integer = 0 To values.Length - 1 Step 2
                Dim parameter As DbParameter = command.CreateParameter()
                parameter.ParameterName = values(i)
                parameter.Value = values(i + 1)
                command.Parameters.Add(parameter)
            Next
            Return command
        End Function

        Public Shared Sub Execute(ByVal sql As String, ByVal ParamArray values() As Object)
            Using connection As DbConnection = Open(), command As DbCommand = CreateCommand(connection, sql, values)
                command.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' The first row's values, or Nothing when the query finds no row.
        ''' </summary>
        Public Shared Function Row(ByVal sql As String, ByVal ParamArray values() As Object) As Object()
            Using connection As DbConnection = Open(), command As DbCommand = CreateCommand(connection, sql, values), reader As DbDataReader = command.ExecuteReader()
                If Not reader.Read() Then Return Nothing
                Dim result(reader.FieldCount - 1) As Object
                reader.GetValues(result)
                Return result
            End Using
        End Function
    End Class

End Namespace
