' Holds fixed font names, captions, function names and component names for the IDAutomation
' barcode fonts, and tracks which fonts whose names begin with "IDA" are installed. FillFontArray
' first calls setIDAFontCount to count those font families, sizes InstalledIDAFonts from that
' count, then fills it in a second pass over the installed fonts. IsIDAFontInstalled searches only
' that filled list, first for the given font name and then for the demo name built by
' getDemoFontName. The list and count are instance fields, not shared, so FillFontArray must run
' on the same instance before any lookup; otherwise the search loops never run and the result is
' an empty string.
Option Explicit On

Imports System
Public Class modGlobals

    'Globals for the font names
    Public Const Code128Font As String = "IDAutomationC128"
    Public Const Code39Font As String = "IDAutomationHC39"
    Public Const Code93Font As String = "IDAutomationC93"
    Public Const I2of5Font As String = "IDAutomationHI25"
    Public Const MSIFont As String = "IDAutomationHMSI"
    Public Const PostnetFont As String = "IDAutomationPOSTNET"
    Public Const UPCEANFont As String = "IDAutomationUPCEAN"
    ''' <summary>
    ''' Ends in a space and is matched as a substring, so it finds any installed family containing
    ''' "IDAutomation Uni ". Through getDemoFontName it also finds the demo form "IDAutomation SUni
    ''' ".
    ''' </summary>
    Public Const UNIFont As String = "IDAutomation Uni "
    Public Const Databar13Font = "IDAutomation DataBar 13"
    Public Const Databar24Font = "IDAutomation DataBar 24"
    Public Const Databar34Font = "IDAutomation DataBar 34"
    Public Const DataMatrixFont As String = "IDAutomationDMatrix"
    Public Const PDF417Font As String = "IDAutomationPDF417n3"
    Public Const MaxiCodeFont As String = "IDAutomation Maxicode"
    Public Const IDA2DFont As String = "IDAutomation2D"
    'Captions and Sub Names
    Public Const Code128Caption As String = "Code-128"
    Public Const Code128HRCaption As String = "Code-128-HR"
    Public Const Code39Caption As String = "Code-39"
    Public Const Code39Mod43Caption As String = "Code-39Mod43"
    Public Const Code93Caption As String = "Code-93"
    Public Const I2of5Caption As String = "I2of5"
    Public Const I2of5Mod10Caption As String = "I2of5-Mod10"
    Public Const PostnetCaption As String = "Postnet"
    Public Const IMBCaption As String = "Intelligent-Mail"
    Public Const UPCACaption As String = "UPC-A"
    Public Const UPCECaption As String = "UPC-E"
    Public Const EAN13Caption As String = "EAN-13"
    Public Const EAN8Caption As String = "EAN-8"
    Public Const MSICaption As String = "MSI"
    Public Const UniCaptionPrefix As String = "Uni-"
    Public Const CodabarCaption As String = "Codabar"
    Public Const PlanetCaption As String = "Planet"
    Public Const DatabarCaption As String = "Databar"
    Public Const DatabarStackedCaption As String = "Databar-Stacked"
    Public Const DatabarLimitedCaption As String = "Databar-Limited"
    Public Const DatabarOmniCaption As String = "Databar-Omnidirectional"
    Public Const DatabarExp22Caption As String = "Databar-Expanded"
    Public Const DatabarExp12Caption As String = "Databar-Expanded-12"
    Public Const DatabarExp10Caption As String = "Databar-Expanded-10"
    Public Const DatabarExp8Caption As String = "Databar-Expanded-8"
    Public Const DatabarExp6Caption As String = "Databar-Expanded-6"
    Public Const DatabarExp4Caption As String = "Databar-Expanded-4"
    Public Const DataMatrixAsciiCaption As String = "Data-Matrix:ASCII"
    Public Const DataMatrix256Caption As String = "Data-Matrix:Base256"
    Public Const DataMatrixC40Caption As String = "Data-Matrix:C40"
    Public Const DataMatrixTextCaption As String = "Data-Matrix:Text"
    Public Const AztecCaption As String = "Aztec"
    Public Const QRCodeCaption As String = "QR-Code"
    Public Const PDF417Caption As String = "PDF417"
    Public Const MaxiCodeMode2Caption As String = "MaxiCode:Mode-2:USA"
    Public Const MaxiCodeMode3Caption As String = "MaxiCode:Mode-3:Intl"
    Public Const MaxiCodeMode4Caption As String = "MaxiCode:Mode-4"
    'Function Names
    Public Const Code128Function As String = "Code128"
    Public Const Code128HRFunction As String = "Code128HR"
    Public Const Code39Function As String = "Code39"
    Public Const Code39Mod43Function As String = "Code39Mod43"
    Public Const Code93Function As String = "Code93"
    Public Const I2of5Function As String = "I2of5"
    Public Const I2of5Mod10Function As String = "I2of5Mod10"
    Public Const UPCaFunction As String = "UPCa"
    Public Const UPCeFunction As String = "UPCe"
    Public Const EAN13Function As String = "IDAEAN13"
    Public Const EAN8Function As String = "IDAEAN8"
    Public Const PostnetFunction As String = "Postnet"
    Public Const IMBFunction As String = "IntelligentMail"
    Public Const MSIFunction As String = "MSI"
    Public Const Uni_C128Function As String = "IDAutomation_Uni_C128"
    Public Const Uni_C39Function As String = "IDAutomation_Uni_C39"
    Public Const Uni_C39ClickFunction As String = "IDAutomation_Uni_C39_click"
    Public Const Uni_C39Mod43ClickFunction As String = "IDAutomation_Uni_C39Mod43_click"
    Public Const Uni_I2of5Function As String = "IDAutomation_Uni_I2of5"
    Public Const Uni_I2of5ClickFunction As String = "IDAutomation_Uni_I2of5_click"
    Public Const Uni_I2of5Mod10ClickFunction As String = "IDAutomation_Uni_I2of5Mod10_click"
    Public Const Uni_IMBFunction As String = "IDAutomation_Uni_IntelligentMail"
    Public Const Uni_PostnetFunction As String = "IDAutomation_Uni_Postnet"
    Public Const Uni_PlanetFunction As String = "IDAutomation_Uni_Planet"
    Public Const Uni_CodabarFunction As String = "IDAutomation_Uni_Codabar"
    Public Const Uni_MSIFunction As String = "IDAutomation_Uni_MSI"
    Public Const DatabarFunction As String = "IDAutomation_DataBar"
    Public Const DatabarStackedFunction As String = "IDAutomation_DataBarStacked"
    Public Const DatabarOmniFunction As String = "IDAutomation_DataBarStackedOmniDirectional"
    Public Const DatabarLimitedFunction As String = "IDAutomation_DataBarLimited"
    Public Const DatabarExpandedFunction As String = "IDAutomation_DataBarExpanded"
    Public Const DatabarExpanded22ClickFunction As String = "IDAutomation_DataBarExpanded_22_click"
    Public Const DatabarExpanded12ClickFunction As String = "IDAutomation_DataBarExpanded_12_click"
    Public Const DatabarExpanded10ClickFunction As String = "IDAutomation_DataBarExpanded_10_click"
    Public Const DatabarExpanded8ClickFunction As String = "IDAutomation_DataBarExpanded_8_click"
    Public Const DatabarExpanded6ClickFunction As String = "IDAutomation_DataBarExpanded_6_click"
    Public Const DatabarExpanded4ClickFunction As String = "IDAutomation_DataBarExpanded_4_click"
    Public Const DataMatrixFunction As String = "EncDM"
    Public Const DataMatrixAsciiFunction As String = "EncDM_Ascii"
    Public Const DataMatrix256Function As String = "EncDM_Base256"
    Public Const DataMatrixC40Function As String = "EncDM_C40"
    Public Const DataMatrixTextFunction As String = "EncDM_Text"
    Public Const QRCodeFunction As String = "EncQR"
    Public Const QRCodeClickFunction As String = "EncQR_click"
    Public Const AztecFunction As String = "EncAztec"
    Public Const AztecClickFunction As String = "EncAztec_click"
    Public Const PDF417Function As String = "IDAutomation_PDF417"
    Public Const PDF417ClickFunction As String = "IDAutomation_PDF417_click"
    Public Const MaxiCodeFunction As String = "EncMC"
    Public Const MaxiCodeMode2Function As String = "EncMC_Mode2"
    Public Const MaxiCodeMode3Function As String = "EncMC_Mode3"
    Public Const MaxiCodeMode4Function As String = "EncMC_Mode4"
    'Component names
    Public Const DMComponent As String = "IDAuto.Datamatrix"
    Public Const AZComponent As String = "IDAuto.Aztec"
    Public Const QRComponent As String = "QRCodeFontEncoder"
    Public Const MAXComponent As String = "IDAutomation.Maxicode"
    Public Const PDFComponent As String = "IDAuto.PDF417"

    'Global for the default font size
    Public Const FontSz As Integer = 12
    Public Const MatrixFontSz As Integer = 8

    'Globals for storing fonts 
    Public InstalledIDAFonts() As String
    ''' <summary>
    ''' Set by setIDAFontCount and used as the upper bound when InstalledIDAFonts is dimensioned, so
    ''' the array has one slot more than there are fonts. Only indexes 0 to NumberOfIDAFonts - 1 are
    ''' filled and searched.
    ''' </summary>
    Public NumberOfIDAFonts As Integer

    'Returns the name of the first installed font that contains IDAFont,
    'otherwise the name of the first installed demo version of it
    Public Function IsIDAFontInstalled(ByVal IDAFont As String) As String
        Dim fntStg As String
        Dim i As Integer
        Dim x As Integer

        ' Stays empty when neither loop finds a match, so callers get an empty string for a font
        ' that is missing in both its full and demo forms.
        IsIDAFontInstalled = ""

        'can be a 1d barcode with a size but returns the full font found
        For i = 0 To NumberOfIDAFonts - 1
            'Get the font name from the list filled by FillFontArray
            fntStg = InstalledIDAFonts(i)

            ' InStr looks for IDAFont anywhere in the installed name, so IDAFont can be just the
            ' family prefix. For example, "IDAutomationC128" matches any installed name that
            ' contains it, and the whole installed name is returned.
            x = InStr(fntStg, IDAFont)
            If x > 0 Then
                IsIDAFontInstalled = fntStg
                ' Returning on the first hit means a full font is always preferred over a demo.
                ' Among several matches, the one earliest in InstalledIDAFonts wins.
                Exit Function
            End If
        Next

        'The text font wasn't there, check for the demo
        For i = 0 To NumberOfIDAFonts - 1
            'Get the font name from the list filled by FillFontArray
            fntStg = InstalledIDAFonts(i)

            'Check for the demo
            x = InStr(fntStg, getDemoFontName(IDAFont))
            ' The demo name is recomputed on each pass. For example, Code39Font "IDAutomationHC39"
            ' is searched as "IDAutomationSHC39".
            If x > 0 Then
                IsIDAFontInstalled = fntStg
                ' Nothing follows this loop, so Exit For ends the call just as Exit Function
                ' would, and the first demo match becomes the result.
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Derives the demo font name from a full font name. It inserts an S, or appends " DEMO" when
    ''' the name contains DatabarCaption in any case, as "DataBar" does.
    ''' </summary>
    Function getDemoFontName(ByVal FontName As String) As String
        Dim x As Integer

        'uni fonts
        x = InStr(FontName, "Uni")
        ' The Uni test comes first, so a name containing both "Uni" and the Databar caption gets
        ' the inserted S rather than the " DEMO" suffix. For UNIFont, the first 13 characters are
        ' "IDAutomation " with its space, which gives "IDAutomation SUni ".
        If x > 0 Then
            'uni demo: insert S after the 13th character
            getDemoFontName = Mid(FontName, 1, 13) & "S" & Mid(FontName, 14)
        Else
            ' Worked example: Databar13Font "IDAutomation DataBar 13" becomes "IDAutomation
            ' DataBar 13 DEMO".
            x = InStr(FontName, DatabarCaption, CompareMethod.Text)
            If x > 0 Then
                'No id version
                getDemoFontName = FontName & " DEMO"
            Else
                ' 12 is the length of "IDAutomation", and the second Mid starts at 13, so the S
                ' goes right after that prefix. For example, "IDAutomationC128" becomes
                ' "IDAutomationSC128". The two numbers must stay in step.
                getDemoFontName = Mid(FontName, 1, 12) & "S" & Mid(FontName, 13)
            End If
        End If
    End Function
    ''' <summary>
    ''' Must be called before IsIDAFontInstalled. It goes through the installed families twice, once
    ''' through setIDAFontCount to size the array and once here to fill it. It keeps only names
    ''' whose first three characters are "IDA", in the order that InstalledFontCollection.Families
    ''' returns them.
    ''' </summary>
    Public Sub FillFontArray()
        Dim i As Integer
        Dim fnt As Drawing.FontFamily
        Dim ary() As Drawing.FontFamily
        Dim instFnt As Drawing.Text.InstalledFontCollection

        i = 0
        ' Counting comes first because the array must be sized before any name is stored. The
        ' count becomes the upper bound in the ReDim on the next line.
        setIDAFontCount()
        ReDim InstalledIDAFonts(NumberOfIDAFonts)

        'Get all the IDAutomation fonts
        instFnt = New Drawing.Text.InstalledFontCollection
        ary = instFnt.Families

        'Get all the IDAutomation fonts
        For Each fnt In ary
            ' Mid with start 1 and length 3 takes the first three characters. A name shorter than
            ' three characters yields fewer, so it cannot equal "IDA" and is skipped.
            If Mid(fnt.Name, 1, 3) = "IDA" Then
                InstalledIDAFonts(i) = fnt.Name
                i = i + 1
            End If
        Next
        ' Disposes the collection once its names have been copied into the array as strings.
        instFnt.Dispose()
    End Sub
    ''' <summary>
    ''' Resets the count to zero before counting, so repeated calls do not add up. It uses the same
    ''' "IDA" prefix test as FillFontArray; the two tests must stay identical so that the number of
    ''' names stored matches the size of the array.
    ''' </summary>
    Public Sub setIDAFontCount()
        Dim fnt As Drawing.FontFamily
        Dim ary() As Drawing.FontFamily
        Dim instFnt As Drawing.Text.InstalledFontCollection

        NumberOfIDAFonts = 0

        'Get all the IDAutomation fonts
        instFnt = New Drawing.Text.InstalledFontCollection
        ary = instFnt.Families

        'Get all the IDAutomation fonts
        For Each fnt In ary
            If Mid(fnt.Name, 1, 3) = "IDA" Then
                NumberOfIDAFonts = NumberOfIDAFonts + 1
            End If
        Next
        instFnt.Dispose()
    End Sub

End Class
