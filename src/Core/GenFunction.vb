Imports System.Configuration
Imports System.IO
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Functions that every page of the program shares.</summary>
    Public Class GenFunction
        ''' <summary>Sends a user who has not signed in to the program's sign-in page, then back here.</summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserCode") Is Nothing Then
                context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ''' <summary>Runs the script in the browser after this response, full or partial postback.</summary>
        Public Sub RunScript(page As Page, script As String, flag As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
        End Sub

        ''' <summary>Appends the message and the exception to the day's file in the log folder (setting "LogFolder").</summary>
        Public Sub AddToLogFile(message As String, ex As Exception, userCode As String, formName As String)
            Dim folder As String = ConfigurationManager.AppSettings("LogFolder")
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "Error_" & Date.Now.ToString("yyyyMMdd") & ".log"),
                               Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & Environment.NewLine & ex.ToString() & Environment.NewLine)
        End Sub
    End Class
End Namespace
