' The universal font's worksheet functions, called by name as Excel's formulas call them.
Public Class UniversalEncoderTests

    ' The Mod 43 check character L (21) follows AB also when a dropped character ends the data;
    ' "(01)" gives the one FNC1 after start C, and the check value is 73.
    <Xunit.Theory>
    <Xunit.InlineData("MidaDex_Uni_C39Mod43_click", "AB!", "BAEEAEABAEAEBAEAEABEBAEEA")>
    <Xunit.InlineData("MidaDex_Uni_UCC128", "(01)00012345678905", "EBJMAIFEFEFFFEFIEIAIGDAFEEMCBFDEBGIAH")>
    Public Sub EncodesTheSymbol(fn As String, data As String, text As String)
        Xunit.Assert.Equal(text, CallByName(New UniversalEncoder(), fn, CallType.Method, data))
    End Sub

End Class
