' STAND-IN for the result print preview of the rest of the program (LabResult/ResultPrintPreview.aspx),
' a report renderer that is not part of this project. It lists the rows that the page put into
' Session("PrintData") under the Page value it was opened with.
Imports System.Web
Imports System.Web.SessionState

Public Class ResultPrintPreviewStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim rows As DataTable = TryCast(context.Session("PrintData"), DataTable)
        Dim html As New Text.StringBuilder("<html><body><h3>Result print preview (stand-in): " & HttpUtility.HtmlEncode(context.Request.QueryString("Page")) & "</h3><table border=""1""><tr>")
        If rows IsNot Nothing Then
            For Each column As DataColumn In rows.Columns
                html.Append("<th>" & column.ColumnName & "</th>")
            Next
            For Each row As DataRow In rows.Rows
                html.Append("</tr><tr>")
                For Each value As Object In row.ItemArray
                    html.Append("<td>" & HttpUtility.HtmlEncode(value.ToString()) & "</td>")
                Next
            Next
        End If
        context.Response.Write(html.Append("</tr></table></body></html>").ToString())
    End Sub
End Class
