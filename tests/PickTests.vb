Imports Xunit

''' <summary>A blood group picked from the list fills the reaction boxes with its pattern.</summary>
Public Class PickTests
    Inherits PageTest

    ''' <summary>
    ''' The hand ticks chkSC and chkBC go in with the pick. Afterwards only the A Positive pattern
    ''' is ticked: chkSC clears, and chkBC stays because the pattern has it.
    ''' </summary>
    <Fact>
    Public Sub PickingAGroupTicksExactlyItsPatternAndClearsHandTicks()
        Browser.Open("U1", "B100")
        Browser.PostBack("BtnGetFactor", "HidBloodGroup=APOS", "HidRhType=P", "txtBloodGroup=A Positive", "chkSC=on", "chkBC=on")
        Assert.Equal("chkANega chkABNega chkDNega chkBC chkLectin", Browser.Ticked())
        Browser.PostBack("BtnGetFactor", "HidBloodGroup=ONEG", "HidRhType=N", "txtBloodGroup=O Negative")
        Assert.Equal("chkAC chkBC chkAntiH", Browser.Ticked())
    End Sub

    <Fact>
    Public Sub AnUnknownGroupClearsEveryBox()
        ' An unknown code yields no reactions, so every box clears without error.
        Browser.Open("U1", "B100")
        Browser.PostBack("BtnGetFactor", "HidBloodGroup=XX", "chkANega=on", "chkAntiH=on")
        Assert.Equal("", Browser.Ticked())
        Assert.DoesNotContain("ShowError('", Browser.Html)
    End Sub
End Class
