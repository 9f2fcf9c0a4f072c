Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction

        ''' <summary>
        ''' Sends the browser to the sign-in page (appSettings "LoginPage") when the session has no user code.
        ''' </summary>
        Public Sub CheckSession()
            If Len(HttpContext.Current.Session("UserCode")) <= 0 Then
                HttpContext.Current.Response.Redirect(ConfigurationManager.AppSettings("LoginPage"))
            End If
        End Sub

        ''' <summary>
        ''' Appends the time, the message and the exception to the log file (appSettings "LogFile").
        ''' </summary>
        Public Sub AddToLogFile(ByVal strMessage As String, ByVal ex As Exception, ByVal strModule As String, ByVal strUser As String)
            File.AppendAllText(HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile")),
                DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & strMessage & vbCrLf & Convert.ToString(ex) & vbCrLf)
        End Sub

        ''' <summary>
        ''' Parses the text exactly in the given format. False when it is no such date.
        ''' </summary>
        Public Function ConvertToDate(ByVal strDate As String, ByRef dtResult As Date, ByVal strFormat As String) As Boolean
            Return Date.TryParseExact(strDate, strFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dtResult)
        End Function

        ''' <summary>
        ''' Registers the script through ScriptManager, whatever blnAjax says, so that it runs after full and
        ''' partial postbacks alike. Each call has its own key, so no call hides another.
        ''' </summary>
        Public Sub RunScript(ByVal objPage As Page, ByVal strScript As String, ByVal blnAjax As Boolean)
            ScriptManager.RegisterStartupScript(objPage, objPage.GetType(), Guid.NewGuid().ToString(), strScript, True)
        End Sub

        Public Function GetDateString(ByVal objDate As Object, ByVal strFormat As String) As String
            Return Convert.ToDateTime(objDate).ToString(strFormat, CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
