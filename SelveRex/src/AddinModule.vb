' Adds a barcode ribbon to Excel or Word that turns the current selection into barcodes. The
' constructor removes every dropdown symbology whose font is not found, or, for the 2D ones, whose
' COM class is not in the registry. It then sizes the dropdown to the longest remaining caption
' and attaches tooltips. A click maps the chosen item to an encoder function name, a font name and
' a caption, and passes them to FormatSelectedData. In Excel that writes a worksheet formula
' calling the function into each non-empty cell; in Word it calls the same-named method on one of
' three encoder objects and replaces the selected text with the result. setFont then applies the
' installed font variant and size.
Imports AddinExpress.MSO
Imports AddinExpress.MSO.ADXRibbonTools
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports IDAutomation.QRCode.QRCodeEncoder
Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word

<ProgId("SelveRex.AddinModule"), _
 Guid("AC204CA1-25A1-4d31-A0AA-DC99543E6007")> _
Partial Public Class AddinModule
    Inherits AddinExpress.MSO.ADXAddinModule

    ''' <summary>
    ''' Font helper, filled once in the constructor before any font lookup. Its IsIDAFontInstalled
    ''' returns "" when a font is missing; otherwise the result is used directly as the font name to
    ''' apply.
    ''' </summary>
    Private Globals As modGlobals
    ''' <summary>
    ''' Id of the dropdown item read at the moment of a click; only the click handler uses it.
    ''' </summary>
    Private SymbologyItem As String
    ''' <summary>
    ''' HostName is compared against these two strings to choose the Excel or Word path. Any other
    ''' host matches neither branch, so FormatSelectedData ends with only its notice box.
    ''' </summary>
    Const ExApp As String = "Excel"  'Excel Application    
    Const WdApp As String = "Word"   'Word Application

    ''' <summary>
    ''' The Word path tries the encoders in the order linear, universal, 2D, and calls the first
    ''' whose type has a public method named after the requested function.
    ''' </summary>
    Private LinearEncoder As FontEncoder

    Private UniversalEncoder As UniversalEncoder

    Private TwoDimEncoder As Encoder2D

    ''' <summary>
    ''' Height suffixes appended to linear font names before lookup. For example, "IDAutomationC128"
    ''' is looked up as "IDAutomationC128XS" in Excel and as "IDAutomationC128S" in Word; the fonts
    ''' listed at the top of setFont take no suffix.
    ''' </summary>
    Public Const BarcodeFontHeightExcel As String = "XS"
    Public Const BarcodeFontHeightWord As String = "S"

#Region " Component registration "

    ''' <summary>
    ''' COM registration entry point; the Add-in Express base class does the actual registration
    ''' work.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub AddinRegister(ByVal t As Type)
        AddinExpress.MSO.ADXAddinModule.ADXRegister(t)
    End Sub

    ''' <summary>
    ''' COM unregistration counterpart, also delegated to the Add-in Express base class.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub AddinUnregister(ByVal t As Type)
        AddinExpress.MSO.ADXAddinModule.ADXUnregister(t)
    End Sub

    Public Overrides Sub UninstallControls()
        MyBase.UninstallControls()
    End Sub

#End Region

    ''' <summary>
    ''' The order of these steps matters. Globals must hold its font list before RemoveDropDownItems
    ''' queries it, and setDropDownSize runs after the removals so the width fits only the captions
    ''' still shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Add-in Express Add-in Module.
        InitializeComponent()

        'Initialize the global variables
        Globals = New modGlobals()
        Globals.FillFontArray()

        'The encoders that FormatSelectedData calls in Word
        LinearEncoder = New FontEncoder()
        UniversalEncoder = New UniversalEncoder()
        TwoDimEncoder = New Encoder2D()

        'Removes all of the options that have fonts not installed.
        RemoveDropDownItems()

        ' Set the Dropodown Size
        setDropDownSize()

        'Set the SuperTips (tooltips)
        setSuperTips()

        ' Re-reads the item at the current SelectedItemIndex and stores its Id as SelectedItemId.
        ' This keeps the Id that the click handler reads matched to an item that is still present
        ' after removals.
        Dim ddown As AddinExpress.MSO.ADXRibbonItem = DropDown1.Items(DropDown1.SelectedItemIndex)
        DropDown1.SelectedItemId = ddown.Id
    End Sub

    ' "The following section provides standard routines and optional methods that you can use."
    ' "You should use defined objects instead of these general properties and functions."
    Public ReadOnly Property ExcelApp() As Excel._Application
        Get
            ' The host object is converted implicitly to the Excel interface; it is only read on
            ' the Excel path, where HostName equals ExApp.
            ExcelApp = Me.HostApplication

        End Get
    End Property

    Public ReadOnly Property WordApp() As Word._Application
        Get
            ' Same implicit conversion for Word; it is only used when HostName equals WdApp.
            WordApp = Me.HostApplication

        End Get
    End Property

    ''' <summary>
    ''' Widens the dropdown to fit its longest caption by passing that caption as SizeString.
    ''' </summary>
    Private Sub setDropDownSize()
        'Get the longest caption, width the same as the longest
        With Me.DropDown1
            Dim DropDownItem As AddinExpress.MSO.ADXRibbonItem
            Dim LongestItem As String
            ' Starts from the first item's caption and lets only strictly longer captions replace
            ' it, so among equal lengths the earliest item wins. For example, with captions
            ' "UPC-A" and "Code-128", the width is taken from "Code-128".
            LongestItem = .Items(0).AsRibbonItem.Caption()
            For Each DropDownItem In .Items
                If DropDownItem.Caption.Length > LongestItem.Length Then
                    LongestItem = DropDownItem.Caption
                End If
            Next

            'Set the Size
            Me.DropDown1.SizeString = LongestItem
        End With
    End Sub

    ''' <summary>
    ''' Every item that depends on a missing font is removed together, because one font serves
    ''' several symbologies. For example, the four UPC/EAN items all share the UPC/EAN font.
    ''' </summary>
    Private Sub RemoveDropDownItems()
        'Removes the symb from the drop down that did not have the font.  
        If Globals.IsIDAFontInstalled("IDAutomationC128") = "" Then
            Me.DropDown1.Items.Remove(Code128)
            Me.DropDown1.Items.Remove(Code128HR)
        End If
        If Globals.IsIDAFontInstalled("IDAutomationHC39") = "" Then
            Me.DropDown1.Items.Remove(Code39)
            Me.DropDown1.Items.Remove(Code39Mod43)
        End If
        If Globals.IsIDAFontInstalled("IDAutomationC93") = "" Then
            Me.DropDown1.Items.Remove(Code93)
        End If
        If Globals.IsIDAFontInstalled("IDAutomationHI25") = "" Then
            Me.DropDown1.Items.Remove(Interleaved2of5)
            Me.DropDown1.Items.Remove(Interleaved2of5Mod10)
        End If
        If Globals.IsIDAFontInstalled("IDAutomationPOSTNET") = "" Then
            Me.DropDown1.Items.Remove(Postnet)
            Me.DropDown1.Items.Remove(IntelligentMail)
        End If
        If Globals.IsIDAFontInstalled("IDAutomationUPCEAN") = "" Then
            Me.DropDown1.Items.Remove(UPCA)
            Me.DropDown1.Items.Remove(UPCE)
            Me.DropDown1.Items.Remove(EAN8)
            Me.DropDown1.Items.Remove(EAN13)
        End If
        If Globals.IsIDAFontInstalled("IDAutomationHMSI") = "" Then
            Me.DropDown1.Items.Remove(MSIPlessey)
        End If
        'Universal Fonts
        If Globals.IsIDAFontInstalled("IDAutomation Uni ") = "" Then
            Me.DropDown1.Items.Remove(CodabarUniversal)
            Me.DropDown1.Items.Remove(Code128Universal)
            Me.DropDown1.Items.Remove(Code39Universal)
            Me.DropDown1.Items.Remove(Code39Mod43Universal)
            Me.DropDown1.Items.Remove(Interleaved2of5Universal)
            Me.DropDown1.Items.Remove(Interleaved2of5Mod10Universal)
            Me.DropDown1.Items.Remove(MSIPlesseyUniversal)
            Me.DropDown1.Items.Remove(PostnetUniversal)
            Me.DropDown1.Items.Remove(PlanetUniversal)
            Me.DropDown1.Items.Remove(IntelliegentMailUniversal)
        End If
        ' Only the shared "IDAutomation DataBar" name is checked here, although the click handler
        ' applies the more specific "IDAutomation DataBar 34" or "IDAutomation DataBar 13" fonts.
        If Globals.IsIDAFontInstalled("IDAutomation DataBar") = "" Then
            Me.DropDown1.Items.Remove(DataBar)
            Me.DropDown1.Items.Remove(DataBarStacked)
            Me.DropDown1.Items.Remove(DataBarLimited)
            Me.DropDown1.Items.Remove(DataBarOmni)
            Me.DropDown1.Items.Remove(DataBarExp)
            Me.DropDown1.Items.Remove(DataBarExp12)
            Me.DropDown1.Items.Remove(DataBarExp10)
            Me.DropDown1.Items.Remove(DataBarExp8)
            Me.DropDown1.Items.Remove(DataBarExp6)
            Me.DropDown1.Items.Remove(DataBarExp4)
        End If
        'Check per item if the font or classid is installed
        Dim classNames() As String = Registry.ClassesRoot.GetSubKeyNames
        ' Aztec stays only if the 2D font is found and "IDAuto.Aztec" is registered; a missing
        ' font or a missing class removes it.
        If Globals.IsIDAFontInstalled("IDAutomation2D") = "" Or Array.IndexOf(classNames, "IDAuto.Aztec") <= -1 Then
            Me.DropDown1.Items.Remove(Aztec)
        End If
        ' Data Matrix is kept when either the Data Matrix font or the 2D font is found and
        ' "IDAuto.Datamatrix" is registered. For example, with only the Data Matrix font installed
        ' and the class present, the items stay, and the click handler then falls back to that
        ' font.
        If (Globals.IsIDAFontInstalled("IDAutomationDMatrix") = "" And Globals.IsIDAFontInstalled("IDAutomation2D") = "") Or Array.IndexOf(classNames, "IDAuto.Datamatrix") <= -1 Then
            Me.DropDown1.Items.Remove(DataMatrix256)
            Me.DropDown1.Items.Remove(DataMatrixASCII)
            Me.DropDown1.Items.Remove(DataMatrixC40)
            Me.DropDown1.Items.Remove(DataMatrixText)
        End If
        ' MaxiCode needs both its own font and the "IDAutomation.Maxicode" class; any one of them
        ' missing removes all three modes.
        If Globals.IsIDAFontInstalled("IDAutomation Maxicode") = "" Or Array.IndexOf(classNames, "IDAutomation.Maxicode") <= -1 Then
            Me.DropDown1.Items.Remove(MaxicodeM2)
            Me.DropDown1.Items.Remove(MaxicodeM3)
            Me.DropDown1.Items.Remove(MaxicodeM4)
        End If
        ' PDF417 follows the same either-font rule as Data Matrix, together with the
        ' "IDAuto.PDF417" class.
        If (Globals.IsIDAFontInstalled("IDAutomationPDF417n3") = "" And Globals.IsIDAFontInstalled("IDAutomation2D") = "") Or Array.IndexOf(classNames, "IDAuto.PDF417") <= -1 Then
            Me.DropDown1.Items.Remove(PDF417)
        End If
        ' QR Code requires the 2D font and a "QRCodeFontEncoder" registry key.
        If Globals.IsIDAFontInstalled("IDAutomation2D") = "" Or Array.IndexOf(classNames, "QRCodeFontEncoder") <= -1 Then
            Me.DropDown1.Items.Remove(QRCode)
        End If
    End Sub

#Region "Change To Barcode"

    ''' <summary>
    ''' Translates the selected item into three arguments for FormatSelectedData. The first is used
    ''' both as the worksheet function written into Excel formulas and as the method name looked up
    ''' on the encoders in Word. The second is the base font name, and the third appears only in the
    ''' notice. An Id that matches no case does nothing.
    ''' </summary>
    Private Sub ChangeToBarcode_OnClick(ByVal sender As System.Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles ChangeToBarcode.OnClick

        'Get Selected item from drop down
        SymbologyItem = Me.DropDown1.SelectedItemId


        Select Case SymbologyItem
            Case Code128.Id
                FormatSelectedData("Code128", "IDAutomationC128", "Code-128")
            Case Code128HR.Id
                FormatSelectedData("Code128HR", "IDAutomationC128", "Code-128-HR")
            Case Code39.Id
                FormatSelectedData("Code39", "IDAutomationHC39", "Code-39")
            Case Code39Mod43.Id
                FormatSelectedData("Code39Mod43", "IDAutomationHC39", "Code-39Mod43")
            Case Code93.Id
                FormatSelectedData("Code93", "IDAutomationC93", "Code-93")
            Case Interleaved2of5.Id
                FormatSelectedData("I2of5", "IDAutomationHI25", "I2of5")
            Case Interleaved2of5Mod10.Id
                FormatSelectedData("I2of5Mod10", "IDAutomationHI25", "I2of5-Mod10")
            Case Postnet.Id
                FormatSelectedData("Postnet", "IDAutomationPOSTNET", "Postnet")
            Case IntelligentMail.Id
                FormatSelectedData("IntelligentMail", "IDAutomationPOSTNET", "Intelligent-Mail")
            Case UPCA.Id
                FormatSelectedData("UPCa", "IDAutomationUPCEAN", "UPC-A")
            Case UPCE.Id
                FormatSelectedData("UPCe", "IDAutomationUPCEAN", "UPC-E")
            Case EAN13.Id
                FormatSelectedData("IDAEAN13", "IDAutomationUPCEAN", "EAN-13")
            Case EAN8.Id
                FormatSelectedData("IDAEAN8", "IDAutomationUPCEAN", "EAN-8")
            Case MSIPlessey.Id
                FormatSelectedData("MSI", "IDAutomationHMSI", "MSI")
            Case Code128Universal.Id
                ' All universal symbologies share one font. Because that name is not in setFont's
                ' no-suffix list, it gets the host height suffix added before lookup.
                FormatSelectedData("MidaDex_Uni_C128", "IDAutomation Uni ", "Uni-Code-128")
            Case Code39Universal.Id
                FormatSelectedData("MidaDex_Uni_C39_click", "IDAutomation Uni ", "Uni-Code-39")
            Case Code39Mod43Universal.Id
                FormatSelectedData("MidaDex_Uni_C39Mod43_click", "IDAutomation Uni ", "Uni-Code-39Mod43")
            Case Interleaved2of5Universal.Id
                FormatSelectedData("MidaDex_Uni_I2of5_click", "IDAutomation Uni ", "Uni-I2of5")
            Case Interleaved2of5Mod10Universal.Id
                FormatSelectedData("MidaDex_Uni_I2of5Mod10_click", "IDAutomation Uni ", "Uni-I2of5-Mod10")
            Case IntelliegentMailUniversal.Id
                FormatSelectedData("MidaDex_Uni_IntelligentMail", "IDAutomation Uni ", "Uni-Intelligent-Mail")
            Case PostnetUniversal.Id
                FormatSelectedData("MidaDex_Uni_Postnet", "IDAutomation Uni ", "Uni-Postnet")
            Case PlanetUniversal.Id
                FormatSelectedData("MidaDex_Uni_Planet", "IDAutomation Uni ", "Uni-Planet")
            Case MSIPlesseyUniversal.Id
                FormatSelectedData("MidaDex_Uni_MSI", "IDAutomation Uni ", "Uni-MSI")
            Case CodabarUniversal.Id
                FormatSelectedData("MidaDex_Uni_Codabar", "IDAutomation Uni ", "Uni-Codabar")
            Case DataBar.Id
                ' DataBar items pass a full sized font name, which setFont uses without adding a
                ' suffix.
                FormatSelectedData("IDAutomation_DataBar", "IDAutomation DataBar 34", "Databar")
            Case DataBarStacked.Id
                FormatSelectedData("IDAutomation_DataBarStacked", "IDAutomation DataBar 13", "Databar-Stacked")
            Case DataBarLimited.Id
                FormatSelectedData("IDAutomation_DataBarLimited", "IDAutomation DataBar 13", "Databar-Limited")
            Case DataBarOmni.Id
                FormatSelectedData("IDAutomation_DataBarStackedOmniDirectional", "IDAutomation DataBar 34", "Databar-Omnidirectional")
            Case DataBarExp.Id
                FormatSelectedData("IDAutomation_DataBarExpanded_22_click", "IDAutomation DataBar 34", "Databar-Expanded")
            Case DataBarExp12.Id
                FormatSelectedData("IDAutomation_DataBarExpanded_12_click", "IDAutomation DataBar 34", "Databar-Expanded-12")
            Case DataBarExp10.Id
                FormatSelectedData("IDAutomation_DataBarExpanded_10_click", "IDAutomation DataBar 34", "Databar-Expanded-10")
            Case DataBarExp8.Id
                FormatSelectedData("IDAutomation_DataBarExpanded_8_click", "IDAutomation DataBar 34", "Databar-Expanded-8")
            Case DataBarExp6.Id
                FormatSelectedData("IDAutomation_DataBarExpanded_6_click", "IDAutomation DataBar 34", "Databar-Expanded-6")
            Case DataBarExp4.Id
                FormatSelectedData("IDAutomation_DataBarExpanded_4_click", "IDAutomation DataBar 34", "Databar-Expanded-4")
            'Two D Symbologies
            Case Aztec.Id
                ' The Aztec font is the shared 2D font; this item was only kept if that font and
                ' the Aztec class were both found.
                FormatSelectedData("EncAztec_click", "IDAutomation2D", "Aztec")
            Case DataMatrixASCII.Id
                ' The 2D font is preferred when present. Otherwise the Data Matrix font is used,
                ' which RemoveDropDownItems ensured exists for this item to still be listed. The
                ' same choice repeats for the other three Data Matrix encodings.
                If Globals.IsIDAFontInstalled("IDAutomation2D") <> "" Then
                    FormatSelectedData("EncDM_Ascii", "IDAutomation2D", "Data-Matrix:ASCII")
                Else
                    FormatSelectedData("EncDM_Ascii", "IDAutomationDMatrix", "Data-Matrix:ASCII")
                End If
            Case DataMatrix256.Id
                If Globals.IsIDAFontInstalled("IDAutomation2D") <> "" Then
                    FormatSelectedData("EncDM_Base256", "IDAutomation2D", "Data-Matrix:Base256")
                Else
                    FormatSelectedData("EncDM_Base256", "IDAutomationDMatrix", "Data-Matrix:Base256")
                End If
            Case DataMatrixC40.Id
                If Globals.IsIDAFontInstalled("IDAutomation2D") <> "" Then
                    FormatSelectedData("EncDM_C40", "IDAutomation2D", "Data-Matrix:C40")
                Else
                    FormatSelectedData("EncDM_C40", "IDAutomationDMatrix", "Data-Matrix:C40")
                End If
            Case DataMatrixText.Id
                If Globals.IsIDAFontInstalled("IDAutomation2D") <> "" Then
                    FormatSelectedData("EncDM_Text", "IDAutomation2D", "Data-Matrix:Text")
                Else
                    FormatSelectedData("EncDM_Text", "IDAutomationDMatrix", "Data-Matrix:Text")
                End If
            Case MaxicodeM2.Id
                ' All three MaxiCode modes use one font and differ only in the encoder function
                ' that is called.
                FormatSelectedData("EncMC_Mode2", "IDAutomation Maxicode", "MaxiCode:Mode-2:USA")
            Case MaxicodeM3.Id
                FormatSelectedData("EncMC_Mode3", "IDAutomation Maxicode", "MaxiCode:Mode-3:Intl")
            Case MaxicodeM4.Id
                FormatSelectedData("EncMC_Mode4", "IDAutomation Maxicode", "MaxiCode:Mode-4")
            Case PDF417.Id
                ' IDAutomationPDF417n3 is preferred when present. Otherwise IDAutomation2D is used,
                ' which RemoveDropDownItems guaranteed exists for this item to be shown.
                If Globals.IsIDAFontInstalled("IDAutomationPDF417n3") <> "" Then
                    FormatSelectedData("IDAutomation_PDF417_click", "IDAutomationPDF417n3", "PDF417")
                Else
                    FormatSelectedData("IDAutomation_PDF417_click", "IDAutomation2D", "PDF417")
                End If
            Case QRCode.Id
                ' QR Code is only listed when the 2D font exists, so no fallback font is needed
                ' here.
                FormatSelectedData("EncQR_click", "IDAutomation2D", "QR-Code")
        End Select
    End Sub

    ''' <summary>
    ''' Turns the selection into FunctionName's barcode in the font FontName. In Excel each selected
    ''' cell that holds data gets the formula =FunctionName(data); in Word the selected text is
    ''' replaced by the function's result, unless it is already in a barcode font.
    ''' </summary>
    Sub FormatSelectedData(ByVal FunctionName As String, ByVal FontName As String, ByVal Caption As String)
        ' The default size is FontSz. It switches to MatrixFontSz when FontName equals one of the
        ' four matrix font names held in modGlobals.
        Dim FontSize As Integer = modGlobals.FontSz
        Dim Data As String = ""
        Dim Found As Boolean = False
        If FontName = modGlobals.IDA2DFont Or FontName = modGlobals.DataMatrixFont Or FontName = modGlobals.MaxiCodeFont Or FontName = modGlobals.PDF417Font Then
            FontSize = modGlobals.MatrixFontSz
        End If

        If HostName = ExApp Then
            ' Cells are addressed by their offset from the active cell. The area covered therefore
            ' has the selection's row and column counts, anchored at the active cell.
            Dim SelectedCells As Excel.Range = ExcelApp.Selection
            For RowIdx As Integer = 0 To SelectedCells.Rows.Count - 1
                For ColIdx As Integer = 0 To SelectedCells.Columns.Count - 1
                    ' A formula's expression becomes the argument; a constant becomes a text literal.
                    Data = ExcelApp.ActiveCell.Offset(RowIdx, ColIdx).Formula
                    ' Empty cells are skipped and do not set Found. A selection made only of empty
                    ' cells ends with the notice.
                    If Data <> "" Then
                        If Left(Data, 1) = "=" Then
                            Data = Mid(Data, 2)
                        Else
                            ' Embedded quotes are doubled and the whole value is wrapped in
                            ' quotes. For example, 12"3 becomes "12""3", and the number 123
                            ' becomes the text literal "123". A formula =A1 loses its "=" above
                            ' and ends up as =Code128(A1).
                            Data = Chr(34) & Replace(Data, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                        End If
                        ' Data is written first and then the font is set at the same offset, so
                        ' the formula and its barcode font always land on the same cell.
                        setCellData(Data, FunctionName, RowIdx, ColIdx)
                        setFont(FontName, FontSize, RowIdx, ColIdx)
                        Found = True
                    End If
                Next
            Next
        ElseIf HostName = WdApp Then
            ' Found is set before the barcode check. A selection already in a barcode font
            ' therefore returns quietly without showing the notice.
            Data = WordApp.Selection.Text
            If Data <> "" Then
                Found = True
                If isBarcode(WordApp.Selection.Font.Name) Then Exit Sub
                ' The encoders are tried in order, and the first type with a public method named
                ' FunctionName is called by late binding with the selected text as its only
                ' argument. If none has that method, the text is left unchanged and no notice is
                ' shown.
                For Each Encoder As Object In New Object() {LinearEncoder, UniversalEncoder, TwoDimEncoder}
                    If Encoder.GetType().GetMethod(FunctionName) IsNot Nothing Then
                        WordApp.Selection.Text = CallByName(Encoder, FunctionName, CallType.Method, Data)
                        ' No offsets are passed, so setFont takes its Word branch and formats the
                        ' current Selection.
                        setFont(FontName, FontSize)
                        Exit For
                    End If
                Next
            End If
        End If

        ' The notice fires only when no cell held data (Excel), when the selection text was empty
        ' (Word), or when the host is neither application.
        If Not Found Then
            MsgBox("Select the data to change to " & Caption & " first.", , "Notice:")
        End If
    End Sub

    ''' <summary>
    '''  Sets a font to the cell or text
    ''' </summary>
    ''' <param name="FontName">
    '''  The name of the font
    ''' </param>
    ''' <remarks> Sets the font, adds the extension that is based on the host app </remarks>
    Sub setFont(ByVal FontName As String, ByVal FontSize As Integer, Optional ByVal RowIdx As Long = 0, Optional ByVal ColIdx As Long = 0)
        'Sets the font of the selection based on the classic font
        Dim PostFix As String
        'Setts the postfic based on the HostApp
        If FontName = "IDAutomationPOSTNET" Or FontName = "IDAutomation DataBar 13" Or FontName = "IDAutomation DataBar 24" _
        Or FontName = "IDAutomation DataBar 34" Or FontName = "IDAutomationDMatrix" Or FontName = "IDAutomation2D" Or FontName = "IDAutomation Maxicode" Or FontName = "IDAutomationPDF417n3" Then
            ' These fonts are looked up by their exact name. For any other font the host-specific
            ' height suffix is appended first; for example, "IDAutomationHC39" in Word is looked
            ' up as "IDAutomationHC39S".
            PostFix = Globals.IsIDAFontInstalled(FontName)
        ElseIf HostName = ExApp Then
            PostFix = Globals.IsIDAFontInstalled(FontName & BarcodeFontHeightExcel)
        ElseIf HostName = WdApp Then
            PostFix = Globals.IsIDAFontInstalled(FontName & BarcodeFontHeightWord)
        End If

        'Sets the font to each application if the font is installed
        'or displays what the font would be if installed.
        If PostFix <> "" Then

            ' When the lookup returns "", neither host branch runs and the cell or text keeps its
            ' current font.
            If HostName = ExApp Then
                'Sets the font based on the Excel Application
                ExcelApp.ActiveCell.Offset(RowIdx, ColIdx).Font.Name = PostFix
                ExcelApp.ActiveCell.Offset(RowIdx, ColIdx).Font.Size = FontSize
            ElseIf HostName = WdApp Then
                'Sets the font based on the Word Application
                WordApp.Selection.Font.Name = PostFix
                WordApp.Selection.Font.Size = FontSize
            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes =FuncName(Data) into the cell at the given offset from the active cell, setting the
    ''' number format to "0" first.
    ''' </summary>
    Sub setCellData(ByVal Data As String, ByVal FuncName As String, ByVal RIdx As Long, ByVal CIdx As Long)
        ExcelApp.ActiveCell.Offset(RIdx, CIdx).NumberFormat = "0"
        ' If Data already starts with a known barcode call, that outer call is removed so
        ' re-encoding replaces it rather than nesting. For example, "Code39(A1)" has its first "("
        ' at position 7; Mid from 8 gives "A1)", dropping the last character gives "A1", and the
        ' result is =Code128(A1).
        If CheckForIDAFunction(Data, FuncName) = True Then
            Dim firstleft As Integer = InStr(Data, "(")
            Data = Mid(Data, firstleft + 1)
            Data = Mid(Data, 1, Len(Data) - 1)
        End If
        ExcelApp.ActiveCell.Offset(RIdx, CIdx).Formula = "=" & FuncName & "(" & Data & ")"
    End Sub

    ''' <summary>
    ''' Returns True for any font name containing "IDAutomation" anywhere, as InStr returns a
    ''' 1-based position or 0. For example, "IDAutomationC128S" gives 1, so the name counts as a
    ''' barcode font.
    ''' </summary>
    Private Function isBarcode(ByVal FontStr As String) As Boolean
        'Checks to see if the string has IDAutomation in it.
        'Multiple fonts for each cell creates an error.  This check stop multiple fonts reperesented as baracodes from being in the celll.
        Dim idx As Integer
        idx = InStr(FontStr, "IDAutomation")
        If idx > 0 Then
            isBarcode = True
        Else
            isBarcode = False
        End If
    End Function

    ''' <summary>
    ''' Takes the text before the first "(" and returns True when it equals FuncName or any name in
    ''' the list below. Input with no "(" gives an empty prefix, which matches none of the listed
    ''' names. For example, "MidaDex_Uni_C39_click(B2)" gives the prefix "MidaDex_Uni_C39_click", so
    ''' the result is True.
    ''' </summary>
    Public Function CheckForIDAFunction(ByVal CellData As String, ByVal FuncName As String) As Boolean
        Dim firstleft As Integer = InStr(CellData, "(")
        Dim Func As String
        CheckForIDAFunction = False


        If firstleft > 0 Then
            Func = Mid(CellData, 1, firstleft - 1)
        Else
            Func = Mid(CellData, 1, firstleft)
        End If

        ' A cell that already calls the target function is recognised first, without going through
        ' the list.
        If Func = FuncName Then
            CheckForIDAFunction = True
            Exit Function
        End If

        ' The list also holds names the click handler never produces, such as "EncDM", "EncAztec"
        ' and "MidaDex_Uni_C39". Cells written with those names are unwrapped as well. A new
        ' symbology added to the click handler needs its function name added here for re-encoding
        ' to unwrap it.
        Select Case Func
            Case "Code128" 'Code 128
                CheckForIDAFunction = True
            Case "Code128HR" 'Code 128 HR
                CheckForIDAFunction = True
            Case "Code39" 'Code 39
                CheckForIDAFunction = True
            Case "Code39Mod43" 'Code 39 Mod 43
                CheckForIDAFunction = True
            Case "Code93" 'Code 93
                CheckForIDAFunction = True
            Case "IDAEAN13" 'EAN 13
                CheckForIDAFunction = True
            Case "IDAEAN8" 'EAN 8
                CheckForIDAFunction = True
            Case "I2of5" 'Interleaved 2 of 5
                CheckForIDAFunction = True
            Case "I2of5Mod10" 'Interleaved 2 of 5 Mod 10
                CheckForIDAFunction = True
            Case "IntelligentMail" 'Intelligent Mail
                CheckForIDAFunction = True
            Case "MSI" 'MSI
                CheckForIDAFunction = True
            Case "Postnet" 'Postnet
                CheckForIDAFunction = True
            Case "UPCa" 'UPC-A
                CheckForIDAFunction = True
            Case "UPCe" 'UPC-E
                CheckForIDAFunction = True
            Case "MidaDex_Uni_C128" 'Code 128 Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_C39" 'Code 39 Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_C39_click" 'Code 39 Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_C39Mod43_click" 'Code 39 Mod 43
                CheckForIDAFunction = True
            Case "MidaDex_Uni_I2of5" 'I2of5 Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_I2of5_click" 'I2of5 Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_I2of5Mod10_click" 'I2of5 Mod10 Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_Postnet" 'Postnet Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_Planet" 'Planet Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_Codabar" 'Codabar Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_IntelligentMail" 'Intelligent Mail Universal
                CheckForIDAFunction = True
            Case "MidaDex_Uni_MSI" 'MSI Universal
                CheckForIDAFunction = True
            Case "IDAutomation_DataBar" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "IDAutomation_DataBarLimited" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "IDAutomation_DataBarStackedOmniDirectional" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "IDAutomation_DataBarStacked" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "IDAutomation_DataBarExpanded_22_click" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "IDAutomation_DataBarExpanded_12_click" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "IDAutomation_DataBarExpanded_10_click" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "IDAutomation_DataBarExpanded_8_click" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "IDAutomation_DataBarExpanded_6_click" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "IDAutomation_DataBarExpanded_4_click" 'GS1 DataBar
                CheckForIDAFunction = True
            Case "EncDM" 'Data Matrix
                CheckForIDAFunction = True
            Case "EncAztec" 'Aztec Code
                CheckForIDAFunction = True
            Case "EncQR" 'QR Code
                CheckForIDAFunction = True
            Case "IDAutomation_PDF417" 'PDF417
                CheckForIDAFunction = True
            Case "EncMC" 'MaxiCode
                CheckForIDAFunction = True
            Case "EncDM_Ascii" 'Datamatrix ASCII Encoding
                CheckForIDAFunction = True
            Case "EncDM_Base256" 'Datamatrix BASE 256 Encoding
                CheckForIDAFunction = True
            Case "EncDM_C40" 'Datamatrix C40 Encoding
                CheckForIDAFunction = True
            Case "EncDM_Text" 'Datamatrix Text Encoding
                CheckForIDAFunction = True
            Case "EncAztec_click" 'Aztec code
                CheckForIDAFunction = True
            Case "EncQR_click" 'QR Code
                CheckForIDAFunction = True
            Case "IDAutomation_PDF417_click" 'PDF417
                CheckForIDAFunction = True
            Case "EncMC_Mode2" 'Maxicode mode 2
                CheckForIDAFunction = True
            Case "EncMC_Mode3" 'Maxicode mode 3
                CheckForIDAFunction = True
            Case "EncMC_Mode4" 'Maxicode mode 4
                CheckForIDAFunction = True
        End Select

    End Function
#End Region

#Region "Add Super Tips to the Controls"

    ''' <summary>
    ''' Loads tooltip text from the project resources. Several items share one tip: the universal
    ''' variants reuse their classic counterpart's tip, and DataBarExp12 through DataBarExp4 all use
    ''' the expanded-stacked tip.
    ''' </summary>
    Private Sub setSuperTips()
        'Set the Super Tips
        DropDown1.SuperTip = My.Resources.SymbologySuperTip
        ChangeToBarcode.SuperTip = My.Resources.ChangeToBarcoeSuperTip

        'Two D section
        Aztec.SuperTip = My.Resources.AztecSuperTip
        ' The universal Codabar item has no classic counterpart in the dropdown, so its tip is
        ' used only here.
        CodabarUniversal.SuperTip = My.Resources.CodabarSuperTip

        'Code128
        Code128.SuperTip = My.Resources.Code128SuperTip
        Code128HR.SuperTip = My.Resources.Code128HRSuperTip
        Code128Universal.SuperTip = My.Resources.Code128SuperTip

        'Code39
        Code39.SuperTip = My.Resources.Code39SuperTip
        Code39Universal.SuperTip = My.Resources.Code39SuperTip
        Code39Mod43.SuperTip = My.Resources.Code39Mod43SuperTip
        Code39Mod43Universal.SuperTip = My.Resources.Code39Mod43SuperTip

        'Code93
        Code93.SuperTip = My.Resources.Code93SuperTip

        'Databar
        DataBar.SuperTip = My.Resources.DataBarSuperTip
        DataBarExp.SuperTip = My.Resources.DataBarExpandedSuperTip
        DataBarStacked.SuperTip = My.Resources.DataBarStackedSuperTip
        DataBarLimited.SuperTip = My.Resources.DataBarLimitedSuperTip
        DataBarOmni.SuperTip = My.Resources.DataBarOmniSuperTip
        DataBarExp12.SuperTip = My.Resources.DataBarExpStackedSuperTip
        DataBarExp10.SuperTip = My.Resources.DataBarExpStackedSuperTip
        DataBarExp8.SuperTip = My.Resources.DataBarExpStackedSuperTip
        DataBarExp6.SuperTip = My.Resources.DataBarExpStackedSuperTip
        DataBarExp4.SuperTip = My.Resources.DataBarExpStackedSuperTip

        'Datamatrix
        DataMatrix256.SuperTip = My.Resources.DataMatrix256SuperTip
        DataMatrixASCII.SuperTip = My.Resources.DataMatrixASCIISuperTip
        DataMatrixC40.SuperTip = My.Resources.DataMatrixC40SuperTip
        DataMatrixText.SuperTip = My.Resources.DataMatrixTextSuperTip

        'EAN
        EAN13.SuperTip = My.Resources.EAN13SuperTip
        EAN8.SuperTip = My.Resources.EAN8SuperTip

        'UPC
        UPCA.SuperTip = My.Resources.UPCaSuperTip
        UPCE.SuperTip = My.Resources.UPCeSuperTip

        'Interleaved 2 of 5
        Interleaved2of5.SuperTip = My.Resources.I2of5SuperTip
        Interleaved2of5Universal.SuperTip = My.Resources.I2of5SuperTip
        Interleaved2of5Mod10.SuperTip = My.Resources.I2of5Mod10SuperTip
        Interleaved2of5Mod10Universal.SuperTip = My.Resources.I2of5Mod10SuperTip

        'Inelligent Mail
        IntelligentMail.SuperTip = My.Resources.IMBSuperTip
        IntelliegentMailUniversal.SuperTip = My.Resources.IMBSuperTip

        'MaxiCode
        MaxicodeM2.SuperTip = My.Resources.MaxicodeM2SuperTip
        MaxicodeM3.SuperTip = My.Resources.MaxicodeM3SuperTip
        MaxicodeM4.SuperTip = My.Resources.MaxicodeM4SuperTip

        'MSI Plessey
        MSIPlessey.SuperTip = My.Resources.MSISuperTip
        MSIPlesseyUniversal.SuperTip = My.Resources.MSISuperTip

        'PDF417
        PDF417.SuperTip = My.Resources.PDF417SuperTip

        'Planet
        PlanetUniversal.SuperTip = My.Resources.PlanetSuperTip

        'Postnet
        Postnet.SuperTip = My.Resources.PostnetSuperTip
        PostnetUniversal.SuperTip = My.Resources.PostnetSuperTip

        'QR Code
        QRCode.SuperTip = My.Resources.QRCodeSuperTip

    End Sub

#End Region
End Class
