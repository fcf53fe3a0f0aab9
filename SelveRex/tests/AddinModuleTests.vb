Imports AddinExpress.MSO
Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word
Imports Xunit

''' <summary>
''' Drives the ribbon add-in against live Excel and Word objects, and checks helper functions
''' directly.
''' </summary>
Public Class AddinModuleTests

    ''' <summary>
    ''' Only the host object and its name are set; the ribbon controls already exist after
    ''' construction, as the tests that never connect show.
    ''' </summary>
    Private Shared Function Connect(ByVal Host As Object, ByVal HostName As String) As SelveRex.AddinModule
        Dim Addin As New SelveRex.AddinModule()
        Addin.HostApplication = Host
        Addin.HostName = HostName
        Return Addin
    End Function

    Private Shared Function DropDown(ByVal Addin As SelveRex.AddinModule) As ADXRibbonDropDown
        ' Takes the first drop-down in the container, so the symbology list must stay the first
        ' one added.
        Return Addin.GetContainer().Components.OfType(Of ADXRibbonDropDown)().First()
    End Function

    Private Shared Sub Click(ByVal Addin As SelveRex.AddinModule, ByVal Id As String)
        DropDown(Addin).SelectedItemId = Id
        ' Choosing an id and then clicking the first ribbon button applies that symbology to the
        ' host's current selection.
        Addin.GetContainer().Components.OfType(Of ADXRibbonButton)().First().PerformClick()
    End Sub

    Private Shared Function LoadedExcel() As Excel.Application
        Dim App As New Excel.Application()
        ' Loads the three worksheet-function add-ins so that formulas such as =Code128(...) can be
        ' evaluated in the cells.
        For Each ProgId As String In {"SelveRex.Encoder2D", "SelveRex.UniversalEncoder", "SelveRex.FontEncoder"}
            App.AddIns.Add(ProgId)
        Next
        Return App
    End Function

    <Fact>
    Public Sub LoadListsEverySymbologyWhoseFontAndComponentAreInstalled()
        Dim Items = DropDown(New SelveRex.AddinModule()).Items
        ' With every font and component present, the list has 44 entries and starts on Code128.
        Assert.Equal(44, Items.Count)
        Assert.Equal("Code128", DropDown(New SelveRex.AddinModule()).SelectedItemId)
        ' A ribbon control's id is a name: a letter or "_", then letters, digits or "_".
        Assert.All(Items, Sub(Item) Assert.Matches("^[A-Za-z_]\w*$", Item.Id))
        ' Renaming this registry key's directory unregisters the Aztec component, and the Finally
        ' block restores it even if building the module throws.
        Dim Key As String = "/etc/mono/registry/ClassesRoot/IDAuto.Aztec"
        IO.Directory.Move(Key, Key & ".off")
        Try
            Items = DropDown(New SelveRex.AddinModule()).Items
        Finally
            IO.Directory.Move(Key & ".off", Key)
        End Try
        ' Losing one component removes exactly its one entry, 44 down to 43.
        Assert.Equal(43, Items.Count)
        Assert.DoesNotContain(Items, Function(Item) Item.Id = "Aztec")
    End Sub

    <Theory>
    <InlineData("Code128", GetType(SelveRex.FontEncoder), "Code128", "IDAutomationC128XS", 12)>
    <InlineData("Code128Universal", GetType(SelveRex.UniversalEncoder), "MidaDex_Uni_C128", "IDAutomation Uni XS", 12)>
    <InlineData("DataBar", GetType(SelveRex.FontEncoder), "IDAutomation_DataBar", "IDAutomation DataBar 34", 12)>
    <InlineData("DataMatrixASCII", GetType(SelveRex.Encoder2D), "EncDM_Ascii", "IDAutomation2D", 8)>
    <InlineData("PDF417", GetType(SelveRex.Encoder2D), "IDAutomation_PDF417_click", "IDAutomationPDF417n3", 8)>
    Public Sub ExcelCellsBecomeFormulasInTheBarcodeFont(ByVal Id As String, ByVal Encoder As Type, ByVal FunctionName As String, ByVal FontName As String, ByVal FontSize As Integer)
        Dim App As Excel.Application = LoadedExcel()
        ' A1 holds a plain value and A2 a formula, so both forms must be rewritten to the same
        ' literal argument; A3 is blank.
        App.Range("A1").Value = "0001234567890"
        App.Range("A2").Formula = "=Code39(""0001234567890"")"
        App.Range("A1:A3").Select()
        Click(Connect(App, "Excel"), Id)
        For Each Address As String In {"A1", "A2"}
            Dim Cell As Excel.Range = App.Range(Address)
            Assert.Equal("=" & FunctionName & "(""0001234567890"")", Cell.Formula)
            ' The cell's value must equal a direct call to the encoder class by the same function
            ' name, just as Excel resolves it.
            Assert.Equal(CallByName(Activator.CreateInstance(Encoder), FunctionName, CallType.Method, "0001234567890"), Cell.Value)
            Assert.Equal(FontName, Cell.Font.Name)
            Assert.Equal(FontSize, CInt(Cell.Font.Size))
        Next
        ' A blank cell inside the selection gets no formula.
        Assert.Equal("", App.Range("A3").Formula)
    End Sub

    <Theory>
    <InlineData("Code39", "*CODE39*", "IDAutomationHC39S", 12)>
    <InlineData("Code39Universal", "BAEEA", "IDAutomation Uni S", 12)>
    <InlineData("QRCode", "1111111", "IDAutomation2D", 8)>
    Public Sub WordTextIsReplacedByItsEncodedText(ByVal Id As String, ByVal Start As String, ByVal FontName As String, ByVal FontSize As Integer)
        Dim App As New Word.Application()
        ' Lower-case input checks that Code39 shows it upper-cased between its start and stop
        ' characters.
        App.Selection.Text = "code39"
        Dim Addin As SelveRex.AddinModule = Connect(App, "Word")
        Click(Addin, Id)
        Assert.StartsWith(Start, App.Selection.Text)
        Assert.Equal(FontName, App.Selection.Font.Name)
        Assert.Equal(FontSize, CInt(App.Selection.Font.Size))
        ' Text already in a barcode font is not encoded again.
        Dim Encoded As String = App.Selection.Text
        ' A second click with another symbology leaves the text alone, because its font is already
        ' a barcode font.
        Click(Addin, "Code128")
        Assert.Equal(Encoded, App.Selection.Text)
    End Sub

    <Fact>
    Public Sub PDF417TakesIDAutomation2DWhenItsOwnFontIsMissing()
        Dim App As Excel.Application = LoadedExcel()
        App.Range("A1").Value = "abc"
        App.Range("A1").Select()
        Dim Addin As SelveRex.AddinModule = Connect(App, "Excel")
        ' Reads the module's private Globals through reflection so the installed-font list can be
        ' faked; the list and its count are set together.
        Dim Fonts As SelveRex.modGlobals = GetType(SelveRex.AddinModule).GetField("Globals", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Addin)
        Fonts.InstalledIDAFonts = {"IDAutomation2D"}
        Fonts.NumberOfIDAFonts = 1
        Click(Addin, "PDF417")
        ' PDF417's own font is absent from the list, so the cell falls back to IDAutomation2D.
        Assert.Equal("IDAutomation2D", App.Range("A1").Font.Name)
    End Sub

    <Fact>
    Public Sub DataBarDemoFontNameEndsInDEMO()
        Assert.Equal("IDAutomation DataBar 34 DEMO", New SelveRex.modGlobals().getDemoFontName("IDAutomation DataBar 34"))
    End Sub

    <Fact>
    Public Sub Modulo10SkipsNonDigits()
        ' The hyphen is skipped, so the expected 8 is the check digit for the digits 1234 alone.
        Assert.Equal(8, New SelveRex.UniversalEncoder().MODU10("12-34"))
    End Sub

End Class
