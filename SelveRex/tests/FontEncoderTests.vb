' The linear fonts' worksheet functions, called by name as Excel's formulas call them. The symbols were
' checked against zint's and read back with ZXing.Net's readers.
Public Class FontEncoderTests

    Private Shared Function Encode(fn As String, data As String) As String
        Return CallByName(New FontEncoder(), fn, CallType.Method, data)
    End Function

    ' Check digits as the standards give them: Code 128 value 23, Code 39 W, Code 93 C + and K 6,
    ' I2of5 8, Postnet 5, UPC-A 2, EAN-13 1, EAN-8 4, UPC-E 5, MSI 4.
    <Xunit.Theory>
    <Xunit.InlineData("Code128", "ABC123456", ChrW(204) & "ABC" & ChrW(199) & ",BX7" & ChrW(206))>
    <Xunit.InlineData("Code128HR", "(01)09501101530003", " (01) 09501101530003")>
    <Xunit.InlineData("Code39", "CODE39", "*CODE39*")>
    <Xunit.InlineData("Code39Mod43", "CODE39", "*CODE39W*")>
    <Xunit.InlineData("Code93", "TEST93", "*TEST93+6*")>
    <Xunit.InlineData("I2of5", "12345", ChrW(200) & "!7M" & ChrW(201))>
    <Xunit.InlineData("I2of5Mod10", "1234", ChrW(200) & "!7P" & ChrW(201))>
    <Xunit.InlineData("Postnet", "12345", "F123455F")>
    <Xunit.InlineData("IntelligentMail", "01234567094987654321", "ATTFATTDTTADTAATTDTDTATTDAFDDFADFDFTFFFFFTATFAAAATDFFTDAADFTFDTDT")>
    <Xunit.InlineData("UPCa", "03600029145", "(036000*cjbefc)")>
    <Xunit.InlineData("IDAEAN13", "400638133393", "(0A63IB*dddjdb)")>
    <Xunit.InlineData("IDAEAN8", "9638507", "(9638*fahe)")>
    <Xunit.InlineData("UPCe", "01200000345", "(B23EF0]")>
    <Xunit.InlineData("MSI", "1234", "(12344)")>
    Public Sub EncodesTheSymbol(fn As String, data As String, text As String)
        Xunit.Assert.Equal(text, Encode(fn, data))
    End Sub

    ' Start C, then B for the odd digit; a space is value 0; "(10)" becomes FNC1 and 10.
    <Xunit.Theory>
    <Xunit.InlineData("12345", ChrW(205) & ",B" & ChrW(200) & "5V" & ChrW(206))>
    <Xunit.InlineData("a b", ChrW(204) & "a" & ChrW(194) & "bZ" & ChrW(206))>
    <Xunit.InlineData("(10)1234", ChrW(205) & ChrW(202) & "*,Bz" & ChrW(206))>
    Public Sub Code128SwitchesSets(data As String, text As String)
        Xunit.Assert.Equal(text, Encode("Code128", data))
    End Sub

    ' The four suppression rules (the last digit 0-2, 3, 4 or 5-9), number system 1, and UPC-As
    ' that have no UPC-E.
    <Xunit.Theory>
    <Xunit.InlineData("06380000037", "(GD837D]")>
    <Xunit.InlineData("12345000007", "(2DEF74]")>
    <Xunit.InlineData("01234500005", "(B2D45F]")>
    <Xunit.InlineData("02345000017", "")>
    <Xunit.InlineData("21200000345", "")>
    Public Sub UPCeSuppressesZeros(data As String, text As String)
        Xunit.Assert.Equal(text, Encode("UPCe", data))
    End Sub

    <Xunit.Theory>
    <Xunit.InlineData("a!", "*dAcAWY*")>
    <Xunit.InlineData(ChrW(1) & ":;@[`{" & ChrW(127), "*aAcZbFbVbKbWbPbTDF*")>
    Public Sub Code93ShiftsFullAscii(data As String, text As String)
        Xunit.Assert.Equal(text, Encode("Code93", data))
    End Sub

    ' Characters a symbology cannot hold are dropped; UPC/EAN data is zero-filled or cut and its
    ' check digit computed anew.
    <Xunit.Theory>
    <Xunit.InlineData("Code39", "a!b", "*AB*")>
    <Xunit.InlineData("Code93", "a" & ChrW(233), "*dA8P*")>
    <Xunit.InlineData("I2of5", "1a2", ChrW(200) & "," & ChrW(201))>
    <Xunit.InlineData("MSI", "12a34", "(12344)")>
    <Xunit.InlineData("UPCa", "3600029145", "(036000*cjbefc)")>
    <Xunit.InlineData("UPCa", "036000291459", "(036000*cjbefc)")>
    Public Sub DropsWhatTheSymbologyCannotHold(fn As String, data As String, text As String)
        Xunit.Assert.Equal(text, Encode(fn, data))
    End Sub

End Class
