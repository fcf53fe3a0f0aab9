Partial Class AddinModule
    Inherits AddinExpress.MSO.ADXAddinModule

    'Required by the Add-in Express add-in module template
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BarcodeRibbonTab As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents BarcodeGroup As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents DropDown1 As AddinExpress.MSO.ADXRibbonDropDown
    Friend WithEvents ChangeToBarcode As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents Code128 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents LinearBarcodeIMGs As System.Windows.Forms.ImageList
    Friend WithEvents Logos As System.Windows.Forms.ImageList
    Friend WithEvents Code128HR As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Code39 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Code39Mod43 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Code93 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents TwoDBarcodeIMGs As System.Windows.Forms.ImageList
    Friend WithEvents DataBarImages As System.Windows.Forms.ImageList
    Friend WithEvents Interleaved2of5 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Interleaved2of5Mod10 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Postnet As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents IntelligentMail As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents UPCA As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents UPCE As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents EAN13 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents EAN8 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents MSIPlessey As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Code128Universal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Code39Universal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Code39Mod43Universal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Interleaved2of5Universal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Interleaved2of5Mod10Universal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents IntelliegentMailUniversal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents PostnetUniversal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents PlanetUniversal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents MSIPlesseyUniversal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents CodabarUniversal As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBar As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBarStacked As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBarLimited As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBarOmni As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBarExp As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBarExp12 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBarExp10 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBarExp8 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBarExp6 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataBarExp4 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents Aztec As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataMatrix256 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataMatrixASCII As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataMatrixC40 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents DataMatrixText As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents PDF417 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents QRCode As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents MaxicodeM2 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents MaxicodeM3 As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents MaxicodeM4 As AddinExpress.MSO.ADXRibbonItem

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddinModule))
        Me.BarcodeRibbonTab = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.BarcodeGroup = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.DropDown1 = New AddinExpress.MSO.ADXRibbonDropDown(Me.components)
        Me.Logos = New System.Windows.Forms.ImageList(Me.components)
        Me.Code128 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.LinearBarcodeIMGs = New System.Windows.Forms.ImageList(Me.components)
        Me.Code128HR = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Code39 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Code39Mod43 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Code93 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Interleaved2of5 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Interleaved2of5Mod10 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Postnet = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.IntelligentMail = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.UPCA = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.UPCE = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.EAN13 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.EAN8 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.MSIPlessey = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Code128Universal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Code39Universal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Code39Mod43Universal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Interleaved2of5Universal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Interleaved2of5Mod10Universal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.IntelliegentMailUniversal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.PostnetUniversal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.PlanetUniversal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.MSIPlesseyUniversal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.CodabarUniversal = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBar = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBarImages = New System.Windows.Forms.ImageList(Me.components)
        Me.DataBarStacked = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBarLimited = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBarOmni = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBarExp = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBarExp12 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBarExp10 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBarExp8 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBarExp6 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataBarExp4 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.Aztec = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.TwoDBarcodeIMGs = New System.Windows.Forms.ImageList(Me.components)
        Me.DataMatrixASCII = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataMatrix256 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataMatrixC40 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.DataMatrixText = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.MaxicodeM2 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.MaxicodeM3 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.MaxicodeM4 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.PDF417 = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.QRCode = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.ChangeToBarcode = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        '
        'BarcodeRibbonTab
        '
        Me.BarcodeRibbonTab.Caption = "Add-Ins"
        Me.BarcodeRibbonTab.Controls.Add(Me.BarcodeGroup)
        Me.BarcodeRibbonTab.Id = "IDABarcodeAddin"
        Me.BarcodeRibbonTab.IdMso = "TabAddIns"
        Me.BarcodeRibbonTab.Ribbons = CType((AddinExpress.MSO.ADXRibbons.msrExcelWorkbook Or AddinExpress.MSO.ADXRibbons.msrWordDocument), AddinExpress.MSO.ADXRibbons)
        '
        'BarcodeGroup
        '
        Me.BarcodeGroup.Caption = "IDAutomation"
        Me.BarcodeGroup.Controls.Add(Me.DropDown1)
        Me.BarcodeGroup.Controls.Add(Me.ChangeToBarcode)
        Me.BarcodeGroup.Id = "adxRibbonGroup_6fc2089d6bb6406c864320d58b652e92"
        Me.BarcodeGroup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BarcodeGroup.Ribbons = CType((AddinExpress.MSO.ADXRibbons.msrExcelWorkbook Or AddinExpress.MSO.ADXRibbons.msrWordDocument), AddinExpress.MSO.ADXRibbons)
        Me.BarcodeGroup.ScreenTip = "IDAutomation Barcode Add-In"
        Me.BarcodeGroup.SuperTip = "Easily generate barcodes in Microsoft Word and Excel."
        '
        'DropDown1
        '
        Me.DropDown1.Caption = "Symbology"
        Me.DropDown1.Id = "adxRibbonDropDown_15f07a259844492eb44b0a13f62c982b"
        Me.DropDown1.Image = 1
        Me.DropDown1.ImageList = Me.Logos
        Me.DropDown1.ImageTransparentColor = System.Drawing.Color.Maroon
        Me.DropDown1.Items.Add(Me.Code128)
        Me.DropDown1.Items.Add(Me.Code128HR)
        Me.DropDown1.Items.Add(Me.Code39)
        Me.DropDown1.Items.Add(Me.Code39Mod43)
        Me.DropDown1.Items.Add(Me.Code93)
        Me.DropDown1.Items.Add(Me.Interleaved2of5)
        Me.DropDown1.Items.Add(Me.Interleaved2of5Mod10)
        Me.DropDown1.Items.Add(Me.Postnet)
        Me.DropDown1.Items.Add(Me.IntelligentMail)
        Me.DropDown1.Items.Add(Me.UPCA)
        Me.DropDown1.Items.Add(Me.UPCE)
        Me.DropDown1.Items.Add(Me.EAN13)
        Me.DropDown1.Items.Add(Me.EAN8)
        Me.DropDown1.Items.Add(Me.MSIPlessey)
        Me.DropDown1.Items.Add(Me.Code128Universal)
        Me.DropDown1.Items.Add(Me.Code39Universal)
        Me.DropDown1.Items.Add(Me.Code39Mod43Universal)
        Me.DropDown1.Items.Add(Me.Interleaved2of5Universal)
        Me.DropDown1.Items.Add(Me.Interleaved2of5Mod10Universal)
        Me.DropDown1.Items.Add(Me.IntelliegentMailUniversal)
        Me.DropDown1.Items.Add(Me.PostnetUniversal)
        Me.DropDown1.Items.Add(Me.PlanetUniversal)
        Me.DropDown1.Items.Add(Me.MSIPlesseyUniversal)
        Me.DropDown1.Items.Add(Me.CodabarUniversal)
        Me.DropDown1.Items.Add(Me.DataBar)
        Me.DropDown1.Items.Add(Me.DataBarStacked)
        Me.DropDown1.Items.Add(Me.DataBarLimited)
        Me.DropDown1.Items.Add(Me.DataBarOmni)
        Me.DropDown1.Items.Add(Me.DataBarExp)
        Me.DropDown1.Items.Add(Me.DataBarExp12)
        Me.DropDown1.Items.Add(Me.DataBarExp10)
        Me.DropDown1.Items.Add(Me.DataBarExp8)
        Me.DropDown1.Items.Add(Me.DataBarExp6)
        Me.DropDown1.Items.Add(Me.DataBarExp4)
        Me.DropDown1.Items.Add(Me.Aztec)
        Me.DropDown1.Items.Add(Me.DataMatrixASCII)
        Me.DropDown1.Items.Add(Me.DataMatrix256)
        Me.DropDown1.Items.Add(Me.DataMatrixC40)
        Me.DropDown1.Items.Add(Me.DataMatrixText)
        Me.DropDown1.Items.Add(Me.MaxicodeM2)
        Me.DropDown1.Items.Add(Me.MaxicodeM3)
        Me.DropDown1.Items.Add(Me.MaxicodeM4)
        Me.DropDown1.Items.Add(Me.PDF417)
        Me.DropDown1.Items.Add(Me.QRCode)
        Me.DropDown1.Ribbons = CType((AddinExpress.MSO.ADXRibbons.msrExcelWorkbook Or AddinExpress.MSO.ADXRibbons.msrWordDocument), AddinExpress.MSO.ADXRibbons)
        Me.DropDown1.ScreenTip = "Symbology (Barcode Type)"
        Me.DropDown1.SelectedItemIndex = 0
        '
        'Logos
        '
        Me.Logos.ImageStream = CType(resources.GetObject("Logos.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Logos.TransparentColor = System.Drawing.Color.Maroon
        Me.Logos.Images.SetKeyName(0, "IDAutomation Icon.bmp")
        Me.Logos.Images.SetKeyName(1, "idautomation.com.ico")
        '
        'Code128
        '
        Me.Code128.Caption = "Code 128"
        Me.Code128.Id = "Code128"
        Me.Code128.Image = 6
        Me.Code128.ImageList = Me.LinearBarcodeIMGs
        Me.Code128.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Code128.ScreenTip = "Code 128"
        '
        'LinearBarcodeIMGs
        '
        Me.LinearBarcodeIMGs.ImageStream = CType(resources.GetObject("LinearBarcodeIMGs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LinearBarcodeIMGs.TransparentColor = System.Drawing.Color.Maroon
        Me.LinearBarcodeIMGs.Images.SetKeyName(0, "Codabar.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(1, "Code39.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(2, "Code39Mod43.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(3, "Code39Mod43Uni.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(4, "Code39Uni.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(5, "Code93.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(6, "Code128.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(7, "Code128HR.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(8, "EAN8.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(9, "EAN13.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(10, "I2of5.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(11, "I2of5Mod10.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(12, "I2of5Mod10Uni.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(13, "I2of5Uni.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(14, "IMB.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(15, "MSI Uni.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(16, "MSI.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(17, "Planet.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(18, "Postnet.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(19, "UPCA.bmp")
        Me.LinearBarcodeIMGs.Images.SetKeyName(20, "UPCE.bmp")
        '
        'Code128HR
        '
        Me.Code128HR.Caption = "Code 128 HR"
        Me.Code128HR.Id = "Code128HR"
        Me.Code128HR.Image = 7
        Me.Code128HR.ImageList = Me.LinearBarcodeIMGs
        Me.Code128HR.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Code128HR.ScreenTip = "Code 128 Human Readable"
        '
        'Code39
        '
        Me.Code39.Caption = "Code 39"
        Me.Code39.Id = "Code39"
        Me.Code39.Image = 1
        Me.Code39.ImageList = Me.LinearBarcodeIMGs
        Me.Code39.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Code39.ScreenTip = "Code 39"
        '
        'Code39Mod43
        '
        Me.Code39Mod43.Caption = "Code 39 Mod 43"
        Me.Code39Mod43.Id = "Code39Mod43"
        Me.Code39Mod43.Image = 2
        Me.Code39Mod43.ImageList = Me.LinearBarcodeIMGs
        Me.Code39Mod43.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Code39Mod43.ScreenTip = "Code 39 Mod 43"
        '
        'Code93
        '
        Me.Code93.Caption = "Code 93"
        Me.Code93.Id = "Code93"
        Me.Code93.Image = 5
        Me.Code93.ImageList = Me.LinearBarcodeIMGs
        Me.Code93.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Code93.ScreenTip = "Code 93"
        '
        'Interleaved2of5
        '
        Me.Interleaved2of5.Caption = "Interleaved 2 of 5"
        Me.Interleaved2of5.Id = "Interleaved2of5"
        Me.Interleaved2of5.Image = 10
        Me.Interleaved2of5.ImageList = Me.LinearBarcodeIMGs
        Me.Interleaved2of5.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Interleaved2of5.ScreenTip = "Interleaved 2 of 5"
        '
        'Interleaved2of5Mod10
        '
        Me.Interleaved2of5Mod10.Caption = "Interleaved 2 of 5 Mod 10"
        Me.Interleaved2of5Mod10.Id = "Interleaved2of5Mod10"
        Me.Interleaved2of5Mod10.Image = 11
        Me.Interleaved2of5Mod10.ImageList = Me.LinearBarcodeIMGs
        Me.Interleaved2of5Mod10.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Interleaved2of5Mod10.ScreenTip = "Interleaved 2 of 5 Mod 10"
        '
        'Postnet
        '
        Me.Postnet.Caption = "Postnet"
        Me.Postnet.Id = "Postnet"
        Me.Postnet.Image = 18
        Me.Postnet.ImageList = Me.LinearBarcodeIMGs
        Me.Postnet.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Postnet.ScreenTip = "Postnet"
        '
        'IntelligentMail
        '
        Me.IntelligentMail.Caption = "Intelligent Mail"
        Me.IntelligentMail.Id = "IntelligentMail"
        Me.IntelligentMail.Image = 14
        Me.IntelligentMail.ImageList = Me.LinearBarcodeIMGs
        Me.IntelligentMail.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.IntelligentMail.ScreenTip = "Inelligent Mail"
        '
        'UPCA
        '
        Me.UPCA.Caption = "UPC-A"
        Me.UPCA.Id = "UPCA"
        Me.UPCA.Image = 19
        Me.UPCA.ImageList = Me.LinearBarcodeIMGs
        Me.UPCA.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.UPCA.ScreenTip = "UPC-A"
        '
        'UPCE
        '
        Me.UPCE.Caption = "UPC-E"
        Me.UPCE.Id = "UPCE"
        Me.UPCE.Image = 20
        Me.UPCE.ImageList = Me.LinearBarcodeIMGs
        Me.UPCE.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.UPCE.ScreenTip = "UPC-E"
        '
        'EAN13
        '
        Me.EAN13.Caption = "EAN-13"
        Me.EAN13.Id = "EAN13"
        Me.EAN13.Image = 9
        Me.EAN13.ImageList = Me.LinearBarcodeIMGs
        Me.EAN13.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.EAN13.ScreenTip = "EAN-13"
        '
        'EAN8
        '
        Me.EAN8.Caption = "EAN-8"
        Me.EAN8.Id = "EAN8"
        Me.EAN8.Image = 8
        Me.EAN8.ImageList = Me.LinearBarcodeIMGs
        Me.EAN8.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.EAN8.ScreenTip = "EAN-8"
        '
        'MSIPlessey
        '
        Me.MSIPlessey.Caption = "MSI Plessey"
        Me.MSIPlessey.Id = "MSIPlessey"
        Me.MSIPlessey.Image = 16
        Me.MSIPlessey.ImageList = Me.LinearBarcodeIMGs
        Me.MSIPlessey.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.MSIPlessey.ScreenTip = "MSI Plessey"
        '
        'Code128Universal
        '
        Me.Code128Universal.Caption = "Code 128 Universal"
        Me.Code128Universal.Id = "Code128Universal"
        Me.Code128Universal.Image = 6
        Me.Code128Universal.ImageList = Me.LinearBarcodeIMGs
        Me.Code128Universal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Code128Universal.ScreenTip = "Code 128"
        '
        'Code39Universal
        '
        Me.Code39Universal.Caption = "Code 39 Universal"
        Me.Code39Universal.Id = "Code39Universal"
        Me.Code39Universal.Image = 4
        Me.Code39Universal.ImageList = Me.LinearBarcodeIMGs
        Me.Code39Universal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Code39Universal.ScreenTip = "Code 39"
        '
        'Code39Mod43Universal
        '
        Me.Code39Mod43Universal.Caption = "Code 39 Mod 43 Universal"
        Me.Code39Mod43Universal.Id = "Code39Mod43Universal"
        Me.Code39Mod43Universal.Image = 3
        Me.Code39Mod43Universal.ImageList = Me.LinearBarcodeIMGs
        Me.Code39Mod43Universal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Code39Mod43Universal.ScreenTip = "Code 39 Mod 43"
        '
        'Interleaved2of5Universal
        '
        Me.Interleaved2of5Universal.Caption = "Interleaved 2 of 5 Universal"
        Me.Interleaved2of5Universal.Id = "Interleaved2of5Universal"
        Me.Interleaved2of5Universal.Image = 13
        Me.Interleaved2of5Universal.ImageList = Me.LinearBarcodeIMGs
        Me.Interleaved2of5Universal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Interleaved2of5Universal.ScreenTip = "Interleaved 2 of 5"
        '
        'Interleaved2of5Mod10Universal
        '
        Me.Interleaved2of5Mod10Universal.Caption = "Interleaved 2 of 5 Mod 10 Universal"
        Me.Interleaved2of5Mod10Universal.Id = "Interleaved2of5Mod10Universal"
        Me.Interleaved2of5Mod10Universal.Image = 12
        Me.Interleaved2of5Mod10Universal.ImageList = Me.LinearBarcodeIMGs
        Me.Interleaved2of5Mod10Universal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Interleaved2of5Mod10Universal.ScreenTip = "Interleaved 2 of 5 Mod 10"
        '
        'IntelliegentMailUniversal
        '
        Me.IntelliegentMailUniversal.Caption = "Intelliegent Mail Universal"
        Me.IntelliegentMailUniversal.Id = "IntelliegentMailUniversal"
        Me.IntelliegentMailUniversal.Image = 14
        Me.IntelliegentMailUniversal.ImageList = Me.LinearBarcodeIMGs
        Me.IntelliegentMailUniversal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.IntelliegentMailUniversal.ScreenTip = "Intelligent Mail"
        '
        'PostnetUniversal
        '
        Me.PostnetUniversal.Caption = "Postnet Universal"
        Me.PostnetUniversal.Id = "PostnetUniversal"
        Me.PostnetUniversal.Image = 18
        Me.PostnetUniversal.ImageList = Me.LinearBarcodeIMGs
        Me.PostnetUniversal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PostnetUniversal.ScreenTip = "Postnet"
        '
        'PlanetUniversal
        '
        Me.PlanetUniversal.Caption = "Planet Universal"
        Me.PlanetUniversal.Id = "PlanetUniversal"
        Me.PlanetUniversal.Image = 17
        Me.PlanetUniversal.ImageList = Me.LinearBarcodeIMGs
        Me.PlanetUniversal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PlanetUniversal.ScreenTip = "Planet"
        '
        'MSIPlesseyUniversal
        '
        Me.MSIPlesseyUniversal.Caption = "MSI Plessey Universal"
        Me.MSIPlesseyUniversal.Id = "MSIPlesseyUniversal"
        Me.MSIPlesseyUniversal.Image = 15
        Me.MSIPlesseyUniversal.ImageList = Me.LinearBarcodeIMGs
        Me.MSIPlesseyUniversal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.MSIPlesseyUniversal.ScreenTip = "MSI Plessey"
        '
        'CodabarUniversal
        '
        Me.CodabarUniversal.Caption = "Codabar Universal"
        Me.CodabarUniversal.Id = "CodabarUniversal"
        Me.CodabarUniversal.Image = 0
        Me.CodabarUniversal.ImageList = Me.LinearBarcodeIMGs
        Me.CodabarUniversal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CodabarUniversal.ScreenTip = "Codabar"
        '
        'DataBar
        '
        Me.DataBar.Caption = "DataBar"
        Me.DataBar.Id = "DataBar"
        Me.DataBar.Image = 0
        Me.DataBar.ImageList = Me.DataBarImages
        Me.DataBar.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBar.ScreenTip = "GS1 DataBar"
        '
        'DataBarImages
        '
        Me.DataBarImages.ImageStream = CType(resources.GetObject("DataBarImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.DataBarImages.TransparentColor = System.Drawing.Color.Maroon
        Me.DataBarImages.Images.SetKeyName(0, "DataBar.bmp")
        Me.DataBarImages.Images.SetKeyName(1, "DataBarExpanded.bmp")
        Me.DataBarImages.Images.SetKeyName(2, "DataBarExpanded4.bmp")
        Me.DataBarImages.Images.SetKeyName(3, "DataBarExpanded6.bmp")
        Me.DataBarImages.Images.SetKeyName(4, "DataBarExpanded8.bmp")
        Me.DataBarImages.Images.SetKeyName(5, "DataBarExpanded10.bmp")
        Me.DataBarImages.Images.SetKeyName(6, "DataBarExpanded12.bmp")
        Me.DataBarImages.Images.SetKeyName(7, "DataBarLimited.bmp")
        Me.DataBarImages.Images.SetKeyName(8, "DataBarOmni.bmp")
        Me.DataBarImages.Images.SetKeyName(9, "DataBarStacked.bmp")
        '
        'DataBarStacked
        '
        Me.DataBarStacked.Caption = "DataBar Stacked"
        Me.DataBarStacked.Id = "DataBarStacked"
        Me.DataBarStacked.Image = 9
        Me.DataBarStacked.ImageList = Me.DataBarImages
        Me.DataBarStacked.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBarStacked.ScreenTip = "GS1 DataBar Stacked"
        '
        'DataBarLimited
        '
        Me.DataBarLimited.Caption = "DataBar Limited"
        Me.DataBarLimited.Id = "DataBarLimited"
        Me.DataBarLimited.Image = 7
        Me.DataBarLimited.ImageList = Me.DataBarImages
        Me.DataBarLimited.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBarLimited.ScreenTip = "GS1 DataBar Limited"
        '
        'DataBarOmni
        '
        Me.DataBarOmni.Caption = "DataBar Omni-Directional"
        Me.DataBarOmni.Id = "DataBarOmni"
        Me.DataBarOmni.Image = 8
        Me.DataBarOmni.ImageList = Me.DataBarImages
        Me.DataBarOmni.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBarOmni.ScreenTip = "GS1 DataBar Stacked Omni-Directional"
        '
        'DataBarExp
        '
        Me.DataBarExp.Caption = "DataBar Expanded"
        Me.DataBarExp.Id = "DataBarExp"
        Me.DataBarExp.Image = 1
        Me.DataBarExp.ImageList = Me.DataBarImages
        Me.DataBarExp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBarExp.ScreenTip = "GS1 DataBar Expanded"
        '
        'DataBarExp12
        '
        Me.DataBarExp12.Caption = "DataBar Expanded Stacked 12 Segments"
        Me.DataBarExp12.Id = "DataBarExp12"
        Me.DataBarExp12.Image = 6
        Me.DataBarExp12.ImageList = Me.DataBarImages
        Me.DataBarExp12.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBarExp12.ScreenTip = "GS1 DataBar Expanded Stacked 12 Segments"
        '
        'DataBarExp10
        '
        Me.DataBarExp10.Caption = "DataBar Expanded Stacked 10 Segments"
        Me.DataBarExp10.Id = "DataBarExp10"
        Me.DataBarExp10.Image = 5
        Me.DataBarExp10.ImageList = Me.DataBarImages
        Me.DataBarExp10.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBarExp10.ScreenTip = "GS1 DataBar Expanded Stacked 10 Segments"
        '
        'DataBarExp8
        '
        Me.DataBarExp8.Caption = "DataBar Expanded Stacked 8 Segments"
        Me.DataBarExp8.Id = "DataBarExp8"
        Me.DataBarExp8.Image = 4
        Me.DataBarExp8.ImageList = Me.DataBarImages
        Me.DataBarExp8.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBarExp8.ScreenTip = "GS1 DataBar Expanded Stacked 8 Segments"
        '
        'DataBarExp6
        '
        Me.DataBarExp6.Caption = "DataBar Expanded Stacked 6 Segments"
        Me.DataBarExp6.Id = "DataBarExp6"
        Me.DataBarExp6.Image = 3
        Me.DataBarExp6.ImageList = Me.DataBarImages
        Me.DataBarExp6.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBarExp6.ScreenTip = "GS1 DataBar Expanded Stacked 6 Segments"
        '
        'DataBarExp4
        '
        Me.DataBarExp4.Caption = "DataBar Expanded Stacked 4 Segments"
        Me.DataBarExp4.Id = "DataBarExp4"
        Me.DataBarExp4.Image = 2
        Me.DataBarExp4.ImageList = Me.DataBarImages
        Me.DataBarExp4.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataBarExp4.ScreenTip = "GS1 DataBar Expanded Stacked 4 Segments"
        '
        'Aztec
        '
        Me.Aztec.Caption = "Aztec"
        Me.Aztec.Id = "Aztec"
        Me.Aztec.Image = 0
        Me.Aztec.ImageList = Me.TwoDBarcodeIMGs
        Me.Aztec.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Aztec.ScreenTip = "Aztec"
        '
        'TwoDBarcodeIMGs
        '
        Me.TwoDBarcodeIMGs.ImageStream = CType(resources.GetObject("TwoDBarcodeIMGs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TwoDBarcodeIMGs.TransparentColor = System.Drawing.Color.Maroon
        Me.TwoDBarcodeIMGs.Images.SetKeyName(0, "Aztec.bmp")
        Me.TwoDBarcodeIMGs.Images.SetKeyName(1, "DataMatrix256.bmp")
        Me.TwoDBarcodeIMGs.Images.SetKeyName(2, "DataMatrixASCII.bmp")
        Me.TwoDBarcodeIMGs.Images.SetKeyName(3, "DataMatrixC40.bmp")
        Me.TwoDBarcodeIMGs.Images.SetKeyName(4, "DataMatrixText.bmp")
        Me.TwoDBarcodeIMGs.Images.SetKeyName(5, "MaxiCode Mode 2.bmp")
        Me.TwoDBarcodeIMGs.Images.SetKeyName(6, "MaxiCode Mode 3.bmp")
        Me.TwoDBarcodeIMGs.Images.SetKeyName(7, "MaxiCode Mode 4.bmp")
        Me.TwoDBarcodeIMGs.Images.SetKeyName(8, "PDF417.bmp")
        Me.TwoDBarcodeIMGs.Images.SetKeyName(9, "QRCode.bmp")
        '
        'DataMatrixASCII
        '
        Me.DataMatrixASCII.Caption = "Data Matrix ASCII Encoding"
        Me.DataMatrixASCII.Id = "DataMatrixASCII"
        Me.DataMatrixASCII.Image = 2
        Me.DataMatrixASCII.ImageList = Me.TwoDBarcodeIMGs
        Me.DataMatrixASCII.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataMatrixASCII.ScreenTip = "ASCII Encoding Mode"
        '
        'DataMatrix256
        '
        Me.DataMatrix256.Caption = "Data Matrix Base 256 Encoding"
        Me.DataMatrix256.Id = "DataMatrix256"
        Me.DataMatrix256.Image = 1
        Me.DataMatrix256.ImageList = Me.TwoDBarcodeIMGs
        Me.DataMatrix256.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataMatrix256.ScreenTip = "Base 256 Encoding Mode"
        '
        'DataMatrixC40
        '
        Me.DataMatrixC40.Caption = "Data Matrix C40 Encoding"
        Me.DataMatrixC40.Id = "DataMatrixC40"
        Me.DataMatrixC40.Image = 3
        Me.DataMatrixC40.ImageList = Me.TwoDBarcodeIMGs
        Me.DataMatrixC40.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataMatrixC40.ScreenTip = "C40 Encoding Mode"
        '
        'DataMatrixText
        '
        Me.DataMatrixText.Caption = "Data Matrix Text Encoding"
        Me.DataMatrixText.Id = "DataMatrixText"
        Me.DataMatrixText.Image = 4
        Me.DataMatrixText.ImageList = Me.TwoDBarcodeIMGs
        Me.DataMatrixText.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DataMatrixText.ScreenTip = "Text Encoding Mode"
        '
        'MaxicodeM2
        '
        Me.MaxicodeM2.Caption = "MaxiCode Mode 2"
        Me.MaxicodeM2.Id = "MaxicodeM2"
        Me.MaxicodeM2.Image = 5
        Me.MaxicodeM2.ImageList = Me.TwoDBarcodeIMGs
        Me.MaxicodeM2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.MaxicodeM2.ScreenTip = "Mode 2"
        '
        'MaxicodeM3
        '
        Me.MaxicodeM3.Caption = "MaxiCode Mode 3"
        Me.MaxicodeM3.Id = "MaxicodeM3"
        Me.MaxicodeM3.Image = 6
        Me.MaxicodeM3.ImageList = Me.TwoDBarcodeIMGs
        Me.MaxicodeM3.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.MaxicodeM3.ScreenTip = "Mode 3"
        '
        'MaxicodeM4
        '
        Me.MaxicodeM4.Caption = "MaxiCode Mode 4"
        Me.MaxicodeM4.Id = "MaxicodeM4"
        Me.MaxicodeM4.Image = 7
        Me.MaxicodeM4.ImageList = Me.TwoDBarcodeIMGs
        Me.MaxicodeM4.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.MaxicodeM4.ScreenTip = "Mode 4"
        '
        'PDF417
        '
        Me.PDF417.Caption = "PDF417"
        Me.PDF417.Id = "PDF417"
        Me.PDF417.Image = 8
        Me.PDF417.ImageList = Me.TwoDBarcodeIMGs
        Me.PDF417.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PDF417.ScreenTip = "PDF417"
        '
        'QRCode
        '
        Me.QRCode.Caption = "QRCode"
        Me.QRCode.Id = "QRCode"
        Me.QRCode.Image = 9
        Me.QRCode.ImageList = Me.TwoDBarcodeIMGs
        Me.QRCode.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.QRCode.ScreenTip = "QRCode"
        '
        'ChangeToBarcode
        '
        Me.ChangeToBarcode.Caption = " Change To Barcode"
        Me.ChangeToBarcode.Id = "adxRibbonButton_3961c49a29af4899b33e41f009ab4574"
        Me.ChangeToBarcode.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ChangeToBarcode.Ribbons = CType((AddinExpress.MSO.ADXRibbons.msrExcelWorkbook Or AddinExpress.MSO.ADXRibbons.msrWordDocument), AddinExpress.MSO.ADXRibbons)
        Me.ChangeToBarcode.ScreenTip = "Change To Barcode"
        '
        'AddinModule
        '
        Me.AddinName = "SelveRex"
        Me.SupportedApps = CType((AddinExpress.MSO.ADXOfficeHostApp.ohaExcel Or AddinExpress.MSO.ADXOfficeHostApp.ohaWord), AddinExpress.MSO.ADXOfficeHostApp)

    End Sub
    Public Overrides Function GetContainer() As System.ComponentModel.IContainer
        If components Is Nothing Then
            components = New System.ComponentModel.Container()
        End If
        Return components
    End Function

End Class
