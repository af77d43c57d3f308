Imports Xunit

''' <summary>Saving a determination: the picks it needs, verified results, updates and printing rights.</summary>
Public Class SaveTests
    Inherits PageTest

    <Fact>
    Public Sub ASavedDeterminationIsShownOnReopening()
        Browser.Open("U1", "B100")
        ' The group is picked first so that HidBloodGroup holds a code. The save then runs as a
        ' partial postback, so its message must arrive through the startup script that RunScript
        ' registers.
        Browser.PostBack("BtnGetFactor", "HidBloodGroup=APOS", "HidRhType=P", "txtBloodGroup=A Positive")
        Browser.PartialPostBack = True
        Browser.PostBack("btnTempSave", "chkSC=on", "txtRemarks=rechecked", "HidDoneby=LT2", "txtDoneBy=Rahul Menon", "chkproresult=on")
        Assert.Contains("ShowError('Info','Data saved successfully ');", Browser.Html)
        Assert.False(Browser.Disabled("btnPrint"))
        Dim key As String = Browser.Value("hidPTC_SLNO")
        Assert.Equal(Site.Sql("SELECT ptc_slno FROM bloodgroupdeterm"), key)
        ' Expected: hide "N", provisional stored as "P" in tsc_checked, and entry done "Y".
        Assert.Equal("N|P|Y", Site.Sql("SELECT tsc_resulthide || '|' || tsc_checked || '|' || tsc_entrydone FROM testresult WHERE bmc_slno = 'B100' AND pd_code = 'L101'"))
        Browser.Open("U1", "B100")
        ' The chkSC tick added by hand after the pick is saved and reloaded along with the
        ' pattern.
        Assert.Equal("chkANega chkABNega chkDNega chkBC chkSC chkLectin", Browser.Ticked())
        Assert.Equal("A Positive", Browser.Value("txtBloodGroup"))
        Assert.Equal("P", Browser.Value("HidRhType"))
        Assert.Equal("Rahul Menon", Browser.Value("txtDoneBy"))
        Assert.Equal("rechecked", Browser.Text("txtRemarks"))
        Assert.Equal(key, Browser.Value("hidPTC_SLNO"))
        Assert.True(Browser.Checked("chkproresult"))
    End Sub

    <Fact>
    Public Sub BothPicksAreNeededAndNothingIsSavedWithoutThem()
        ' A typed group name without a pick leaves the hidden code empty, so the page warns and
        ' clears the text. A typed technician name without a pick is refused the same way.
        Browser.Open("U1", "B100").PostBack("btnTempSave", "txtBloodGroup=A Pos")
        Assert.Contains("ShowError('Warning','Please select blood group from list.');", Browser.Html)
        Assert.Equal("", Browser.Value("txtBloodGroup"))
        PickAndSave("U1", "B100", "HidDoneby=", "txtDoneBy=Someone")
        Assert.Contains("ShowError('Warning','Please select lab technician from list.');", Browser.Html)
        ' Neither refused save wrote anything: there is no entry, and the result is still not
        ' entry-completed.
        Assert.Equal("0", Site.Sql("SELECT count(*) FROM bloodgroupdeterm"))
        Assert.Equal("N", Site.Sql("SELECT tsc_entrydone FROM testresult WHERE bmc_slno = 'B100' AND pd_code = 'L101'"))
    End Sub

    <Fact>
    Public Sub AVerifiedResultIsNotSaved()
        ' A "Y" in tsc_checked makes the save return "C", and the warning names the procedure
        ' taken from ReturnRemark.
        Site.Sql("UPDATE testresult SET tsc_checked = 'Y' WHERE bmc_slno = 'B100'")
        PickAndSave("U1", "B100")
        Assert.Contains("ShowError('Warning','Cannot save the result, BLOOD GROUP & RH TYPING is already verified ');", Browser.Html)
        Assert.Equal("0", Site.Sql("SELECT count(*) FROM bloodgroupdeterm"))
    End Sub

    <Fact>
    Public Sub ASecondSaveUpdatesTheSameEntry()
        PickAndSave("U1", "B100")
        Dim key As String = Browser.Value("hidPTC_SLNO")
        ' The hidPTC_SLNO from the first save makes this an update of the same row, and the
        ' emptied chkANega is stored as "N".
        Browser.PostBack("btnTempSave", "chkANega=", "txtRemarks=second")
        Assert.Contains("Data saved successfully", Browser.Html)
        Assert.Equal(key & "|N|second", Site.Sql("SELECT ptc_slno || '|' || bgc_nega || '|' || bgc_remarks FROM bloodgroupdeterm"))
    End Sub

    <Fact>
    Public Sub AHiddenResultLeavesPrintDisabledWithoutTheRight()
        ' The hide flag is saved for both users, but only U1 keeps Print enabled afterwards.
        Assert.True(PickAndSave("U2", "B100", "ChkHideresult=on").Disabled("btnPrint"))
        Assert.Contains("Data saved successfully", Browser.Html)
        Assert.Equal("Y", Site.Sql("SELECT tsc_resulthide FROM testresult WHERE bmc_slno = 'B100' AND pd_code = 'L101'"))
        Assert.False(PickAndSave("U1", "B100", "ChkHideresult=on").Disabled("btnPrint"))
    End Sub
End Class
