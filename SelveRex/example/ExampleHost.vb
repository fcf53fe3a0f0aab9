''' <summary>
''' Does Office's part for the add-in: makes the Excel or Word stand-in, puts the data given into its
''' selection, loads and connects the add-in, chooses the symbology by its ribbon item Id, clicks
''' Change To Barcode and prints what the user would see.
''' Usage: ExampleHost.exe Excel|Word [SymbologyId [data ...]]
''' </summary>
Module ExampleHost

    ''' <summary>
    ''' Returns 2 for bad arguments or an unknown symbology, 1 when the click throws, and 0
    ''' otherwise, including when it only lists the symbologies.
    ''' </summary>
    Function Main(ByVal Args() As String) As Integer
        ' The host name must be exactly "Excel" or "Word", case included.
        If Args.Length = 0 OrElse (Args(0) <> "Excel" And Args(0) <> "Word") Then
            Console.WriteLine("Usage: ExampleHost.exe Excel|Word [SymbologyId [data ...]]")
            Return 2
        End If

        Dim Excel As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim Word As Microsoft.Office.Interop.Word.Application = Nothing
        If Args(0) = "Excel" Then
            Excel = New Microsoft.Office.Interop.Excel.Application()
            ' Data arguments start at Args(2) and fill column A from row 1, so Args(2) lands in A1
            ' and Args(4) in A3.
            For Idx As Integer = 2 To Args.Length - 1
                Excel.Range("A" & (Idx - 1)).Value = Args(Idx)
            Next
            ' Math.Max keeps A1 selected even with no data; three data arguments select A1:A3.
            Excel.Range("A1:A" & Math.Max(1, Args.Length - 2)).Select()
        Else
            Word = New Microsoft.Office.Interop.Word.Application()
            Word.Selection.Text = String.Join(" ", Args, 2, Math.Max(0, Args.Length - 2))
        End If

        Dim Addin As New SelveRex.AddinModule()
        If Excel IsNot Nothing Then
            ' Only Excel has the three ProgIds added to its AddIns before the module is given its
            ' host.
            For Each ProgId As String In New String() {"SelveRex.Encoder2D", "SelveRex.UniversalEncoder", "SelveRex.FontEncoder"}
                Excel.AddIns.Add(ProgId)
            Next
            Addin.HostApplication = Excel
        Else
            Addin.HostApplication = Word
        End If
        Addin.HostName = Args(0)

        Dim DropDown As AddinExpress.MSO.ADXRibbonDropDown = Addin.GetContainer().Components.OfType(Of AddinExpress.MSO.ADXRibbonDropDown)().First()
        ' With no symbology given, or an Id that no drop-down item has, every item's Id and
        ' caption is listed instead of encoding.
        If Args.Length < 2 OrElse Not DropDown.Items.Exists(Function(Item) Item.Id = Args(1)) Then
            If Args.Length >= 2 Then Console.WriteLine("Unknown symbology: " & Args(1))
            For Each Item As AddinExpress.MSO.ADXRibbonItem In DropDown.Items
                Console.WriteLine(Item.Id.PadRight(30) & Item.Caption)
            Next
            Return If(Args.Length < 2, 0, 2)
        End If
        DropDown.SelectedItemId = Args(1)
        Try
            ' The first ribbon button is clicked, and a failure prints its innermost exception's
            ' message.
            Addin.GetContainer().Components.OfType(Of AddinExpress.MSO.ADXRibbonButton)().First().PerformClick()
        Catch Ex As Exception
            Console.WriteLine("Error: " & Ex.GetBaseException().Message)
            Return 1
        End Try

        If Excel IsNot Nothing Then
            ' Reads back the same rows that were filled, showing each cell's formula, font and
            ' displayed text.
            For Row As Integer = 1 To Math.Max(1, Args.Length - 2)
                Dim Cell As Microsoft.Office.Interop.Excel.Range = Excel.Range("A" & Row)
                Console.WriteLine("A" & Row & ": " & Cell.Formula)
                Console.WriteLine("Font: " & Cell.Font.Name & " " & Cell.Font.Size)
                Console.WriteLine(Cell.Text)
            Next
        Else
            Console.WriteLine("Font: " & Word.Selection.Font.Name & " " & Word.Selection.Font.Size)
            Console.WriteLine(Word.Selection.Text)
        End If
        Return 0
    End Function

End Module
