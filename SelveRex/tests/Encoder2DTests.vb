' The 2D worksheet functions, called by name as Excel's formulas call them. Their font text (a line
' per row of modules, "1" dark) is read back with ZXing.Net's readers.
Public Class Encoder2DTests

    Private Shared Function Encode(fn As String, ParamArray args() As Object) As String
        Return CallByName(New Encoder2D(), fn, CallType.Method, args)
    End Function

    Private Shared Function Modules(text As String) As ZXing.Common.BitMatrix
        Dim rows() As String = Split(text, vbLf)
        Dim m As New ZXing.Common.BitMatrix(rows(0).Length, rows.Length)
        For y As Integer = 0 To rows.Length - 1
            For x As Integer = 0 To rows(y).Length - 1
                m(x, y) = rows(y)(x) = "1"c
            Next
        Next
        Return m
    End Function

    ' Prints the symbol with a quiet zone, 3 pixels a module (PDF417 rows 9 high), and scans it.
    Private Shared Function Scan(text As String, format As ZXing.BarcodeFormat) As ZXing.Result
        Dim m As ZXing.Common.BitMatrix = Modules(text)
        Dim high As Integer = If(format = ZXing.BarcodeFormat.PDF_417, 9, 3)
        Dim w As Integer = (m.Width + 8) * 3, h As Integer = (m.Height + 8) * high
        Dim pixels(w * h - 1) As Byte
        For i As Integer = 0 To pixels.Length - 1
            Dim x As Integer = (i Mod w) \ 3 - 4, y As Integer = (i \ w) \ high - 4
            pixels(i) = If(x >= 0 AndAlso y >= 0 AndAlso x < m.Width AndAlso y < m.Height AndAlso m(x, y), 0, 255)
        Next
        Dim reader As New ZXing.BarcodeReaderGeneric()
        reader.Options.PossibleFormats = {format}
        reader.Options.PureBarcode = True
        Return reader.Decode(New ZXing.RGBLuminanceSource(pixels, w, h, ZXing.RGBLuminanceSource.BitmapFormat.Gray8))
    End Function

    ' Every shortcut turns tilde processing on: ~029 is the character of code 29.
    <Xunit.Theory>
    <Xunit.InlineData("EncDM_Ascii", ZXing.BarcodeFormat.DATA_MATRIX)>
    <Xunit.InlineData("EncDM_Base256", ZXing.BarcodeFormat.DATA_MATRIX)>
    <Xunit.InlineData("EncDM_C40", ZXing.BarcodeFormat.DATA_MATRIX)>
    <Xunit.InlineData("EncDM_Text", ZXing.BarcodeFormat.DATA_MATRIX)>
    <Xunit.InlineData("EncQR_click", ZXing.BarcodeFormat.QR_CODE)>
    <Xunit.InlineData("EncAztec_click", ZXing.BarcodeFormat.AZTEC)>
    <Xunit.InlineData("IDAutomation_PDF417_click", ZXing.BarcodeFormat.PDF_417)>
    Public Sub ShortcutsEncodeTheData(fn As String, format As ZXing.BarcodeFormat)
        Xunit.Assert.Equal("Lot 42" & ChrW(29) & "ab", Scan(Encode(fn, "Lot 42~029ab"), format).Text)
    End Sub

    ' Modes 2 and 3 take postal code, country and service class first; the reader gives them back
    ' separated by GS.
    <Xunit.Theory>
    <Xunit.InlineData("EncMC_Mode2", "902101234,840,001,Hello, world")>
    <Xunit.InlineData("EncMC_Mode3", "B1050A,056,999,Hello")>
    <Xunit.InlineData("EncMC_Mode4", "Hello world")>
    Public Sub MaxiCodeModesEncodeTheData(fn As String, data As String)
        Dim text As String = Encode(fn, data)
        Xunit.Assert.Equal(Replace(data, ",", ChrW(29), 1, 3), New ZXing.Maxicode.Internal.Decoder().decode(Modules(text)).Text)
    End Sub

    ' Size parameters: QR version 7 is 45 modules; 0 and 41 are Auto. PDF417 columns c give
    ' 17c + 69 modules, 17c + 35 truncated; rows are lines. Data Matrix formats 9 (32x32) and
    ' 24 (8x18) are the least size, and the symbol grows past it when the data needs more.
    <Xunit.Theory>
    <Xunit.InlineData("EncQR", "0,0,7,0", "12345", 45, 45)>
    <Xunit.InlineData("EncQR", "0,0,41,0", "12345", 21, 21)>
    <Xunit.InlineData("IDAutomation_PDF417", "0,2,0,0,1,0", "PDF417 columns", 103, 9)>
    <Xunit.InlineData("IDAutomation_PDF417", "0,5,0,0,1,0", "PDF417 columns", 154, 4)>
    <Xunit.InlineData("IDAutomation_PDF417", "0,2,0,1,1,0", "PDF417 columns", 69, 9)>
    <Xunit.InlineData("IDAutomation_PDF417", "0,0,12,0,1,0", "PDF417 rows", 103, 12)>
    <Xunit.InlineData("EncDM", "0,0,9", "AB", 32, 32)>
    <Xunit.InlineData("EncDM", "0,0,24", "AB", 18, 8)>
    <Xunit.InlineData("EncDM", "0,0,24", "A long text that fills more than 8x18", 22, 22)>
    Public Sub SizeParametersShapeTheSymbol(fn As String, args As String, data As String, width As Integer, height As Integer)
        Dim text As String = Encode(fn, Split(data & "," & args, ","))
        Dim m As ZXing.Common.BitMatrix = Modules(text)
        Xunit.Assert.Equal({width, height}, {m.Width, m.Height})
        Dim format As ZXing.BarcodeFormat = If(fn = "EncQR", ZXing.BarcodeFormat.QR_CODE, If(fn = "EncDM", ZXing.BarcodeFormat.DATA_MATRIX, ZXing.BarcodeFormat.PDF_417))
        Xunit.Assert.Equal(data, Scan(text, format).Text)
    End Sub

    ' The QR codes 0 to 3 stand for M, Q, L and H; any other code is M.
    <Xunit.Theory>
    <Xunit.InlineData(0, "M")>
    <Xunit.InlineData(1, "Q")>
    <Xunit.InlineData(2, "L")>
    <Xunit.InlineData(3, "H")>
    <Xunit.InlineData(7, "M")>
    Public Sub QRErrorCorrectionLevels(level As Integer, letter As String)
        Dim result As ZXing.Result = Scan(Encode("EncQR", "QR level", 0, 0, 0, level), ZXing.BarcodeFormat.QR_CODE)
        Xunit.Assert.Equal(letter, result.ResultMetadata(ZXing.ResultMetadataType.ERROR_CORRECTION_LEVEL))
    End Sub

    ' The ASCII item starts in ASCII encodation ("L" is codeword 77), the Base 256 item with the
    ' Base 256 latch (231).
    <Xunit.Theory>
    <Xunit.InlineData("EncDM_Ascii", 77)>
    <Xunit.InlineData("EncDM_Base256", 231)>
    Public Sub DataMatrixItemsUseTheirOwnEncodation(fn As String, firstCodeword As Integer)
        Xunit.Assert.Equal(firstCodeword, CInt(Scan(Encode(fn, "Lot 42"), ZXing.BarcodeFormat.DATA_MATRIX).RawBytes(0)))
    End Sub

    ' Aztec error correction and PDF417 compaction (Text against Binary) and error level each
    ' change the symbol.
    <Xunit.Theory>
    <Xunit.InlineData("EncAztec", "0,0", "0,5")>
    <Xunit.InlineData("IDAutomation_PDF417", "0,0,0,0,1,0", "0,0,0,0,0,0")>
    <Xunit.InlineData("IDAutomation_PDF417", "1,0,0,0,1,0", "6,0,0,0,1,0")>
    Public Sub ParametersChangeTheSymbol(fn As String, args As String, otherArgs As String)
        Const data As String = "Parameters 2024"
        Xunit.Assert.NotEqual(Encode(fn, Split(data & "," & args, ",")), Encode(fn, Split(data & "," & otherArgs, ",")))
    End Sub

End Class
