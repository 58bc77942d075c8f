Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>General functions the laundry pages share: session check, log file, dates and client script.</summary>
    Public Class GenFunction

        ''' <summary>Sends a request with no signed-in user to the sign-in page that web.config names, returning here afterwards.</summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If String.IsNullOrEmpty(CStr(context.Session("UserCode"))) Then
                context.Response.Redirect(ConfigurationManager.AppSettings("SignInPage") & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>Appends the message and the exception to the day's log file in the folder web.config names.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal screen As String)
            Try
                Dim folder As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFolder"))
                Directory.CreateDirectory(folder)
                File.AppendAllText(Path.Combine(folder, "Laundry_" & Date.Now.ToString("yyyyMMdd") & ".log"),
                                   Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & userCode & " " & screen & " " & message & Environment.NewLine &
                                   If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
            Catch
                ' A log that cannot be written must not stop the page.
            End Try
        End Sub

        ''' <summary>Parses text in exactly the given format; False when it is not a date in that format.</summary>
        Public Function ConvertToDate(ByVal text As String, ByRef value As DateTime, ByVal format As String) As Boolean
            Return DateTime.TryParseExact(text.Trim(), format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Function

        ''' <summary>Registers a client script on the page, the way the pages' own RunScript does.</summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTag As Boolean)
            If addScriptTag Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            ' Mono writes the registered scripts one after another: each ends its own line.
            ScriptManager.RegisterStartupScript(page, page.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), script & vbCrLf, True)
        End Sub

    End Class

End Namespace
