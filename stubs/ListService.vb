' STAND-IN for the pick-list service of the rest of the program (LabResult/LabLists.ashx), which is
' not part of this project. ?list=BloodGroup answers the blood group master and ?list=Technician the
' lab technicians, read from the database, as JSON: [{"code", "name", "rh"}].
Imports System.Web
Imports System.Web.Script.Serialization
Imports Cylaza.Mediware.CAS.Core

Public Class ListServiceStandIn
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim sql As String = "SELECT lt_code AS code, ltc_desc AS name, '' AS rh FROM labtechnician ORDER BY ltc_desc"
        If context.Request.QueryString("list") = "BloodGroup" Then
            sql = "SELECT bg_code AS code, bgc_name AS name, bgc_rhtype AS rh FROM bloodgroup ORDER BY bgc_name"
        End If
        Dim items As New List(Of Dictionary(Of String, Object))
        For Each row As DataRow In Db.Fill(sql).Rows
            items.Add(row.Table.Columns.Cast(Of DataColumn).ToDictionary(Function(c) c.ColumnName, Function(c) row(c)))
        Next
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(items))
    End Sub
End Class
