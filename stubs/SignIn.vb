' STAND-IN for the sign-in page of the rest of the program (~/Login.aspx), which is not part of this
' project. It checks no password: it puts HoCode, UserCode, UserName, LbCode and OutletCode from its
' query string into the session and returns to ReturnUrl; with no UserCode it shows a form for them.
Imports System.Web
Imports System.Web.SessionState

Public Class SignInStandIn
    Implements IHttpHandler, IRequiresSessionState

    Private Shared ReadOnly Fields As String() = {"HoCode", "UserCode", "UserName", "LbCode", "OutletCode"}

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim request As HttpRequest = context.Request
        If String.IsNullOrEmpty(request.QueryString("UserCode")) Then
            context.Response.Write("<html><body><h3>Sign in (stand-in)</h3><form method=""get"">")
            For Each field As String In Fields
                context.Response.Write(field & " <input name=""" & field & """><br>")
            Next
            context.Response.Write("<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(request.QueryString("ReturnUrl")) & """><input type=""submit"" value=""Sign in""></form></body></html>")
            Return
        End If
        For Each field As String In Fields
            context.Session(field) = request.QueryString(field)
        Next
        context.Response.Redirect(If(request.QueryString("ReturnUrl"), "~/"), False)
    End Sub
End Class
