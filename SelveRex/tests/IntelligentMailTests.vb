' USPS Intelligent Mail through the native encoder's replacement (stubs/native, installed by stubs/setup).
Public Class IntelligentMailTests

    ' The good bars are zint's for the USPS specification's example code.
    <Xunit.Theory>
    <Xunit.InlineData("01234567094987654321-01234567891", "AADTFFDFTDADTAADAATFDTDDAAADDTDTTDAFADADDDTFFFDDTTTADFAAADFTDAADA")>
    <Xunit.InlineData("0123456709498765432101234567891", "AADTFFDFTDADTAADAATFDTDDAAADDTDTTDAFADADDDTFFFDDTTTADFAAADFTDAADA")>
    <Xunit.InlineData("0123456709498765432A", "")>
    <Xunit.InlineData("0123456709498765432", "")>
    <Xunit.InlineData("01234567094987654321-0123", "")>
    Public Sub EncodesBarsOrNothing(data As String, bars As String)
        Xunit.Assert.Equal(bars, New UniversalEncoder().MidaDex_Uni_IntelligentMail(data))
    End Sub

    ' SpliceText leaves the shared counter J at 2, the count of its printable characters.
    <Xunit.Fact>
    Public Sub EncodesAfterSpliceTextOnTheSameInstance()
        Dim Uni As New UniversalEncoder()
        Uni.MidaDex_Uni_SpliceText("AB")
        Xunit.Assert.Equal("ATTFATTDTTADTAATTDTDTATTDAFDDFADFDFTFFFFFTATFAAAATDFFTDAADFTFDTDT", Uni.MidaDex_Uni_IntelligentMail("01234567094987654321"))
    End Sub

End Class
