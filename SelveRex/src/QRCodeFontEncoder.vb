' Turns caller-supplied text into an encoded string for a QR code font, using one IDAutomation
' QRCodeBarcode control that the instance creates and keeps. Callers pass plain integers for tilde
' handling, encoding mode, version and error correction level instead of the library's enum types.
' FontEncode first has setQRGlobelEnums translate those integers into the three enum fields, then
' reads the fields back when it calls the control. Integers outside the known ranges fall back to
' defaults rather than raising an error, so every call reaches the library with a valid enum
' value.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Public Class QRCodeFontEncoder

    ''' <summary>
    ''' Created once with the class instance and reused by every FontEncode call, so repeated
    ''' encodes do not build a new control each time.
    ''' </summary>
    Dim QRCodeControl As IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode = New IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode()
    ''' <summary>
    ''' Along with QREcLevel and QRVersion, this is written only by setQRGlobelEnums and read only
    ''' by FontEncode, so the fields carry the settings from one method to the other within a single
    ''' call.
    ''' </summary>
    Dim QREncMode As IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.EncodingModes
    Dim QREcLevel As IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.ErrorCorrectionLevels
    Dim QRVersion As IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions
    Dim Printable_string As String

    ''' <summary>
    ''' The encoded result comes back through the ByRef Output parameter, not a return value, so
    ''' callers must pass a variable to receive it.
    ''' </summary>
    Public Sub FontEncode(ByVal DataToEncode As String, ByVal ApplyTilde As Integer, ByVal EncodingMode As Integer, ByVal Version As Integer, _
           ByVal ErrorCorrectionLevel As Integer, ByRef Output As String)
        ' Must run before either control call below, because those calls read the three enum
        ' fields; skipping it would reuse the previous call's settings, or the enum defaults on
        ' the first call.
        setQRGlobelEnums(EncodingMode, ErrorCorrectionLevel, Version)
        ' Any nonzero value counts as true, so ApplyTilde of 1, -1 or 5 all pass True to the
        ' control, and only 0 passes False.
        If ApplyTilde <> 0 Then
            Output = QRCodeControl.FontEncode(DataToEncode, True, QREncMode, QRVersion, QREcLevel)
        Else
            Output = QRCodeControl.FontEncode(DataToEncode, False, QREncMode, QRVersion, QREcLevel)
        End If
    End Sub

    ''' <summary>
    ''' Fills QREcLevel, QREncMode and QRVersion from integer codes; it sets no other state and is
    ''' called only from FontEncode.
    ''' </summary>
    Private Sub setQRGlobelEnums(ByVal EncMode As Integer, ByVal ECL As Integer, ByVal Ver As Integer)

        ' The codes do not follow strength order: 0 is Medium, 1 Quality, 2 Low, 3 High. Any other
        ' value, for example 4 or -1, also gives Medium, so a bad code cannot be told apart from
        ' 0.
        Select Case ECL
            Case 0
                QREcLevel = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.ErrorCorrectionLevels.Medium
            Case 1
                QREcLevel = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.ErrorCorrectionLevels.Quality
            Case 2
                QREcLevel = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.ErrorCorrectionLevels.Low
            Case 3
                QREcLevel = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.ErrorCorrectionLevels.High
            Case Else
                QREcLevel = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.ErrorCorrectionLevels.Medium
        End Select

        ' 0 is Alphanumeric, 1 Numeric and 2 Byte; anything else, for example 3, falls back to
        ' Alphanumeric, the same as 0.
        Select Case EncMode
            Case 0
                QREncMode = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.EncodingModes.Alphanumeric
            Case 1
                QREncMode = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.EncodingModes.Numeric
            Case 2
                QREncMode = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.EncodingModes.Byte
            Case Else
                QREncMode = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.EncodingModes.Alphanumeric
        End Select

        ' The code maps directly onto the version number, so 7 selects Version7 and 40 selects
        ' Version40. Code 0 selects Auto, which leaves the version choice to the control.
        Select Case Ver
            Case 0 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Auto
            Case 1 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version1
            Case 2 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version2
            Case 3 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version3
            Case 4 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version4
            Case 5 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version5
            Case 6 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version6
            Case 7 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version7
            Case 8 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version8
            Case 9 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version9
            Case 10 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version10
            Case 11 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version11
            Case 12 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version12
            Case 13 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version13
            Case 14 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version14
            Case 15 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version15
            Case 16 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version16
            Case 17 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version17
            Case 18 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version18
            Case 19 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version19
            Case 20 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version20
            Case 21 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version21
            Case 22 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version22
            Case 23 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version23
            Case 24 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version24
            Case 25 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version25
            Case 26 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version26
            Case 27 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version27
            Case 28 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version28
            Case 29 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version29
            Case 30 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version30
            Case 31 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version31
            Case 32 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version32
            Case 33 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version33
            Case 34 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version34
            Case 35 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version35
            Case 36 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version36
            Case 37 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version37
            Case 38 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version38
            Case 39 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version39
            Case 40 : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Version40
        ' Values outside 0 to 40, such as 41 or -2, get Auto rather than an error, so a bad
        ' version code still produces output.
        Case Else : QRVersion = IDAutomation.Windows.Forms.QRCodeBarcode.QRCodeBarcode.Versions.Auto
        End Select

    End Sub


End Class
