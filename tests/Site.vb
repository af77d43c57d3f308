Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the running site (bash run.sh start) as a browser would: signs in through the sign-in
''' stand-in, opens the page, posts it back; and arranges rows in its database with psql.
''' </summary>
Public Class Site
    Public Const BaseUrl As String = "http://127.0.0.1:8080"
    Private Shared ReadOnly Root As String = IO.Path.GetFullPath(IO.Path.Combine(AppContext.BaseDirectory, "../../../.."))
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Public Html As String
    Public Url As String
    ''' <summary>Post back as the UpdatePanel does (partial), rather than the whole form.</summary>
    Public PartialPostBack As Boolean

    Public Shared Function PagePath(bill As String, visit As String) As String
        Return "/LabResult/BloodGroupDetermResultEntry.aspx?BmcSlno=" & bill & "&bmcCnt=" & visit & "&PdCode=L101&Pdsubcode=L101"
    End Function

    Public Function Open(user As String, bill As String, Optional visit As String = "1") As Site
        Return Go("/Login.aspx?HoCode=H1&UserCode=" & user & "&UserName=" & user & "&LbCode=LB1&OutletCode=LB1&ReturnUrl=" & Uri.EscapeDataString(PagePath(bill, visit)))
    End Function

    Public Function Go(path As String) As Site
        Return Take(client.GetAsync(BaseUrl & path).Result)
    End Function

    Private Function Take(response As HttpResponseMessage) As Site
        Url = response.RequestMessage.RequestUri.ToString()
        Html = response.Content.ReadAsStringAsync().Result
        Return Me
    End Function

    ''' <summary>Posts the form back as a click on target does; a change "name=value" sets a field, "chkX=" unticks a box.</summary>
    Public Function PostBack(target As String, ParamArray changes As String()) As Site
        Dim fields As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim name As String = Attr(tag.Value, "name"), type As String = Attr(tag.Value, "type")
            If name Is Nothing OrElse tag.Value.Contains("disabled") OrElse type = "submit" OrElse type = "button" Then Continue For
            If type <> "checkbox" Then
                fields(name) = If(Attr(tag.Value, "value"), "")
            ElseIf tag.Value.Contains("checked") Then
                fields(name) = "on"
            End If
        Next
        fields("txtRemarks") = WebUtility.HtmlDecode(Regex.Match(Html, "<textarea[^>]*>([^<]*)</textarea>").Groups(1).Value)
        For Each change As String In changes
            Dim pair As String() = change.Split("="c, 2)
            If pair(0).StartsWith("chk", StringComparison.OrdinalIgnoreCase) AndAlso pair(1) = "" Then fields.Remove(pair(0)) Else fields(pair(0)) = pair(1)
        Next
        If target = "btnTempSave" Then fields(target) = "" Else fields("__EVENTTARGET") = target
        Dim request As New HttpRequestMessage(HttpMethod.Post, Url) With {.Content = New FormUrlEncodedContent(fields)}
        If PartialPostBack Then
            fields("ScriptManager1") = "updMessage|" & target
            fields("__ASYNCPOST") = "true"
            request.Content = New FormUrlEncodedContent(fields)
            request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        End If
        Return Take(client.SendAsync(request).Result)
    End Function

    Private Shared Function Attr(tag As String, name As String) As String
        Dim found As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        Return If(found.Success, WebUtility.HtmlDecode(found.Groups(1).Value), Nothing)
    End Function

    Private Function Tag(id As String) As String
        Return Regex.Match(Html, "<[^>]*\sid=""" & id & """[^>]*>").Value
    End Function

    Public Function Text(id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(Html, "\sid=""" & id & """[^>]*>([^<]*)<").Groups(1).Value)
    End Function

    Public Function Value(id As String) As String
        Return Attr(Tag(id), "value")
    End Function

    Public Function Checked(id As String) As Boolean
        Return Tag(id).Contains("checked")
    End Function

    Public Function Disabled(id As String) As Boolean
        Return Tag(id).Contains("disabled")
    End Function

    Public Function Shows(id As String) As Boolean
        Return Html.Contains("id=""" & id & """")
    End Function

    ''' <summary>The boxes ticked, in the page's order.</summary>
    Public Function Ticked() As String
        Return String.Join(" ", {"chkANega", "chkBnega", "chkABNega", "chkDNega", "chkAC", "chkBC", "chkOC", "chkSC", "chkLectin", "chkAntiH"}.Where(AddressOf Checked))
    End Function

    ''' <summary>Runs SQL on the site's database and returns what it prints, unaligned.</summary>
    Public Shared Function Sql(command As String) As String
        Dim info As New ProcessStartInfo("psql", {"-h", "127.0.0.1", "-U", "lab", "-d", "lab", "-tAq", "-v", "ON_ERROR_STOP=1", "-c", command}) With {.RedirectStandardOutput = True}
        info.Environment("PGPASSWORD") = "lab"
        Using psql As Process = Process.Start(info)
            Dim output As String = psql.StandardOutput.ReadToEnd()
            psql.WaitForExit()
            If psql.ExitCode <> 0 Then Throw New InvalidOperationException("psql failed: " & command)
            Return output.Trim()
        End Using
    End Function

    ''' <summary>Loads the schema and the seed data afresh.</summary>
    Public Shared Sub Reset()
        Sql("DROP SCHEMA public CASCADE; CREATE SCHEMA public;" & IO.File.ReadAllText(IO.Path.Combine(Root, "db/schema.sql")) & IO.File.ReadAllText(IO.Path.Combine(Root, "stubs/seed.sql")))
    End Sub
End Class

''' <summary>Each test starts on the seed data with a new browser.</summary>
Public MustInherit Class PageTest
    Protected ReadOnly Browser As New Site

    Protected Sub New()
        Site.Reset()
    End Sub

    ''' <summary>Opens the bill as the user, picks A Positive and saves with the changes given.</summary>
    Protected Function PickAndSave(user As String, bill As String, ParamArray changes As String()) As Site
        Browser.Open(user, bill)
        Browser.PostBack("BtnGetFactor", "HidBloodGroup=APOS", "HidRhType=P", "txtBloodGroup=A Positive")
        Return Browser.PostBack("btnTempSave", changes)
    End Function
End Class
