Imports System.Configuration
Imports System.IO
Imports System.Net.Configuration
Imports System.Net.Mail
Imports System.Web

Namespace MinoLix.Web

    ''' <summary>
    ''' Trace and error mail for the current request.
    ''' </summary>
    Public Class Diagnostics
        Private ReadOnly _context As HttpContext

        Private Sub New(ByVal context As HttpContext)
            _context = context
        End Sub

        Public Shared ReadOnly Property CurrentContext() As Diagnostics
            Get
                Return New Diagnostics(HttpContext.Current)
            End Get
        End Property

        ''' <summary>
        ''' Writes to the request's ASP.NET trace, under the class's name.
        ''' </summary>
        Public Sub AddTraceInfo(ByVal className As String, ByVal methodName As String, ByVal info As String)
            _context.Trace.Write(className, methodName & " " & info)
        End Sub

        ''' <summary>
        ''' Mails the exception to the ErrorEmailAddress setting, as web.config's mail settings say. Their
        ''' delivery method and pickup folder are set here, as Mono's SmtpClient does not read them; a
        ''' relative pickup folder lies under the site's root.
        ''' </summary>
        Public Sub SendErrorEmail(ByVal ex As Exception)
            Dim settings As SmtpSection = ConfigurationManager.GetSection("system.net/mailSettings/smtp")
            Using client As New SmtpClient(), message As New MailMessage(settings.From, ConfigurationManager.AppSettings("ErrorEmailAddress"))
                message.Subject = "Error: " & ex.Message
                message.Body = _context.Request.Url.ToString() & vbCrLf & ex.ToString()
                client.DeliveryMethod = settings.DeliveryMethod
                If client.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory Then
                    client.PickupDirectoryLocation = Path.Combine(_context.Request.PhysicalApplicationPath, settings.SpecifiedPickupDirectory.PickupDirectoryLocation)
                    Directory.CreateDirectory(client.PickupDirectoryLocation)
                End If
                client.Send(message)
            End Using
        End Sub
    End Class

End Namespace
