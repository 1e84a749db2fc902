Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Configuration

Namespace Cylaza.Sysatro.CAS.Domain
    Public Class GenFunction

        'sends a request whose session holds no store to the sign-in page, and ends it there.
        Public Sub CheckSession()
            Dim ctx As HttpContext = HttpContext.Current
            If ctx.Session("StoreCounter") Is Nothing Then
                ctx.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("SignInPage")) + "?ReturnUrl=" + HttpUtility.UrlEncode(ctx.Request.RawUrl), True)
            End If
        End Sub

        'runs the script in the browser after a full or an UpdatePanel postback.
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTags As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script, addScriptTags)
        End Sub

        'appends a line with the time, the message and the exception to the log file.
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal detail1 As String, ByVal detail2 As String)
            Dim path As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            File.AppendAllText(path, Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + message + " " + detail1 + " " + detail2 + " " + Convert.ToString(ex) + Environment.NewLine)
        End Sub

    End Class
End Namespace
