Imports Xunit

''' <summary>Opening the page for a bill: patient details, lab settings, rights and a saved entry.</summary>
Public Class PageLoadTests
    Inherits PageTest

    ''' <summary>
    ''' Template for a saved determination of visit 1, procedure L101, where {0} takes the bill
    ''' serial. The reactions follow column order, so "P" falls on bgc_negb, bgc_negab, bgc_negd and
    ''' bgc_ac, the four boxes the reload test expects ticked. bgc_done holds LT2, and ptc_slno is
    ''' left to the database.
    ''' </summary>
    Private Const SavedEntry As String = "INSERT INTO bloodgroupdeterm (bmc_slno, bmc_cnt, pd_code, bg_code, bgc_rhtype, bgc_nega, bgc_negb, bgc_negab, bgc_negd," &
        " bgc_ac, bgc_bc, bgc_oc, bgc_sc, bgc_lectin, bgc_antih, bgc_remarks, bgc_done) VALUES ('{0}', '1', 'L101', 'BPOS', 'P', 'N', 'P', 'P', 'P', 'P', 'N', 'N', 'N', 'N', 'N', 'weak anti-B', 'LT2')"

    <Fact>
    Public Sub OpeningASeededBillShowsItsPatientSampleAndTechnician()
        ' The expected values are the seeded ones. An empty hidPTC_SLNO means no saved entry, so a
        ' save from here inserts.
        Browser.Open("U1", "B100")
        Assert.Equal("P1001", Browser.Text("DivPtId"))
        Assert.Equal("Mr. John Mathew", Browser.Text("DivPtName"))
        Assert.Equal("Male/5Y 3M ", Browser.Text("DivPtAge"))
        Assert.Equal("BL/26/100", Browser.Text("DivBillNo"))
        Assert.Equal("Dr. Suresh Kumar", Browser.Text("DivDoctor"))
        Assert.Equal("OP", Browser.Text("DivpatType"))
        Assert.Equal("MES City Hospital", Browser.Text("DivHospitalClinic"))
        Assert.Equal("BLOOD GROUP & RH TYPING", Browser.Text("lblProcedure"))
        Assert.Equal("S5001", Browser.Text("DivSample"))
        Assert.Equal("W11", Browser.Text("DivworkListNo"))
        Assert.Equal("Anita Joseph", Browser.Value("txtDoneBy"))
        Assert.Equal("LT1", Browser.Value("HidDoneby"))
        Assert.Equal("", Browser.Value("hidPTC_SLNO"))
        Assert.DoesNotContain("ShowError('", Browser.Html)
    End Sub

    <Fact>
    Public Sub ABillWithoutAnIpOpFlagStillShowsItsPatient()
        ' A NULL ip/op flag must still load and raise no error script.
        Site.Sql("UPDATE bill SET bmc_ipop = NULL WHERE bmc_slno = 'B100'")
        Browser.Open("U1", "B100")
        Assert.Equal("Mr. John Mathew", Browser.Text("DivPtName"))
        Assert.DoesNotContain("ShowError('", Browser.Html)
    End Sub

    <Fact>
    Public Sub WithoutSessionThePageSendsToSignIn()
        ' No session exists without Open, so CheckSession redirects to the sign-in page with this
        ' address in ReturnUrl.
        Browser.Go(Site.PagePath("B100", "1"))
        Assert.Contains("/Login.aspx?ReturnUrl=", Browser.Url)
        Assert.Contains("Sign in", Browser.Html)
    End Sub

    <Fact>
    Public Sub WorkListShowsOnlyForYAndSampleHidesOnlyForN()
        ' "X" is neither value: the work list shows only for exactly "Y", and the sample block
        ' hides only for exactly "N".
        Site.Sql("UPDATE lab SET lbc_worklistreq = 'X', lbc_screquired = 'X'")
        Browser.Open("U1", "B100")
        Assert.False(Browser.Shows("DivworkList"))
        Assert.True(Browser.Shows("DvSample"))
        Site.Sql("UPDATE lab SET lbc_worklistreq = 'Y', lbc_screquired = 'N'")
        Browser.Open("U1", "B100")
        Assert.True(Browser.Shows("DivworkList"))
        Assert.False(Browser.Shows("DvSample"))
    End Sub

    <Fact>
    Public Sub VipVvipAndAStoredHideFlagTickHideResult()
        ' B200, and B300 once its patient is made "VV", tick the hide box by patient type. B100
        ' ticks it only after its stored hide flag is set, and the stored "P" in tsc_checked ticks
        ' the provisional box.
        Assert.True(Browser.Open("U1", "B200").Checked("ChkHideresult"))
        Assert.Equal("VIP", Browser.Text("DivPtype"))
        Assert.Equal("IP", Browser.Text("DivpatType"))
        Site.Sql("UPDATE patient SET ttc_pttype = 'VV' WHERE pt_no = 'P1003'")
        Assert.True(Browser.Open("U1", "B300").Checked("ChkHideresult"))
        Assert.Equal("VVIP", Browser.Text("DivPtype"))
        Assert.False(Browser.Open("U1", "B100").Checked("ChkHideresult"))
        Site.Sql("UPDATE testresult SET tsc_resulthide = 'Y', tsc_checked = 'P' WHERE bmc_slno = 'B100'")
        Assert.True(Browser.Open("U1", "B100").Checked("ChkHideresult"))
        Assert.True(Browser.Checked("chkproresult"))
    End Sub

    <Theory>
    <InlineData(61, "background-color:red")>
    <InlineData(30, "background-color:yellow")>
    <InlineData(20, Nothing)>
    Public Sub ElapsedTimeIsColouredByTheShareOfTheAllowedDuration(minutes As Integer, colour As String)
        ' The extra ten seconds keep the rounded minutes at the given value: 61 minutes 10 seconds
        ' rounds to 61. Only the opening tag of the time div is matched, and spaces are removed so
        ' CSS spacing does not matter.
        Site.Sql("UPDATE testresult SET tsd_sampletime = now() - interval '" & minutes & " minutes 10 seconds' WHERE bmc_slno = 'B100'")
        Browser.Open("U1", "B100")
        Dim tag As String = Text.RegularExpressions.Regex.Match(Browser.Html, "<div id=""DivSampleTime""[^>]*>").Value
        If colour Is Nothing Then Assert.DoesNotContain("background-color", tag) Else Assert.Contains(colour, tag.Replace(" ", ""))
    End Sub

    <Fact>
    Public Sub ASavedDeterminationReloadsItsBoxesGroupAndTechnician()
        ' The stored serial must reach hidPTC_SLNO so that the next save updates this entry.
        Site.Sql(String.Format(SavedEntry, "B100"))
        Browser.Open("U1", "B100")
        Assert.Equal("chkBnega chkABNega chkDNega chkAC", Browser.Ticked())
        Assert.Equal("B Positive", Browser.Value("txtBloodGroup"))
        Assert.Equal("BPOS", Browser.Value("HidBloodGroup"))
        Assert.Equal("Rahul Menon", Browser.Value("txtDoneBy"))
        Assert.Equal("LT2", Browser.Value("HidDoneby"))
        Assert.Equal("weak anti-B", Browser.Text("txtRemarks"))
        Assert.Equal(Site.Sql("SELECT ptc_slno FROM bloodgroupdeterm"), Browser.Value("hidPTC_SLNO"))
        Assert.False(Browser.Disabled("btnPrint"))
    End Sub

    <Fact>
    Public Sub TechnicianAndProvisionalAreEnabledOnlyWithTheirRights()
        ' U2 lacks both rights; its technician box is disabled yet still filled.
        Browser.Open("U1", "B100")
        Assert.False(Browser.Disabled("txtDoneBy"))
        Assert.False(Browser.Disabled("chkproresult"))
        Browser.Open("U2", "B100")
        Assert.True(Browser.Disabled("txtDoneBy"))
        Assert.True(Browser.Disabled("chkproresult"))
        Assert.Equal("Rahul Menon", Browser.Value("txtDoneBy"))
    End Sub

    <Fact>
    Public Sub PrintIsDisabledForAHiddenResultWithoutTheRight()
        ' B200 is a hidden VIP result, so printing it needs the right that U1 has and U2 lacks.
        Site.Sql(String.Format(SavedEntry, "B200"))
        Assert.True(Browser.Open("U2", "B200").Disabled("btnPrint"))
        Assert.False(Browser.Open("U1", "B200").Disabled("btnPrint"))
    End Sub
End Class
