Imports System.Data.Common
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Speaks HTTP to the running site as a browser does: keeps its cookies and posts a page's form back
''' with its hidden fields. Redirects are not followed, so that a test sees them in Location.
''' </summary>
Public Class Browser
    ''' <summary>The site's address (STEP1_SITE) and its folder (STEP1_SITE_ROOT), by default the start script's.</summary>
    Public Shared ReadOnly Site As String = If(Environment.GetEnvironmentVariable("STEP1_SITE"), "http://127.0.0.1:8080")
    Public Shared ReadOnly SiteRoot As String = If(Environment.GetEnvironmentVariable("STEP1_SITE_ROOT"),
                                                   Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src")))

    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()})
    Private _path As String

    Public Property Html As String
    Public Property Location As String

    Public Sub Open(ByVal path As String)
        _path = path
        Read(_client.GetAsync(Site & path).Result)
    End Sub

    ''' <summary>Posts the open page's form: its hidden fields and the given name and value pairs.</summary>
    Public Sub Post(ByVal ParamArray fields() As String)
        Dim form As New Dictionary(Of String, String)
        For Each hidden As Match In Regex.Matches(Html, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            form(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        For i As Integer = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Read(_client.PostAsync(Site & _path, New FormUrlEncodedContent(form)).Result)
    End Sub

    Private Sub Read(ByVal response As HttpResponseMessage)
        Html = response.Content.ReadAsStringAsync().Result
        Location = If(response.Headers.Location Is Nothing, Nothing, response.Headers.Location.ToString())
        If response.StatusCode = HttpStatusCode.InternalServerError Then Throw New Exception(Html)
    End Sub

    ''' <summary>The input or select named name, or Nothing when the page does not render it.</summary>
    Public Function Field(ByVal name As String) As String
        Dim found As Match = Regex.Match(Html, "<(input|select)[^>]*name=""" & name & """[^>]*>")
        Return If(found.Success, found.Value, Nothing)
    End Function

    ''' <summary>The popup's title and message, or Nothing when the page shows none.</summary>
    Public Function Popup() As String
        Dim found As Match = Regex.Match(Html, "id=""ModalPopup_pnlPopup"".*?</div>", RegexOptions.Singleline)
        Return If(found.Success, found.Value, Nothing)
    End Function

    ''' <summary>Runs SQL on the site's database.</summary>
    Public Shared Sub Execute(ByVal sql As String, ByVal ParamArray values() As Object)
        Using connection As DbConnection = DbProviderFactories.GetFactory("Mono.Data.Sqlite").CreateConnection()
            connection.ConnectionString = "Data Source=" & Path.Combine(SiteRoot, "App_Data/minolix.db")
            connection.Open()
            Using command As DbCommand = connection.CreateCommand()
                command.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    Dim parameter As DbParameter = command.CreateParameter()
                    parameter.ParameterName = "@p" & i
                    parameter.Value = values(i)
                    command.Parameters.Add(parameter)
                Next
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class
