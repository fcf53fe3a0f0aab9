' Exposes several 2D barcode font encoders as public methods of an Excel add-in module that is
' registered for COM. Each barcode family has one general method that takes the data plus integer
' options. It creates a new encoder object on every call, passes those options to the object's
' FontEncode method along with an output string that starts empty, and returns that string. Short
' wrappers call the general method with fixed options. No state is kept between calls.
Imports AddinExpress.MSO
Imports System.Text
Imports System.Runtime.InteropServices


''' <summary>
''' AutoDual makes the public methods callable by late-bound COM clients through this ProgId.
''' </summary>
<GuidAttribute("0BC524A4-3760-4a1e-926A-6A7ACB16E54E"), ProgId("SelveRex.Encoder2D"), _
   ClassInterface(ClassInterfaceType.AutoDual)> _
Public Class Encoder2D
    Inherits ADXExcelAddinModule

    ''' <summary>
    ''' COM registration calls this, and it hands the type to the base add-in registration.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub AddinRegister(ByVal t As Type)
        ADXExcelAddinModule.ADXExcelAddinRegister(t)
    End Sub

    ''' <summary>
    ''' Mirror of AddinRegister, used during COM unregistration.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub AddinUnregister(ByVal t As Type)
        ADXExcelAddinModule.ADXExcelAddinUnregister(t)
    End Sub

    ''' <summary>
    ''' COM creation needs a public parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub


    'DataMatrix Function
#Region "DataMatrix Encoder"

    ''' <summary>
    ''' These four wrappers all pass ProcTilde 1 and PrefFormat 0, and differ only in EncMode: 0, 3,
    ''' 1 or 2.
    ''' </summary>
    Public Function EncDM_Ascii(ByVal DataToEncode As String) As Object
        EncDM_Ascii = EncDM(DataToEncode, 1, 0, 0)
    End Function
    Public Function EncDM_Base256(ByVal DataToEncode As String) As Object
        EncDM_Base256 = EncDM(DataToEncode, 1, 3, 0)
    End Function
    Public Function EncDM_C40(ByVal DataToEncode As String) As Object
        EncDM_C40 = EncDM(DataToEncode, 1, 1, 0)
    End Function
    Public Function EncDM_Text(ByVal DataToEncode As String) As Object
        EncDM_Text = EncDM(DataToEncode, 1, 2, 0)
    End Function

    ''' <summary>
    ''' The output variable starts as an empty string, so an empty string comes back if FontEncode
    ''' leaves it untouched.
    ''' </summary>
    Public Function EncDM(ByVal DataToEncode As String, Optional ByVal ProcTilde As Integer = 0, Optional ByVal EncMode As Integer = 0, Optional ByVal PrefFormat As Integer = 0) As String
        Dim cDMEncode As New DMATRIXLib.Datamatrix
        Dim FontEncodedString As String = ""

        cDMEncode.FontEncode(DataToEncode, ProcTilde, EncMode, PrefFormat, FontEncodedString)
        Return (FontEncodedString)
    End Function
#End Region


    'QR Code Encoder function
#Region "QRCode Encoder"

    ''' <summary>
    ''' Sets ProcTilde to 1 and leaves mode, version and correction level at 0, which the comments
    ''' below list as automatic or lowest.
    ''' </summary>
    Public Function EncQR_click(ByVal DataToEncode As String) As Object
        EncQR_click = EncQR(DataToEncode, 1, 0, 0, 0)
    End Function
    Public Function EncQR(ByVal DataToEncode As String, Optional ByVal ProcTilde As Integer = 0, Optional ByVal EncMode As Integer = 0, Optional ByVal Version As Integer = 0, Optional ByVal ErrorCorrectionLevel As Integer = 0) As String
        Dim FontEncodedString As String

        Dim QR As New QRCodeFontEncoder
        ' EncodingMode:  0 = Auto, 1=Numeric, 2=Alphanumeric, 3=Byte, 4=Kanji
        ' ErrorCorrectionLevel:" "(0)=7%, M(1)=15%, Q(2)=25%, H(3)=30%.
        ' Version 0 - 40. Default = 0 (AUTO)
        FontEncodedString = ""

        ' The output string is the last argument, so the other arguments must stay in the
        ' library's expected order.
        QR.FontEncode(DataToEncode, ProcTilde, EncMode, Version, ErrorCorrectionLevel, FontEncodedString)
        Return FontEncodedString
    End Function
#End Region

    'Aztec Code function
#Region "Aztec Encoder"

    ''' <summary>
    ''' Same pattern as EncQR_click: ProcTilde 1, ErrorCorrection 0.
    ''' </summary>
    Public Function EncAztec_click(ByVal DataToEncode As String) As Object
        EncAztec_click = EncAztec(DataToEncode, 1, 0)
    End Function

    Public Function EncAztec(ByVal DataToEncode As String, Optional ByVal ProcTilde As Integer = 0, Optional ByVal ErrorCorrection As Integer = 0) As String
        Dim CAztec As New AZTLib.Aztec

        Dim FontEncodedString As String = ""

        ' The fourth argument is always 0 here, so callers cannot set it.
        CAztec.FontEncode(DataToEncode, ProcTilde, ErrorCorrection, 0, FontEncodedString)

        Return (FontEncodedString)

    End Function
#End Region

    'MAxicode Function
#Region "Maxicode Encoder"

    Public Function EncMC_Mode2(ByVal DataToEncode As String) As Object
        EncMC_Mode2 = EncMC(DataToEncode, 2)
    End Function
    Public Function EncMC_Mode3(ByVal DataToEncode As String) As Object
        EncMC_Mode3 = EncMC(DataToEncode, 3)
    End Function
    Public Function EncMC_Mode4(ByVal DataToEncode As String) As Object
        EncMC_Mode4 = EncMC(DataToEncode, 4)
    End Function

    ''' <summary>
    ''' If the mode is omitted, 2 is used; the wrappers above pass 2, 3 or 4.
    ''' </summary>
    Public Function EncMC(ByVal DataToEncode As String, Optional ByVal EncodingMode As Integer = 2) As String
        Dim CMaxicode As New PritaLio.ZENTARIXMaxicode

        Dim EncodedString As String = ""
        ' Unlike the other encoders, this one takes no tilde flag.
        CMaxicode.FontEncode(DataToEncode, EncodingMode, EncodedString)
        Return (EncodedString)
    End Function
#End Region

    'PDF417 Function
#Region "PDF 417 encoder"

    Public Function IDAutomation_PDF417_click(ByVal DataToEncode As String) As Object
        ' Passes 0 for EcLevel, columns, rows and Truncated, and 1 for PDFMode and ApplyTilde.
        IDAutomation_PDF417_click = IDAutomation_PDF417(DataToEncode, 0, 0, 0, 0, 1, 1)
    End Function

    Public Function IDAutomation_PDF417(ByVal DataToEncode As String, Optional ByVal EcLevel As Integer = 0, Optional ByVal TotalColumns As Integer = 0, Optional ByVal TotalRows As Integer = 0, Optional ByVal Truncated As Integer = 0, Optional ByVal PDFMode As Integer = 0, Optional ByVal ApplyTilde As Integer = 0) As String
        Dim PDF417 As New PDF417Lib.PDF

        Dim FontEncodedString As String = ""
        ' The options go through unchanged, so any range checks happen inside PDF417Lib.
        PDF417.FontEncode(DataToEncode, EcLevel, TotalColumns, TotalRows, Truncated, PDFMode, ApplyTilde, FontEncodedString)

        Return (FontEncodedString)

    End Function

#End Region

End Class
