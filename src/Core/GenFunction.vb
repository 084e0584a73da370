Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Helpers that the screens share: the session check, scripts for the browser, dates in the
    ''' screens' formats and the log file.
    ''' </summary>
    Public Class GenFunction

        ''' <summary>
        ''' Sends a request whose session holds no UserCode to the sign-in page of web.config's
        ''' SignInUrl, with the requested URL as ReturnUrl.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserCode") Is Nothing Then
                context.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("SignInUrl")) & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ''' <summary>
        ''' Registers the script through the ScriptManager, so that it also runs after a partial
        ''' postback: as a startup script when startup is True, else as a client script block.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal startup As Boolean)
            Dim key As String = Guid.NewGuid().ToString()
            If startup Then
                ScriptManager.RegisterStartupScript(page, page.GetType(), key, script, True)
            Else
                ScriptManager.RegisterClientScriptBlock(page, page.GetType(), key, script, True)
            End If
        End Sub

        Public Function GetDateString(ByVal value As Object, ByVal format As String) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return CDate(value).ToString(format)
        End Function

        ''' <summary>
        ''' Reads text written in the format, in the request's culture. False, with result left as
        ''' it was, when the text does not fit.
        ''' </summary>
        Public Function ConvertToDate(ByVal text As String, ByRef result As Date, ByVal format As String) As Boolean
            Dim parsed As Date
            If Not Date.TryParseExact(text, format, CultureInfo.CurrentCulture, DateTimeStyles.None, parsed) Then Return False
            result = parsed
            Return True
        End Function

        ''' <summary>
        ''' Appends a timestamped entry with the message, the two notes and the exception to the
        ''' file of web.config's LogFile.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal note1 As String, ByVal note2 As String)
            Dim path As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            File.AppendAllText(path, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " " & note1 & " " & note2 & Environment.NewLine & ex.ToString() & Environment.NewLine)
        End Sub

    End Class

End Namespace
