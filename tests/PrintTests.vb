Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>Print and View Previous hand the bill's entry-completed results to the print preview.</summary>
Public Class PrintTests
    Inherits PageTest

    ''' <summary>
    ''' These are the addresses the page must pass to PrintPreview for Print and for View Previous.
    ''' </summary>
    Private Const PrintPath As String = "ResultPrintPreview.aspx?Page=ResultPrint"
    Private Const PreviewPath As String = "ResultPrintPreview.aspx?Page=ResultPreview&PrintStat=N&Mode=P"

    ''' <summary>The sub-procedure codes that the preview lists, with their visits.</summary>
    Private Function Previewed(path As String) As String
        ' Fetches the preview, then restores the page's HTML and address so later postbacks still
        ' come from the page. The pattern takes rows whose first cell is B100, reads the visit
        ' from the second cell and the code from the fifth, and returns "code/visit" pairs.
        Dim page As String = Browser.Html, url As String = Browser.Url
        Dim html As String = Browser.Go("/LabResult/" & path).Html
        Browser.Html = page
        Browser.Url = url
        Return String.Join(" ", Regex.Matches(html, "<tr><td>B100</td><td>(\d)</td><td>[^<]*</td><td>[^<]*</td><td>([^<]*)</td>").Select(Function(m) m.Groups(2).Value & "/" & m.Groups(1).Value))
    End Function

    <Fact>
    Public Sub PrintAfterASaveOpensThePreviewOfThisProcedure()
        PickAndSave("U1", "B100").PostBack("btnPrint")
        Assert.Contains("PrintPreview('" & PrintPath & "');", Browser.Html)
        Assert.Equal("L101/1", Previewed(PrintPath))
    End Sub

    <Fact>
    Public Sub ViewPreviousListsTheBillsEntryCompletedResults()
        ' The seeded entry-completed results of B100 span two visits.
        Browser.Open("U2", "B100").PostBack("btnViewpreResult")
        Assert.Contains("PrintPreview('" & PreviewPath & "');", Browser.Html)
        Assert.Equal("L201/1 L202/2", Previewed(PreviewPath))
    End Sub

    <Fact>
    Public Sub BlockedRowsAreLeftOutAndHiddenOnesNeedTheRight()
        ' A tsc_printed of "B" blocks a row for every user, while a hidden row is listed only with
        ' the right. So U1 sees L202 and U2 sees nothing, and Print follows the same rules for the
        ' saved L101.
        Site.Sql("UPDATE testresult SET tsc_printed = 'B' WHERE tsc_pdcodesub = 'L201'; UPDATE testresult SET tsc_resulthide = 'Y' WHERE tsc_pdcodesub = 'L202'")
        Browser.Open("U1", "B100").PostBack("btnViewpreResult")
        Assert.Equal("L202/2", Previewed(PreviewPath))
        Browser.Open("U2", "B100").PostBack("btnViewpreResult")
        Assert.Contains("ShowError('Warning','No result found');", Browser.Html)
        PickAndSave("U2", "B100")
        Site.Sql("UPDATE testresult SET tsc_resulthide = 'Y' WHERE tsc_pdcodesub = 'L101'")
        Browser.PostBack("btnPrint")
        Assert.Contains("ShowError('Warning','Sorry you have no permission to view hidden or blocked results ');", Browser.Html)
        PickAndSave("U1", "B100").PostBack("btnPrint")
        Assert.Equal("L101/1", Previewed(PrintPath))
        Site.Sql("UPDATE testresult SET tsc_printed = 'B' WHERE tsc_pdcodesub = 'L101'")
        Browser.PostBack("btnPrint")
        Assert.Contains("ShowError('Warning','Sorry you have no permission to view hidden or blocked results ');", Browser.Html)
    End Sub

    <Fact>
    Public Sub NothingEntryCompletedGivesItsMessage()
        ' Before any save, L101 of B100 is not entry-completed, and B200 has no entry-completed
        ' result at all.
        Browser.Open("U1", "B100").PostBack("btnPrint")
        Assert.Contains("ShowError('Warning','Entry completed results not found.');", Browser.Html)
        Browser.Open("U1", "B200").PostBack("btnViewpreResult")
        Assert.Contains("ShowError('Warning','No result found');", Browser.Html)
    End Sub
End Class
