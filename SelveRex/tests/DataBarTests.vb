' The GS1 DataBar worksheet functions, called by name as Excel's formulas call them. Each expected text is
' zint 2.11's symbol for the same data (zint --dump), its module runs written as the font's width digits.
Public Class DataBarTests

    Private Shared Function Encode(fn As String, data As String) As String
        Return CallByName(New FontEncoder(), "IDAutomation_" & fn, CallType.Method, data)
    End Function

    ' One symbol of each kind; Expanded Stacked 4 gets an extra character so its last row holds two,
    ' and that row, even-numbered, runs left to right a module further in.
    <Xunit.Theory>
    <Xunit.InlineData("DataBar", "(01)09501101530003", "1151115111382114121113213212123116522312132211")>
    <Xunit.InlineData("DataBarStacked", "(01)09501101530003", "1151115111382114121113211|4221121211111141111121412111115|01113212123116522312132211")>
    <Xunit.InlineData("DataBarStackedOmniDirectional", "(01)09501101530003", "1151115111382114121113211|43111511111181214121117|511111111111111111111111111111111111111111|4221212311611111223121324|01113212123116522312132211")>
    <Xunit.InlineData("DataBarLimited", "(01)15012345678907", "1132223212111123112111121122112121123213222211")>
    <Xunit.InlineData("DataBarExpanded_22_click", "(01)09501101530003(10)ABC123", "11312312411841134312211162121131156222116122331131323641133221411123161211182321121613221321153461111")>
    <Xunit.InlineData("DataBarExpanded_4_click", "(01)09501101530003", "1111422232184113214112316212113114632211612211|44222321811121321411231621211311411111422116124|5111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111|5131131321116111211425124|2133113132364111425121111")>
    Public Sub EncodesTheSymbol(fn As String, data As String, text As String)
        Xunit.Assert.Equal(Replace(text, "|", vbLf), Encode(fn, data))
    End Sub

    ' Expanded's compressed methods (01)+(3103), (3202), (3102)+(11) date, (3922) and (3932) price; then the
    ' general-purpose field latching from numeric to alphanumeric, ISO 646 and back.
    <Xunit.Theory>
    <Xunit.InlineData("(01)90012345678908(3103)001750", "1113215122184113412231111413223114632113331314111432364111124125111")>
    <Xunit.InlineData("(01)90012345678908(3202)000156", "1111213441184111233142111413223114632113331314111432364112415111211")>
    <Xunit.InlineData("(01)90012345678908(3102)001750(11)100312", "1121431132184111321341211422151116433112421334121114364114215111211123153118236111212311")>
    <Xunit.InlineData("(01)90012345678908(3922)795", "11125131131841112351122114221511164331124213341211143641112413114232132131182311")>
    <Xunit.InlineData("(01)90012345678908(3932)978795", "11115132131841124111332114221511164331124213341211143641143112141131611311182311")>
    <Xunit.InlineData("(21)ab-1234.x(10)AB12", "11131441211841111111723112162311156221511313241311233641132211512321122421182351233111421111433281123111711121135131192211")>
    Public Sub EncodesExpandedData(data As String, text As String)
        Xunit.Assert.Equal(text, Encode("DataBarExpanded_22_click", data))
    End Sub

    ' The check digit is computed, not read: given or left out, with or without (01), the symbol is the same.
    <Xunit.Theory>
    <Xunit.InlineData("DataBar", "0950110153000", "(01)09501101530003")>
    <Xunit.InlineData("DataBar", "09501101530003", "(01)0950110153000")>
    <Xunit.InlineData("DataBarLimited", "1501234567890", "(01) 15012345678907")>
    <Xunit.InlineData("DataBarExpanded_22_click", "(01)0950110153000(10)ABC123", "(01)09501101530003(10)ABC123")>
    Public Sub CheckDigitIsOptional(fn As String, data As String, same As String)
        Xunit.Assert.Equal(Encode(fn, same), Encode(fn, data))
    End Sub

    ' Limited holds indicator digits 0 and 1 only; too many digits, or no (AI), give no symbol.
    <Xunit.Theory>
    <Xunit.InlineData("DataBarLimited", "(01)20012345678909")>
    <Xunit.InlineData("DataBar", "123456789012345")>
    <Xunit.InlineData("DataBarExpanded_22_click", "ABC123")>
    Public Sub RefusesData(fn As String, data As String)
        Xunit.Assert.Equal("", Encode(fn, data))
    End Sub
End Class
