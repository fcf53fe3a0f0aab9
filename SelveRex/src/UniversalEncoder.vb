Option Explicit On
Option Strict Off
Imports AddinExpress.MSO
Imports System.Drawing

''' <summary>
''' A COM-visible class: the fixed ProgId and Guid identify it to COM clients, and AutoDual exposes
''' its public functions through a dual interface.
''' </summary>
<System.Runtime.InteropServices.ProgId("SelveRex.UniversalEncoder"), System.Runtime.InteropServices.Guid("C5772EBE-D71F-4c9a-A7A6-9EDFA7791095"), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)> Public Class UniversalEncoder
    Inherits AddinExpress.MSO.ADXExcelAddinModule
    ''' <summary>
    ''' Scratch fields shared by all the encoders. Each encoder reassigns or clears the ones it
    ''' reads before using them, so a value rarely carries from one call to the next; J is the
    ''' exception, because the Intelligent Mail error handler also reads it.
    ''' </summary>
    Dim DataToPrint, OnlyCorrectData, Encoding As String
    ''' <summary>
    ''' WeightedTotal and CurrentValue are Long so that running checksum sums over long inputs have
    ''' room beyond the Integer range.
    ''' </summary>
    Dim WeightedTotal As Long, WeightValue As Integer, CurrentValue As Long
    Dim CheckDigitValue, Factor, CheckDigit As Integer
    Dim CurrentEncoding, NewLine, CurrentChar As String
    Dim CurrentCharNum As Integer
    Dim C128_StartA, C128_StartB, C128_StartC, C128_Stop, C128Start, C128CheckDigit, StartCode, StopCode As String
    Dim LeadingDigit As Integer
    Dim EAN2AddOn, EAN5AddOn, EANAddOnToPrint As String
    Dim HumanReadableText As String
    Dim StringLength As Integer
    Dim Char1, Char2 As String
    Dim nwPattern As String
    Dim CorrectFNC As Integer
    Dim Idx As Integer
    Dim PrintableString As String
    Private I As Integer
    ''' <summary>
    ''' Second shared counter, used by the inner loops of the pattern encoders and by the digit-run
    ''' scan in MidaDex_Uni_C128. MidaDex_Uni_IntelligentMail reads the value 2 in it as the sign
    ''' that its missing-DLL notice was already shown.
    ''' </summary>
    Private J As Integer

    ''' <summary>
    ''' The 32-bit and 64-bit entry points take the same arguments; MidaDex_Uni_IntelligentMail
    ''' picks one by process bitness.
    ''' </summary>
    Private Declare Function MidaDex_Universal_OneCode Lib "MidaDexNativeFontEncoder.dll" (ByVal D2E As String, ByVal out As String, ByRef iSize As Long) As Long
    Private Declare Function MidaDex_Universal_OneCode64 Lib "MidaDexNativeFontEncoder64.dll" Alias "MidaDex_Universal_OneCode64" (ByVal D2E As String, ByVal out As String, ByRef iSize As Long) As Long

#Region " Smart functions "

#Region " ADDINREGISTER "

    ''' <summary>
    ''' Runs when the assembly is registered for COM and passes the type to the Add-in Express
    ''' helper for Excel add-ins; AddinUnregister below does the same on unregistration.
    ''' </summary>
    <System.Runtime.InteropServices.ComRegisterFunctionAttribute()>
    Public Shared Sub AddinRegister(ByVal t As System.Type)
        Call AddinExpress.MSO.ADXExcelAddinModule.ADXExcelAddinRegister(t)
    End Sub

    <System.Runtime.InteropServices.ComUnregisterFunctionAttribute()>
    Public Shared Sub AddinUnregister(ByVal t As System.Type)
        Call AddinExpress.MSO.ADXExcelAddinModule.ADXExcelAddinUnregister(t)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Pattern tables, indexed by the symbol value an encoder computes. Each encoder assigns its
    ''' table from an array literal just before use, so no encoder depends on another having run
    ''' first.
    ''' </summary>
    Friend SetC128() As Object
    Private SetITF() As Object
    Private Set39() As Object
    Private SetCODABAR() As Object
    Private SetMSI() As Object
    Friend SetPostnet() As Object
    Private SetPlanet() As Object

    ''' <summary>
    ''' Encodes the whole input in Code 128 set A with no set switching. Each character's value is
    ''' its code minus 32 and is used directly as the table index, so characters below 32 give a
    ''' negative index and characters whose value is past the last entry raise an index error.
    ''' </summary>
    Public Function MidaDex_Uni_C128a(ByVal DataToEncode As String) As String

        PrintableString = ""

        SetC128 = {"EFF", "FEF", "FFE", "BBG", "BCF", "CBF", "BFC", "BGB", "CFB", "FBC", "FCB", "GBB", "AFJ", "BEJ", "BFI", "AJF", "BIF", "BJE", "FJA", "FAJ", "FBI", "EJB", "FIB", "IEI", "IBF", "JAF", "JBE", "IFB", "JEB", "JFA", "EEG", "EGE", "GEE", "ACG", "CAG", "CCE", "AGC", "CEC", "CGA", "ECC", "GAC", "GCA", "AEK", "AGI", "CEI", "AIG", "AKE", "CIE", "IIE", "ECI", "GAI", "EIC", "EKA", "EII", "IAG", "ICE", "KAE", "IEC", "IGA", "KEA", "IMA", "FDA", "OAA", "ABH", "ADF", "BAH", "BDE", "DAF", "DBE", "AFD", "AHB", "BED", "BHA", "DEB", "DFA", "HBA", "FAD", "MIA", "HAB", "CMA", "ABN", "BAN", "BBM", "ANB", "BMB", "BNA", "MBB", "NAB", "NBA", "EEM", "EME", "MEE", "AAO", "ACM", "CAM", "AMC", "AOA", "MAC", "MCA", "AIM", "AMI", "IAM", "MAI", "EDB", "EBD", "EBJ"}
        ' The checksum starts at the start symbol's value 103, with weight 1, and each data value
        ' is weighted by its 1-based position.
        WeightedTotal = 103
        ' Index 103 of the 106-entry table holds the same string that MidaDex_Uni_C128 writes as
        ' its set-A start.
        PrintableString = SetC128(103)
        StringLength = Len(DataToEncode)
        For I = 1 To StringLength
            CurrentCharNum = AscW(Mid(DataToEncode, I, 1)) - 32
            CurrentValue = CurrentCharNum * I
            WeightedTotal = WeightedTotal + CurrentValue
            PrintableString = PrintableString & SetC128(CurrentCharNum)
        Next
        ' Example: "AB" gives 103 + 33×1 + 34×2 = 204, and 204 Mod 103 = 101, so the check symbol
        ' is SetC128(101).
        CheckDigitValue = WeightedTotal Mod 103
        PrintableString = PrintableString & SetC128(CheckDigitValue)

        ' Every Code 128 function here ends with "GIAH" after the check symbol.
        MidaDex_Uni_C128a = PrintableString & "GIAH"

        DataToEncode = ""

    End Function

    ''' <summary>
    ''' Same as MidaDex_Uni_C128a but for set B: the start value and table index are both 104.
    ''' </summary>
    Public Function MidaDex_Uni_C128b(ByVal DataToEncode As String) As String

        PrintableString = ""

        SetC128 = {"EFF", "FEF", "FFE", "BBG", "BCF", "CBF", "BFC", "BGB", "CFB", "FBC", "FCB", "GBB", "AFJ", "BEJ", "BFI", "AJF", "BIF", "BJE", "FJA", "FAJ", "FBI", "EJB", "FIB", "IEI", "IBF", "JAF", "JBE", "IFB", "JEB", "JFA", "EEG", "EGE", "GEE", "ACG", "CAG", "CCE", "AGC", "CEC", "CGA", "ECC", "GAC", "GCA", "AEK", "AGI", "CEI", "AIG", "AKE", "CIE", "IIE", "ECI", "GAI", "EIC", "EKA", "EII", "IAG", "ICE", "KAE", "IEC", "IGA", "KEA", "IMA", "FDA", "OAA", "ABH", "ADF", "BAH", "BDE", "DAF", "DBE", "AFD", "AHB", "BED", "BHA", "DEB", "DFA", "HBA", "FAD", "MIA", "HAB", "CMA", "ABN", "BAN", "BBM", "ANB", "BMB", "BNA", "MBB", "NAB", "NBA", "EEM", "EME", "MEE", "AAO", "ACM", "CAM", "AMC", "AOA", "MAC", "MCA", "AIM", "AMI", "IAM", "MAI", "EDB", "EBD", "EBJ"}
        WeightedTotal = 104
        PrintableString = SetC128(104)
        StringLength = Len(DataToEncode)
        For I = 1 To StringLength
            CurrentCharNum = AscW(Mid(DataToEncode, I, 1)) - 32
            CurrentValue = CurrentCharNum * I
            WeightedTotal = WeightedTotal + CurrentValue
            PrintableString = PrintableString & SetC128(CurrentCharNum)
        Next
        ' Example: "AB" gives 104 + 33×1 + 34×2 = 205, and 205 Mod 103 = 102.
        CheckDigitValue = WeightedTotal Mod 103
        PrintableString = PrintableString & SetC128(CheckDigitValue)

        MidaDex_Uni_C128b = PrintableString & "GIAH"

        DataToEncode = ""

    End Function

    ''' <summary>
    ''' Encodes digits only, in set C, two digits per symbol.
    ''' </summary>
    Public Function MidaDex_Uni_C128c(ByVal DataToEncode As String) As String

        PrintableString = ""
        OnlyCorrectData = ""

        SetC128 = {"EFF", "FEF", "FFE", "BBG", "BCF", "CBF", "BFC", "BGB", "CFB", "FBC", "FCB", "GBB", "AFJ", "BEJ", "BFI", "AJF", "BIF", "BJE", "FJA", "FAJ", "FBI", "EJB", "FIB", "IEI", "IBF", "JAF", "JBE", "IFB", "JEB", "JFA", "EEG", "EGE", "GEE", "ACG", "CAG", "CCE", "AGC", "CEC", "CGA", "ECC", "GAC", "GCA", "AEK", "AGI", "CEI", "AIG", "AKE", "CIE", "IIE", "ECI", "GAI", "EIC", "EKA", "EII", "IAG", "ICE", "KAE", "IEC", "IGA", "KEA", "IMA", "FDA", "OAA", "ABH", "ADF", "BAH", "BDE", "DAF", "DBE", "AFD", "AHB", "BED", "BHA", "DEB", "DFA", "HBA", "FAD", "MIA", "HAB", "CMA", "ABN", "BAN", "BBM", "ANB", "BMB", "BNA", "MBB", "NAB", "NBA", "EEM", "EME", "MEE", "AAO", "ACM", "CAM", "AMC", "AOA", "MAC", "MCA", "AIM", "AMI", "IAM", "MAI", "EDB", "EBD", "EBJ"}

        StringLength = Len(DataToEncode)
        For Idx = 1 To StringLength
            ' IsNumeric on a single character keeps the digits; every other character is dropped
            ' without notice.
            If IsNumeric(Mid(DataToEncode, Idx, 1)) Then OnlyCorrectData = OnlyCorrectData + Mid(DataToEncode, Idx, 1)
        Next
        DataToEncode = OnlyCorrectData
        ' Set C needs whole pairs, so an odd count gets a leading zero: "12345" becomes "012345".
        If Len(DataToEncode) Mod 2 = 1 Then DataToEncode = "0" & DataToEncode
        WeightedTotal = 105
        WeightValue = 1
        PrintableString = SetC128(105)
        StringLength = Len(DataToEncode)
        For I = 1 To StringLength
            ' Two digits form one value from 0 to 99, which serves both as the table index and as
            ' the checksum term.
            CurrentValue = Val(Mid(DataToEncode, I, 2))
            PrintableString = PrintableString & SetC128(CurrentValue)
            CurrentValue = CurrentValue * WeightValue
            WeightedTotal = WeightedTotal + CurrentValue
            WeightValue = WeightValue + 1
            I = I + 1
        Next

        ' Example: "012345" gives 105 + 1×1 + 23×2 + 45×3 = 287, and 287 Mod 103 = 81.
        CheckDigitValue = WeightedTotal Mod 103
        PrintableString = PrintableString & SetC128(CheckDigitValue)

        MidaDex_Uni_C128c = PrintableString & "GIAH"

        DataToEncode = ""

    End Function

    Public Function MidaDex_Uni_UCC128(ByVal TextToEncode As String) As String

        ' A leading FNC1 (202) or AI marker (212-218) already starts the GS1 data; otherwise
        ' FNC1 is added in front. The test reads the tilde-processed text, where a leading
        ' "(01)" is already the marker ChrW(212). An empty string raises an error at AscW.
        CurrentCharNum = AscW(Mid(MidaDex_Uni_ProcessTilde(TextToEncode), 1, 1))
        If CurrentCharNum = 202 Or (CurrentCharNum > 211 And CurrentCharNum < 219) Then
        Else
            TextToEncode = ChrW(202) + TextToEncode
        End If

        ' The FNC1 added above passes through tilde processing unchanged, because
        ' MidaDex_Uni_ProcessTilde copies any character it does not recognise.
        MidaDex_Uni_UCC128 = MidaDex_Uni_C128(TextToEncode, True)

    End Function

    ''' <summary>
    ''' Full Code 128 encoder. After optional tilde processing, a first pass rewrites the text so
    ''' that each character stands for one symbol: data values are stored as value + 32, and set
    ''' switches and function codes are stored as codes 194 to 202. A second pass maps each
    ''' character back to its value, looks up its pattern and builds the weighted mod-103 checksum.
    ''' </summary>
    Public Function MidaDex_Uni_C128(ByVal DataToFormat As String, Optional ByVal ApplyTilde As Boolean = True) As String

        CorrectFNC = 0

        If Not ApplyTilde Then
            ApplyTilde = False
        End If

        PrintableString = ""

        Dim myString As String = DataToFormat
        ' Tilde processing runs before the start set is chosen, so the AI markers it creates
        ' decide the start.
        If ApplyTilde Then
            myString = MidaDex_Uni_ProcessTilde(myString)
        End If
        DataToFormat = myString
        myString = ""


        SetC128 = {"EFF", "FEF", "FFE", "BBG", "BCF", "CBF", "BFC", "BGB", "CFB", "FBC", "FCB", "GBB", "AFJ", "BEJ", "BFI", "AJF", "BIF", "BJE", "FJA", "FAJ", "FBI", "EJB", "FIB", "IEI", "IBF", "JAF", "JBE", "IFB", "JEB", "JFA", "EEG", "EGE", "GEE", "ACG", "CAG", "CCE", "AGC", "CEC", "CGA", "ECC", "GAC", "GCA", "AEK", "AGI", "CEI", "AIG", "AKE", "CIE", "IIE", "ECI", "GAI", "EIC", "EKA", "EII", "IAG", "ICE", "KAE", "IEC", "IGA", "KEA", "IMA", "FDA", "OAA", "ABH", "ADF", "BAH", "BDE", "DAF", "DBE", "AFD", "AHB", "BED", "BHA", "DEB", "DFA", "HBA", "FAD", "MIA", "HAB", "CMA", "ABN", "BAN", "BBM", "ANB", "BMB", "BNA", "MBB", "NAB", "NBA", "EEM", "EME", "MEE", "AAO", "ACM", "CAM", "AMC", "AOA", "MAC", "MCA", "AIM", "AMI", "IAM", "MAI", "EDB", "EBD", "EBJ"}
        StringLength = Len(DataToFormat)

        ' An empty DataToFormat raises an error here, because AscW gets an empty string.
        CurrentCharNum = AscW(Mid(DataToFormat, 1, 1))
        ' Later tests override earlier ones, so the order sets priority: a leading FNC1 or AI
        ' marker, or four leading digits, win over the A/B choice. A function code such as
        ' FNC3 (196) or any other character above 126 starts in B.
        If CurrentCharNum < 32 Then C128Start = "EDB"
        If CurrentCharNum > 31 And CurrentCharNum < 127 Then C128Start = "EBD"
        If CurrentCharNum > 126 Then C128Start = "EBD"
        If StringLength > 3 And IsNumeric(Mid(DataToFormat, 1, 4)) Then C128Start = "EBJ"
        If CurrentCharNum = 202 Then C128Start = "EBJ"
        If CurrentCharNum > 211 Then C128Start = "EBJ"

        ' CurrentEncoding tracks the active set during the first pass, so a switch character is
        ' written only when the set actually changes.
        If C128Start = "EDB" Then CurrentEncoding = "A"
        If C128Start = "EBD" Then CurrentEncoding = "B"
        If C128Start = "EBJ" Then CurrentEncoding = "C"
        For I = 1 To StringLength

            CurrentCharNum = AscW(Mid(DataToFormat, I, 1))

            ' Every marker from 202 to 218 is written as ChrW(202), whether it is a typed FNC1
            ' or an AI marker added by MidaDex_Uni_ProcessTilde. The checksum loop turns it
            ' into symbol value 102.
            If CurrentCharNum > 201 And CurrentCharNum < 219 Then
                myString = myString & ChrW(202)
            ElseIf CurrentCharNum = 195 Then
                ' Codes 195 to 198 and a literal 200 are not written while in set C, so a C run is
                ' first left by a switch to B (ChrW(200)); the character itself then follows as
                ' written.
                If CurrentEncoding = "C" Then
                    myString = myString & ChrW(200)
                    CurrentEncoding = "B"
                End If
                myString = myString & ChrW(195)
            ElseIf CurrentCharNum = 196 Then
                If CurrentEncoding = "C" Then
                    myString = myString & ChrW(200)
                    CurrentEncoding = "B"
                End If
                myString = myString & ChrW(196)
            ElseIf CurrentCharNum = 197 Then
                If CurrentEncoding = "C" Then
                    myString = myString & ChrW(200)
                    CurrentEncoding = "B"
                End If
                myString = myString & ChrW(197)
            ElseIf CurrentCharNum = 198 Then
                If CurrentEncoding = "C" Then
                    myString = myString & ChrW(200)
                    CurrentEncoding = "B"
                End If
                myString = myString & ChrW(198)
            ElseIf CurrentCharNum = 200 Then
                If CurrentEncoding = "C" Then
                    myString = myString & ChrW(200)
                    CurrentEncoding = "B"
                End If
                myString = myString & ChrW(200)
            ElseIf (I < StringLength - 2 And IsNumeric(Mid(DataToFormat, I, 1)) And IsNumeric(Mid(DataToFormat, I + 1, 1)) And IsNumeric(Mid(DataToFormat, I, 4))) Or (I < StringLength And IsNumeric(Mid(DataToFormat, I, 1)) And IsNumeric(Mid(DataToFormat, I + 1, 1)) And CurrentEncoding = "C") Then

                ' This branch is entered when at least four digits start here, or when set C is
                ' already active and two digits remain. Before switching into C, the length of the
                ' digit run decides parity. Factor flips between 3 and 1 for each digit, so it
                ' ends at 1 for an odd run, and the first digit is then written in the current
                ' set, leaving an even count for C. Example: in "A12345", at the '1' the five
                ' digits leave Factor at 1, so '1' goes out in B and "23" and "45" go out in C.
                If CurrentEncoding <> "C" Then
                    J = I
                    Factor = 3
                    While J <= StringLength And IsNumeric(Mid(DataToFormat, J, 1))
                        Factor = 4 - Factor
                        J = J + 1
                    End While
                    If Factor = 1 Then
                        myString = myString & ChrW(CurrentCharNum)
                        I = I + 1
                    End If
                End If
                ' ChrW(199) is the switch to set C, which becomes value 99 in the second pass.
                If CurrentEncoding <> "C" Then myString = myString & ChrW(199)
                CurrentEncoding = "C"

                CurrentChar = Mid(DataToFormat, I, 2)
                CurrentValue = Val(CurrentChar)
                ' The pair's value, 0 to 99, is stored as value + 32 so that the second pass gets
                ' it back by subtracting 32.
                myString = myString & ChrW(CurrentValue + 32)

                I = I + 1
            ElseIf I <= StringLength And (AscW(Mid(DataToFormat, I, 1)) < 32 Or (CurrentEncoding = "A" And (AscW(Mid(DataToFormat, I, 1)) > 32 And AscW(Mid(DataToFormat, I, 1)) < 96))) Then
                ' Control characters force set A. Printable characters stay in A only while A is
                ' active, and space (32) is left out of this test, so it falls to the B branch. A
                ' control character is stored as code + 96, which the second pass turns into code
                ' + 64; for example ChrW(13) is stored as 109 and becomes value 77.
                If CurrentEncoding <> "A" Then myString = myString & ChrW(201)
                CurrentEncoding = "A"

                CurrentCharNum = AscW(Mid(DataToFormat, I, 1))
                If CurrentCharNum < 32 Then
                    myString = myString & ChrW(CurrentCharNum + 96)
                ElseIf CurrentCharNum > 32 Then
                    myString = myString & ChrW(CurrentCharNum)
                End If

            ElseIf I <= StringLength And (AscW(Mid(DataToFormat, I, 1)) > 31 And AscW(Mid(DataToFormat, I, 1)) < 127) Then
                ' Any other printable ASCII character uses set B, where the value is code − 32.
                ' Characters above 126 that match none of the branches above, such as 199 or 201
                ' typed literally, are dropped.
                If CurrentEncoding <> "B" Then myString = myString & ChrW(200)
                CurrentEncoding = "B"

                CurrentCharNum = AscW(Mid(DataToFormat, I, 1))
                myString = myString & ChrW(CurrentCharNum)

            End If

        Next

        ' The checksum starts at the start symbol's value, which is also its table index: 103, 104
        ' or 105.
        If C128Start = "EDB" Then WeightedTotal = 103
        If C128Start = "EBD" Then WeightedTotal = 104
        If C128Start = "EBJ" Then WeightedTotal = 105

        StringLength = Len(myString)
        ' Second pass: each character becomes its symbol value and table entry, weighted by its
        ' 1-based position in myString, and that position count includes switch and function
        ' symbols.
        For I = 1 To StringLength
            CurrentCharNum = AscW(Mid(myString, I, 1))

            ' Below 135 the value is code − 32, which covers data and pairs (0 to 102). Above 134
            ' it is code − 100, so 195 to 198 become 95 to 98, 199 becomes 99, 200 becomes 100,
            ' 201 becomes 101 and 202 becomes 102. ChrW(194) maps to value 0.
            If CurrentCharNum < 135 Then CurrentValue = CurrentCharNum - 32
            If CurrentCharNum > 134 Then CurrentValue = CurrentCharNum - 100
            If CurrentCharNum = 194 Then CurrentValue = 0
            PrintableString = PrintableString & SetC128(CurrentValue)

            CurrentValue = CurrentValue * I
            WeightedTotal = WeightedTotal + CurrentValue
        Next

        ' Example: "1234" starts in C and is stored as ChrW(44) and ChrW(66); 105 + 12×1 + 34×2 =
        ' 185, and 185 Mod 103 = 82.
        CheckDigitValue = WeightedTotal Mod 103

        myString = ""
        ' C128Start is one of the table's last three entries, chosen above. It is not part of
        ' PrintableString, so the loop's weights begin at 1 with the first data symbol.
        MidaDex_Uni_C128 = C128Start & PrintableString & SetC128(CheckDigitValue) & "GIAH"

    End Function

    ''' <summary>
    ''' Builds the readable line for a Code 128 or GS1 symbol. AI markers and FNC1 become "(AI)"
    ''' with spaces around it, control characters and ChrW(197) become spaces, printable ASCII is
    ''' copied and other characters are dropped. No return type is declared, so the string is
    ''' returned as an Object.
    ''' </summary>
    Public Function MidaDex_Uni_C128HR(ByVal DataToFormat As String, Optional ByVal ApplyTilde As Boolean = True)

        HumanReadableText = ""

        Dim myString As String = DataToFormat
        If ApplyTilde Then
            myString = MidaDex_Uni_ProcessTilde(myString)
        End If
        DataToFormat = myString
        myString = ""

        OnlyCorrectData = ""
        HumanReadableText = ""
        StringLength = Len(DataToFormat)
        For I = 1 To StringLength
            ' CorrectFNC lets at most one branch below handle a marker; it is reset for each
            ' character.
            CorrectFNC = 0
            CurrentCharNum = AscW(Mid(DataToFormat, I, 1))
            ' A marker is expanded only when at least three characters follow it. Nearer the end
            ' it falls to the Else part, where codes above 127 print nothing.
            If I < StringLength - 2 And (CurrentCharNum = 202 Or (CurrentCharNum > 211 And CurrentCharNum < 219)) Then
                ' For a plain FNC1, the two digits that follow are read as a number to decide the
                ' AI length below. Without two digits, the value 81 selects the four-character
                ' case.
                If IsNumeric(Mid(DataToFormat, I + 1, 1)) And IsNumeric(Mid(DataToFormat, I + 2, 1)) Then
                    CurrentChar = Mid(DataToFormat, I + 1, 2)
                    CurrentCharNum = Val(CurrentChar)
                Else
                    CurrentCharNum = 81
                End If

                ' ChrW(212) to ChrW(218) carry the AI length themselves, from 2 characters for 212
                ' up to 8 for 218, matching what MidaDex_Uni_ProcessTilde writes for parenthesised
                ' AIs. Example: ChrW(212) & "0112345" prints " (01) 12345".
                If CorrectFNC = 0 And AscW(Mid(DataToFormat, I, 1)) = 212 Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 2) & ") "
                    I = I + 2
                    CorrectFNC = 1
                ElseIf I < StringLength - 3 And CorrectFNC = 0 And AscW(Mid(DataToFormat, I, 1)) = 213 Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 3) & ") "
                    I = I + 3
                    CorrectFNC = 1
                ElseIf I < StringLength - 4 And CorrectFNC = 0 And AscW(Mid(DataToFormat, I, 1)) = 214 Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 4) & ") "
                    I = I + 4
                    CorrectFNC = 1
                ElseIf I < StringLength - 5 And CorrectFNC = 0 And AscW(Mid(DataToFormat, I, 1)) = 215 Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 5) & ") "
                    I = I + 5
                    CorrectFNC = 1
                ElseIf I < StringLength - 6 And CorrectFNC = 0 And AscW(Mid(DataToFormat, I, 1)) = 216 Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 6) & ") "
                    I = I + 6
                    CorrectFNC = 1
                ElseIf I < StringLength - 7 And CorrectFNC = 0 And AscW(Mid(DataToFormat, I, 1)) = 217 Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 7) & ") "
                    I = I + 7
                    CorrectFNC = 1
                ElseIf I < StringLength - 8 And CorrectFNC = 0 And AscW(Mid(DataToFormat, I, 1)) = 218 Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 8) & ") "
                    I = I + 8
                    CorrectFNC = 1
                ElseIf I < StringLength - 4 And CorrectFNC = 0 And (CurrentCharNum <= 81 And CurrentCharNum >= 80 Or CurrentCharNum <= 34 And CurrentCharNum >= 31) Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 4) & ") "
                    I = I + 4
                    CorrectFNC = 1
                ElseIf I < StringLength - 3 And CorrectFNC = 0 And (CurrentCharNum <= 49 And CurrentCharNum >= 40 Or CurrentCharNum <= 25 And CurrentCharNum >= 23) Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 3) & ") "
                    I = I + 3
                    CorrectFNC = 1
                ElseIf CurrentCharNum <= 30 And CorrectFNC = 0 And CurrentCharNum >= 0 Or CurrentCharNum <= 99 And CurrentCharNum >= 90 Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 2) & ") "
                    I = I + 2
                    CorrectFNC = 1
                ElseIf I < StringLength - 4 And CorrectFNC = 0 Then
                    HumanReadableText = HumanReadableText & " (" & Mid(DataToFormat, I + 1, 4) & ") "
                    I = I + 4
                    CorrectFNC = 1
                End If
            Else
                ' ChrW(197) prints as a space, while other codes above 127 that reach this point
                ' print nothing.
                If AscW(Mid(DataToFormat, I, 1)) = 197 Then
                    HumanReadableText = HumanReadableText & " "

                Else
                    If AscW(Mid(DataToFormat, I, 1)) < 32 Then
                        HumanReadableText = HumanReadableText & " "
                    ElseIf AscW(Mid(DataToFormat, I, 1)) > 31 And AscW(Mid(DataToFormat, I, 1)) < 128 Then
                        HumanReadableText = HumanReadableText & Mid(DataToFormat, I, 1)

                    End If
                End If
            End If
        Next

        DataToFormat = ""
        MidaDex_Uni_C128HR = HumanReadableText

    End Function

    ''' <summary>
    ''' Groups printable ASCII (32 to 127) into blocks of SpacingNumber characters with a space
    ''' after each block and drops other characters. Example: "123456789" with 4 gives "1234 5678
    ''' 9", and "12345678" gives "1234 5678 " with a trailing space. The space test runs for every
    ''' input character, so a dropped character while the count sits on a multiple, including 0 at
    ''' the start, adds another space. A SpacingNumber of 0 raises a division-by-zero error at Mod.
    ''' </summary>
    Public Function MidaDex_Uni_SpliceText(ByVal DataToFormat As String, Optional ByVal SpacingNumber As Integer = 4, Optional ByVal ApplyTilde As Boolean = False) As String

        If ApplyTilde Then DataToFormat = MidaDex_Uni_ProcessTilde(DataToFormat)

        HumanReadableText = ""

        StringLength = Len(DataToFormat)
        J = 0
        For I = 1 To StringLength
            CurrentCharNum = AscW(Mid(DataToFormat, I, 1))
            If CurrentCharNum > 31 And CurrentCharNum < 128 Then
                HumanReadableText = HumanReadableText + Mid(DataToFormat, I, 1)
                J = J + 1
            End If
            If J Mod SpacingNumber = 0 Then HumanReadableText = HumanReadableText & " "
        Next

        MidaDex_Uni_SpliceText = HumanReadableText

    End Function

    ''' <summary>
    ''' Shortcut with ratio 2 and no check digit. Like the other _click wrappers, it has no declared
    ''' return type and returns an Object.
    ''' </summary>
    Public Function MidaDex_Uni_I2of5_click(ByVal DataToEncode As String)

        MidaDex_Uni_I2of5_click = MidaDex_Uni_I2of5(DataToEncode, 2, False)

    End Function

    Public Function MidaDex_Uni_I2of5Mod10_click(ByVal DataToEncode As String)

        MidaDex_Uni_I2of5Mod10_click = MidaDex_Uni_I2of5(DataToEncode, 2, True)

    End Function

    ''' <summary>
    ''' Encodes Interleaved 2 of 5: keeps the digits, optionally appends a weighted mod-10 check
    ''' digit, pads to an even length and writes one letter for each bar/space pair of two
    ''' interleaved digits.
    ''' </summary>
    Public Function MidaDex_Uni_I2of5(ByVal DataToEncode As String, Optional ByVal N_Dimension As Double = 2, Optional ByVal IncludeCheckDigit As Boolean = False) As String

        CurrentEncoding = ""
        DataToPrint = ""
        OnlyCorrectData = ""

        ' Only 3 and 2.5 are kept; any other ratio becomes 2. The output blocks below each test
        ' for one of these three exact values, so exactly one of them runs.
        If N_Dimension <> 3 And N_Dimension <> 2.5 Then N_Dimension = 2

        ' Five narrow/wide elements per digit 0 to 9. Below, one digit of a pair is read alongside
        ' the next digit, element by element.
        SetITF = {"nnwwn", "wnnnw", "nwnnw", "wwnnn", "nnwnw", "wnwnn", "nwwnn", "nnnww", "wnnwn", "nwnwn"}

        StringLength = Len(DataToEncode)
        For I = 1 To StringLength
            If IsNumeric(Mid(DataToEncode, I, 1)) Then OnlyCorrectData = OnlyCorrectData + Mid(DataToEncode, I, 1)
        Next
        DataToEncode = OnlyCorrectData

        Factor = 3
        WeightedTotal = 0

        ' Weights alternate 3, 1, 3… starting from the rightmost digit. Example: "123" gives 3×3 +
        ' 2×1 + 1×3 = 14, so the check digit is 6.
        For I = Len(DataToEncode) To 1 Step -1
            CurrentCharNum = CInt(Mid(DataToEncode, I, 1))
            WeightedTotal = WeightedTotal + (CurrentCharNum * Factor)
            Factor = 4 - Factor
        Next

        I = WeightedTotal Mod 10
        ' A non-zero remainder counts as True, and a remainder of 0 gives check digit 0 rather
        ' than 10.
        If (I) Then
            CheckDigit = 10 - I
        Else
            CheckDigit = 0
        End If

        ' The check digit is computed before zero-padding, so a leading pad cannot change it. With
        ' the check digit, "123" becomes "1236", which is already even and needs no pad; without
        ' it, "123" becomes "0123".
        If IncludeCheckDigit Then DataToEncode = DataToEncode & CheckDigit

        ' Interleaving needs digit pairs, hence the leading zero on odd lengths. Input with no
        ' digits and no check digit stays empty and yields only the fixed start and end strings.
        If Len(DataToEncode) Mod 2 = 1 Then DataToEncode = "0" & DataToEncode

        StringLength = Len(DataToEncode)
        For I = 1 To StringLength
            ' Asc − 48 turns the digit character into its table index; Char1 is the first digit of
            ' the pair and Char2 the second.
            Char1 = SetITF(Asc(Mid(DataToEncode, I, 1)) - 48)
            Char2 = SetITF(Asc(Mid(DataToEncode, I + 1, 1)) - 48)

            CurrentEncoding = ""
            ' Each ratio has its own four letters for the nn, nw, wn and ww pairs: A, C, I, K for
            ' 3; W, X, Y, Z for 2.5; and A, B, E, F for 2.
            If N_Dimension = 3 Then
                For J = 1 To 5
                    ' Element J of the first digit and element J of the second digit together make
                    ' one letter, so each digit pair gives five letters.
                    CurrentEncoding = Mid(Char1, J, 1) & Mid(Char2, J, 1)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "C"
                        Case "wn"
                            DataToPrint = DataToPrint + "I"
                        Case "ww"
                            DataToPrint = DataToPrint + "K"
                    End Select
                Next
            End If

            If N_Dimension = 2.5 Then
                For J = 1 To 5
                    CurrentEncoding = Mid(Char1, J, 1) & Mid(Char2, J, 1)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "W"
                        Case "nw"
                            DataToPrint = DataToPrint + "X"
                        Case "wn"
                            DataToPrint = DataToPrint + "Y"
                        Case "ww"
                            DataToPrint = DataToPrint + "Z"
                    End Select
                Next
            End If

            If N_Dimension = 2 Then
                For J = 1 To 5
                    CurrentEncoding = Mid(Char1, J, 1) & Mid(Char2, J, 1)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "B"
                        Case "wn"
                            DataToPrint = DataToPrint + "E"
                        Case "ww"
                            DataToPrint = DataToPrint + "F"
                    End Select
                Next
            End If

            I = I + 1
        Next

        ' The fixed start and end strings use the same letter set as the chosen ratio.
        If N_Dimension = 3 Then MidaDex_Uni_I2of5 = "AA" + DataToPrint + "IA"
        If N_Dimension = 2.5 Then MidaDex_Uni_I2of5 = "WW" + DataToPrint + "YW"
        If N_Dimension = 2 Then MidaDex_Uni_I2of5 = "AA" + DataToPrint + "EA"

    End Function

    ''' <summary>
    ''' Keeps the digits, writes one three-letter table entry per digit, optionally adds the digit
    ''' that brings the digit sum to a multiple of 10, and puts "n" at both ends. Example: "12345"
    ''' sums to 15, so the check digit is 5.
    ''' </summary>
    Public Function MidaDex_Uni_Postnet(ByVal DataToEncode As String, Optional ByVal IncludeCheckDigit As Boolean = True) As String

        PrintableString = ""
        OnlyCorrectData = ""
        WeightedTotal = 0

        SetPostnet = {"mjo", "jkn", "jln", "jmo", "kjn", "kko", "klo", "ljn", "lko", "llo"}

        StringLength = Len(DataToEncode)
        For I = 1 To StringLength
            If IsNumeric(Mid(DataToEncode, I, 1)) Then OnlyCorrectData = OnlyCorrectData + Mid(DataToEncode, I, 1)
        Next
        DataToEncode = OnlyCorrectData
        StringLength = Len(DataToEncode)

        For I = 1 To StringLength
            ' Val of one digit gives 0 to 9, which is used directly as the table index.
            CurrentCharNum = Val(Mid(DataToEncode, I, 1))
            PrintableString = PrintableString + SetPostnet(CurrentCharNum)
            WeightedTotal = WeightedTotal + CurrentCharNum
        Next

        I = WeightedTotal Mod 10
        ' A remainder of 0 counts as False and gives check digit 0; any other remainder r gives 10
        ' − r.
        If (I) Then
            CheckDigit = 10 - I
        Else
            CheckDigit = 0
        End If

        If IncludeCheckDigit Then PrintableString = PrintableString & SetPostnet(CheckDigit)

        MidaDex_Uni_Postnet = "n" & PrintableString & "n"
        DataToEncode = ""
    End Function

    ''' <summary>
    ''' Works like MidaDex_Uni_Postnet, with the same digit filtering, digit-sum check digit and "n"
    ''' at both ends, but uses the Planet table. Example: "9" gives check digit 1.
    ''' </summary>
    Public Function MidaDex_Uni_Planet(ByVal DataToEncode As String, Optional ByVal IncludeCheckDigit As Boolean = True) As String

        PrintableString = ""
        OnlyCorrectData = ""
        WeightedTotal = 0

        SetPlanet = {"jmn", "mlo", "mko", "mjn", "lmo", "lln", "lkn", "kmo", "kln", "kkn"}

        StringLength = Len(DataToEncode)
        For I = 1 To StringLength
            If IsNumeric(Mid(DataToEncode, I, 1)) Then OnlyCorrectData = OnlyCorrectData + Mid(DataToEncode, I, 1)
        Next
        DataToEncode = OnlyCorrectData
        StringLength = Len(DataToEncode)

        For I = 1 To StringLength
            CurrentCharNum = Val(Mid(DataToEncode, I, 1))
            PrintableString = PrintableString + SetPlanet(CurrentCharNum)
            WeightedTotal = WeightedTotal + CurrentCharNum
        Next

        I = WeightedTotal Mod 10
        If (I) Then
            CheckDigit = 10 - I
        Else
            CheckDigit = 0
        End If

        If IncludeCheckDigit Then PrintableString = PrintableString & SetPlanet(CheckDigit)

        MidaDex_Uni_Planet = "n" & PrintableString & "n"
        DataToEncode = ""

    End Function

    Public Function MidaDex_Uni_C39_click(ByVal DataToEncode As String)

        MidaDex_Uni_C39_click = MidaDex_Uni_C39(DataToEncode, 2, False)

    End Function

    ''' <summary>
    ''' Shortcut with ratio 2 and the mod-43 check symbol.
    ''' </summary>
    Public Function MidaDex_Uni_C39Mod43_click(ByVal DataToEncode As String)

        MidaDex_Uni_C39Mod43_click = MidaDex_Uni_C39(DataToEncode, 2, True)

    End Function

    ''' <summary>
    ''' Encodes Code 39: upper-cases the text, maps each of the 43 supported characters to a value,
    ''' writes five letters per character and optionally adds a mod-43 check symbol, with the same
    ''' fixed string at both ends.
    ''' </summary>
    Public Function MidaDex_Uni_C39(ByVal DataToEncode As String, Optional ByVal N_Dimension As Double = 2, Optional ByVal IncludeCheckDigit As Boolean = False) As String

        CurrentEncoding = ""
        DataToPrint = ""
        OnlyCorrectData = ""

        If N_Dimension <> 3 And N_Dimension <> 2.5 Then N_Dimension = 2

        Set39 = {"nnnwwnwnnn", "wnnwnnnnwn", "nnwwnnnnwn", "wnwwnnnnnn", "nnnwwnnnwn", "wnnwwnnnnn", "nnwwwnnnnn", "nnnwnnwnwn", "wnnwnnwnnn", "nnwwnnwnnn", "wnnnnwnnwn", "nnwnnwnnwn", "wnwnnwnnnn", "nnnnwwnnwn", "wnnnwwnnnn", "nnwnwwnnnn", "nnnnnwwnwn", "wnnnnwwnnn", "nnwnnwwnnn", "nnnnwwwnnn", "wnnnnnnwwn", "nnwnnnnwwn", "wnwnnnnwnn", "nnnnwnnwwn", "wnnnwnnwnn", "nnwnwnnwnn", "nnnnnnwwwn", "wnnnnnwwnn", "nnwnnnwwnn", "nnnnwnwwnn", "wwnnnnnnwn", "nwwnnnnnwn", "wwwnnnnnnn", "nwnnwnnnwn", "wwnnwnnnnn", "nwwnwnnnnn", "nwnnnnwnwn", "wwnnnnwnnn", "nwwnnnwnnn", "nwnwnwnnnn", "nwnwnnnwnn", "nwnnnwnwnn", "nnnwnwnwnn", "nwnnwnwnnn"}

        ' UCase lets lower-case letters map to A–Z.
        DataToEncode = UCase(DataToEncode)
        StringLength = Len(DataToEncode)
        WeightedTotal = 0
        For I = 1 To StringLength

            CurrentCharNum = AscW(Mid(DataToEncode, I, 1))
            CurrentEncoding = ""
            ' The value 99 marks a character outside the supported set; such characters add
            ' nothing to the output or the checksum.
            CurrentValue = 99

            ' Values: digits are 0–9, letters A–Z are 10–35, then '-' 36, '.' 37, space 38, '$'
            ' 39, '/' 40, '+' 41 and '%' 42. These values are also the Set39 indices.
            If CurrentCharNum < 58 And CurrentCharNum > 47 Then CurrentValue = CurrentCharNum - 48
            If CurrentCharNum < 91 And CurrentCharNum > 64 Then CurrentValue = CurrentCharNum - 55
            If CurrentCharNum = 32 Then CurrentValue = 38
            If CurrentCharNum = 45 Then CurrentValue = 36
            If CurrentCharNum = 46 Then CurrentValue = 37
            If CurrentCharNum = 36 Then CurrentValue = 39
            If CurrentCharNum = 47 Then CurrentValue = 40
            If CurrentCharNum = 43 Then CurrentValue = 41
            If CurrentCharNum = 37 Then CurrentValue = 42

            ' CurrentValue is a Long compared with the string "99". With Option Strict Off the
            ' string is converted to a number, so this is a numeric test.
            If Not CurrentValue = "99" And IncludeCheckDigit = True Then WeightedTotal = WeightedTotal + CurrentValue

            ' Each 10-element pattern is read as five bar/space pairs, and the ratio blocks below
            ' turn each pair into one letter using the same letter sets as MidaDex_Uni_I2of5.
            If Not CurrentValue = "99" Then nwPattern = Set39(CurrentValue)
            If N_Dimension = 3 And Not CurrentValue = "99" Then
                For J = 1 To 10 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "C"
                        Case "wn"
                            DataToPrint = DataToPrint + "I"
                        Case "ww"
                            DataToPrint = DataToPrint + "K"
                    End Select
                Next
            End If

            If N_Dimension = 2.5 And Not CurrentValue = "99" Then
                For J = 1 To 10 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "W"
                        Case "nw"
                            DataToPrint = DataToPrint + "X"
                        Case "wn"
                            DataToPrint = DataToPrint + "Y"
                        Case "ww"
                            DataToPrint = DataToPrint + "Z"
                    End Select
                Next
            End If

            If N_Dimension = 2 And Not CurrentValue = "99" Then
                For J = 1 To 10 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "B"
                        Case "wn"
                            DataToPrint = DataToPrint + "E"
                        Case "ww"
                            DataToPrint = DataToPrint + "F"
                    End Select
                Next
            End If

        Next

        If IncludeCheckDigit = True Then
            ' The sum Mod 43 is itself a value from 0 to 42, so it indexes Set39 directly and
            ' never equals 99. Example: "AB" sums to 10 + 11 = 21, and the check symbol is
            ' Set39(21), the entry for 'L'.
            CheckDigitValue = WeightedTotal Mod 43
            CurrentValue = CheckDigitValue
            nwPattern = Set39(CheckDigitValue)
            If N_Dimension = 3 And Not CurrentValue = "99" Then
                For J = 1 To 10 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "C"
                        Case "wn"
                            DataToPrint = DataToPrint + "I"
                        Case "ww"
                            DataToPrint = DataToPrint + "K"
                    End Select
                Next
            End If

            If N_Dimension = 2.5 And Not CurrentValue = "99" Then
                For J = 1 To 10 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "W"
                        Case "nw"
                            DataToPrint = DataToPrint + "X"
                        Case "wn"
                            DataToPrint = DataToPrint + "Y"
                        Case "ww"
                            DataToPrint = DataToPrint + "Z"
                    End Select
                Next
            End If

            If N_Dimension = 2 And Not CurrentValue = "99" Then
                For J = 1 To 10 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "B"
                        Case "wn"
                            DataToPrint = DataToPrint + "E"
                        Case "ww"
                            DataToPrint = DataToPrint + "F"
                    End Select
                Next
            End If
        End If

        ' Each ratio uses its own fixed string, which both opens and closes the symbol.
        If N_Dimension = 3 Then MidaDex_Uni_C39 = "CAIIA" + DataToPrint + "CAIIA"
        If N_Dimension = 2.5 Then MidaDex_Uni_C39 = "XWYYW" + DataToPrint + "XWYYW"
        If N_Dimension = 2 Then MidaDex_Uni_C39 = "BAEEA" + DataToPrint + "BAEEA"

    End Function

    ''' <summary>
    ''' Returns the weighted mod-10 check digit of the ASCII digits in M10NumberData and ignores
    ''' every other character. MidaDex_Uni_ProcessTilde calls it for ~m sequences, and input with no
    ''' digits gives 0.
    ''' </summary>
    Public Function MODU10(ByVal M10NumberData As String) As Integer

        Dim M10Temp, M10Pos, M10WgtDgt, M10WgtSum, M10ChkSum, M10CheckDgt As Integer
        Dim M10WorkData As String = ""

        For M10Pos = 1 To Len(M10NumberData)
            CurrentCharNum = AscW(Mid(M10NumberData, M10Pos, 1))
            ' Only codes 48 to 57 count here, whereas the encoders filter with IsNumeric.
            If CurrentCharNum > 47 And CurrentCharNum < 58 Then M10WorkData = M10WorkData + Mid(M10NumberData, M10Pos, 1)
        Next

        M10WgtDgt = 3
        M10WgtSum = 0

        ' Weights 3 and 1 alternate from the rightmost digit. Example: "1234" gives 22, so
        ' the check digit is 8.
        For M10Temp = Len(M10WorkData) To 1 Step -1
            M10WgtSum = M10WgtSum + (Val(Mid(M10WorkData, M10Temp, 1)) * M10WgtDgt)
            M10WgtDgt = 4 - M10WgtDgt
        Next

        M10ChkSum = M10WgtSum Mod 10

        If (M10ChkSum) Then
            M10CheckDgt = 10 - M10ChkSum
        Else
            M10CheckDgt = 0
        End If

        ' Str returns the digit as text with a leading space; with Option Strict Off, it is
        ' converted back to Integer for the return value.
        MODU10 = Str(M10CheckDgt)
    End Function

    ''' <summary>
    ''' Shortcut with ratio 2 and the check digit included.
    ''' </summary>
    Public Function MidaDex_Uni_MSI_click(ByVal DataToEncode As String)

        MidaDex_Uni_MSI_click = MidaDex_Uni_MSI(DataToEncode, 2, True)

    End Function

    ''' <summary>
    ''' Encodes MSI: keeps the digits, optionally appends a Luhn-style mod-10 check digit and writes
    ''' four letters per digit between fixed start and end strings.
    ''' </summary>
    Public Function MidaDex_Uni_MSI(ByVal DataToEncode As String, Optional ByVal N_Dimension As Double = 2, Optional ByVal IncludeCheckDigit As Boolean = True) As String

        CurrentEncoding = ""
        DataToPrint = ""
        OnlyCorrectData = ""
        SetMSI = {"nwnwnwnw", "nwnwnwwn", "nwnwwnnw", "nwnwwnwn", "nwwnnwnw", "nwwnnwwn", "nwwnwnnw", "nwwnwnwn", "wnnwnwnw", "wnnwnwwn"}

        If N_Dimension <> 3 And N_Dimension <> 2.5 Then N_Dimension = 2

        StringLength = Len(DataToEncode)
        For Idx = 1 To StringLength
            If IsNumeric(Mid(DataToEncode, Idx, 1)) Then OnlyCorrectData = OnlyCorrectData + Mid(DataToEncode, Idx, 1)
        Next
        DataToEncode = OnlyCorrectData
        StringLength = Len(DataToEncode)

        Dim SumTwo As String = ""
        Dim First As Boolean = True
        Dim SumOne As Long = 0
        ' Counting from the right, the 1st, 3rd, 5th… digits are joined into SumTwo in their
        ' original order, and the other digits are added into SumOne.
        For Idx = StringLength To 1 Step -1

            If First Then
                SumTwo = Mid(DataToEncode, Idx, 1) & SumTwo
                First = False
            Else
                SumOne = SumOne + Val(Mid(DataToEncode, Idx, 1))
                First = True
            End If

        Next

        ' SumTwo is read as a number and doubled, its decimal digits are summed, and SumOne is
        ' added. Example: "1234" gives SumTwo "24" and SumOne 4; 48 gives 4 + 8 = 12, plus 4 makes
        ' 16, so the check digit is 10 − 6 = 4. Empty input gives Val("") = 0 and check digit 0.
        Dim ProdTwo As Long = Val(SumTwo) * 2
        Dim ProdTwoText As String = Format(ProdTwo)
        StringLength = Len(ProdTwoText)
        Dim SumThree As Long = 0
        For Idx = 1 To StringLength

            SumThree = SumThree + Val(Mid(ProdTwoText, Idx, 1))

        Next

        SumThree = SumThree + SumOne

        SumThree = SumThree Mod 10

        If SumThree Then
            ' Format turns the number into text, which is converted back into the Integer
            ' CheckDigit; it is appended as text when concatenated below.
            CheckDigit = Format(10 - SumThree)
        Else
            CheckDigit = "0"
        End If

        If IncludeCheckDigit Then DataToEncode = DataToEncode & CheckDigit
        StringLength = Len(DataToEncode)
        WeightedTotal = 0

        For I = 1 To StringLength
            ' AscW − 48 gives the digit's table index, and each 8-element pattern becomes four
            ' letters.
            CurrentValue = AscW(Mid(DataToEncode, I, 1)) - 48
            nwPattern = SetMSI(CurrentValue)

            If N_Dimension = 3 Then
                For J = 1 To 8 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "C"
                        Case "wn"
                            DataToPrint = DataToPrint + "I"
                        Case "ww"
                            DataToPrint = DataToPrint + "K"
                    End Select
                Next
            End If

            If N_Dimension = 2.5 Then
                For J = 1 To 8 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "W"
                        Case "nw"
                            DataToPrint = DataToPrint + "X"
                        Case "wn"
                            DataToPrint = DataToPrint + "Y"
                        Case "ww"
                            DataToPrint = DataToPrint + "Z"
                    End Select
                Next
            End If

            If N_Dimension = 2 Then
                For J = 1 To 8 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "B"
                        Case "wn"
                            DataToPrint = DataToPrint + "E"
                        Case "ww"
                            DataToPrint = DataToPrint + "F"
                    End Select
                Next
            End If

        Next

        ' Each ratio has a fixed one-letter start and a fixed two-letter end.
        If N_Dimension = 3 Then MidaDex_Uni_MSI = "I" + DataToPrint + "CC"
        If N_Dimension = 2.5 Then MidaDex_Uni_MSI = "Y" + DataToPrint + "XX"
        If N_Dimension = 2 Then MidaDex_Uni_MSI = "E" + DataToPrint + "BB"

    End Function

    ''' <summary>
    ''' Expands escapes before Code 128 encoding. "~m" plus two digits appends a mod-10 check digit
    ''' over that many preceding digits. "~" plus three digits appends the character with that
    ''' decimal code. "(AI)" becomes the marker ChrW(212) to ChrW(217) for an AI of 2 to 7
    ''' characters, and the AI characters are kept. Anything else is copied as it is.
    ''' </summary>
    Public Function MidaDex_Uni_ProcessTilde(ByVal StringToProcess As String) As String

        Dim TempChecksumPos As Integer
        Dim TempChecksum, FormattedText As String
        FormattedText = ""
        StringLength = Len(StringToProcess)

        For I = 1 To StringLength
            ' The length tests keep the whole escape inside the text; a shorter tail is copied
            ' literally.
            If I < StringLength - 2 And Mid(StringToProcess, I, 2) = "~m" And IsNumeric(Mid(StringToProcess, I + 2, 2)) Then

                WeightValue = Val(Mid(StringToProcess, I + 2, 2))
                TempChecksum = ""
                TempChecksumPos = 0
                ' Walks backwards over the text written so far and collects up to WeightValue
                ' digits. J starts at I, which can lie past the end of FormattedText because
                ' escapes shorten the text; Mid then returns an empty string, which is skipped.
                ' Example: "123~m03" collects "321", reverses it to "123", and MODU10 gives 6, so
                ' the output is "1236".
                For J = I To 1 Step -1
                    If IsNumeric(Mid(FormattedText, J, 1)) Then
                        TempChecksum = TempChecksum + Mid(FormattedText, J, 1)
                        TempChecksumPos = TempChecksumPos + 1
                    End If
                    If TempChecksumPos = WeightValue Then Exit For
                Next

                CheckDigitValue = MODU10(StrReverse(TempChecksum))
                ' ChrW(n + 48) writes the digit as its character.
                FormattedText = FormattedText + ChrW(CheckDigitValue + 48)
                ' Together with Next, this skips "m" and the two count digits.
                I = I + 3
            ElseIf I < StringLength - 2 And Mid(StringToProcess, I, 1) = "~" And IsNumeric(Mid(StringToProcess, I + 1, 3)) Then
                'ASCII character
                CurrentCharNum = Val(Mid(StringToProcess, I + 1, 3))
                ' Example: "~029" writes ChrW(29) and skips the three digits through the I = I + 3
                ' below.
                FormattedText = FormattedText + ChrW(CurrentCharNum)
                I = I + 3
            ElseIf I < StringLength - 4 And Mid(StringToProcess, I, 1) = "(" And (Mid(StringToProcess, I + 2, 1) = ")" Or Mid(StringToProcess, I + 3, 1) = ")" Or Mid(StringToProcess, I + 4, 1) = ")" Or (Mid(StringToProcess, I + 5, 1) = ")" And I < StringLength - 5) Or (Mid(StringToProcess, I + 6, 1) = ")" And I < StringLength - 6) Or (Mid(StringToProcess, I + 7, 1) = ")" And I < StringLength - 4) Or (Mid(StringToProcess, I + 8, 1) = ")" And I < StringLength - 4)) Then
                ' Where ")" sits gives the AI length: three places after "(" means a two-character
                ' AI and ChrW(212), and so on up to eight places and ChrW(217). The "(" itself is
                ' not written, the AI characters are copied by the next iterations, and the ")" is
                ' removed by the branch below. A ")" only two places after "(" passes the test but
                ' writes no marker.
                If Mid(StringToProcess, I + 3, 1) = ")" Then FormattedText = FormattedText + ChrW(212)
                If Mid(StringToProcess, I + 4, 1) = ")" Then FormattedText = FormattedText + ChrW(213)
                If Mid(StringToProcess, I + 5, 1) = ")" Then FormattedText = FormattedText + ChrW(214)
                If Mid(StringToProcess, I + 6, 1) = ")" Then FormattedText = FormattedText + ChrW(215)
                If Mid(StringToProcess, I + 7, 1) = ")" Then FormattedText = FormattedText + ChrW(216)
                If Mid(StringToProcess, I + 8, 1) = ")" Then FormattedText = FormattedText + ChrW(217)
            ElseIf (I < StringLength - 2 And Mid(StringToProcess, I, 1) = ")") Then
            Else
                ' A ")" within the last three characters reaches this copy, because the branch
                ' that removes it requires I < StringLength − 2.
                FormattedText = FormattedText + Mid(StringToProcess, I, 1)
            End If


        Next

        MidaDex_Uni_ProcessTilde = FormattedText
        StringToProcess = ""

    End Function


    ''' <summary>
    ''' Encodes Codabar: puts the start and stop characters around the data and writes four letters
    ''' per character from its eight-element pattern. There is no check digit and no extra frame,
    ''' and unknown characters are skipped.
    ''' </summary>
    Public Function MidaDex_Uni_Codabar(ByVal DataToEncode As String, Optional ByVal N_Dimension As Double = 2, Optional ByVal CodabarStart As String = "A", Optional ByVal CodabarStop As String = "B") As String

        CurrentEncoding = ""
        DataToPrint = ""
        OnlyCorrectData = ""
        SetCODABAR = {"nnnnnwwn", "nnnnwwnn", "nnnwnnwn", "wwnnnnnn", "nnwnnwnn", "wnnnnwnn", "nwnnnnwn", "nwnnwnnn", "nwwnnnnn", "wnnwnnnn", "nnnwwnnn", "nnwwnnnn", "wnnnwnwn", "wnwnnnwn", "wnwnwnnn", "nnwnwnwn", "nnwwnwnn", "nwnwnnwn", "nnnwnwwn", "nnnwwwnn"}

        If N_Dimension <> 3 And N_Dimension <> 2.5 Then N_Dimension = 2

        ' CodabarStart and CodabarStop are encoded like data, so only A–D (or a–d) produce a
        ' pattern; any other value is skipped like an unknown character.
        DataToEncode = CodabarStart & DataToEncode & CodabarStop
        StringLength = Len(DataToEncode)
        WeightedTotal = 0

        For I = 1 To StringLength

            CurrentValue = 99
            CurrentCharNum = AscW(Mid(DataToEncode, I, 1))
            ' Values: digits are 0–9, then '-' 10, '$' 11, ':' 12, '/' 13, '.' 14, '+' 15, and A–D
            ' in either case 16–19.
            If CurrentCharNum < 58 And CurrentCharNum > 47 Then CurrentValue = CurrentCharNum - 48
            If CurrentCharNum = 45 Then CurrentValue = 10
            If CurrentCharNum = 36 Then CurrentValue = 11
            If CurrentCharNum = 58 Then CurrentValue = 12
            If CurrentCharNum = 47 Then CurrentValue = 13
            If CurrentCharNum = 46 Then CurrentValue = 14
            If CurrentCharNum = 43 Then CurrentValue = 15
            If CurrentCharNum = 65 Or CurrentCharNum = 97 Then CurrentValue = 16
            If CurrentCharNum = 66 Or CurrentCharNum = 98 Then CurrentValue = 17
            If CurrentCharNum = 67 Or CurrentCharNum = 99 Then CurrentValue = 18
            If CurrentCharNum = 68 Or CurrentCharNum = 100 Then CurrentValue = 19

            If Not CurrentValue = "99" Then nwPattern = SetCODABAR(CurrentValue)
            If N_Dimension = 3 And Not CurrentValue = "99" Then
                For J = 1 To 8 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "C"
                        Case "wn"
                            DataToPrint = DataToPrint + "I"
                        Case "ww"
                            DataToPrint = DataToPrint + "K"
                    End Select
                Next
            End If

            If N_Dimension = 2.5 And Not CurrentValue = "99" Then
                For J = 1 To 8 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "W"
                        Case "nw"
                            DataToPrint = DataToPrint + "X"
                        Case "wn"
                            DataToPrint = DataToPrint + "Y"
                        Case "ww"
                            DataToPrint = DataToPrint + "Z"
                    End Select
                Next
            End If

            If N_Dimension = 2 And Not CurrentValue = "99" Then
                For J = 1 To 8 Step 2
                    CurrentEncoding = Mid(nwPattern, J, 2)
                    Select Case CurrentEncoding
                        Case "nn"
                            DataToPrint = DataToPrint + "A"
                        Case "nw"
                            DataToPrint = DataToPrint + "B"
                        Case "wn"
                            DataToPrint = DataToPrint + "E"
                        Case "ww"
                            DataToPrint = DataToPrint + "F"
                    End Select
                Next
            End If


        Next

        MidaDex_Uni_Codabar = DataToPrint

    End Function

    ''' <summary>
    ''' Hands the text to the native encoder, which writes its result into Buffer, and returns that
    ''' result without trailing spaces. An IntPtr.Size of 8 means a 64-bit process, so the 64-bit
    ''' DLL is called there. If the DLL or its entry point cannot be loaded, the handler at TheError
    ''' runs and the function returns "ERROR".
    ''' </summary>
    Public Function MidaDex_Uni_IntelligentMail(ByVal DataToEncode As String) As String

        On Error GoTo TheError
        Dim Buffer, S2Out As String
        ' Buffer is pre-sized to 90 spaces so the native side has room to write; any part it
        ' leaves unwritten stays as spaces, which RTrim removes.
        Buffer = New String(" ", 90)
        Dim iSize As Long
        Dim Failed As Boolean
        If IntPtr.Size = 8 Then
            iSize = MidaDex_Universal_OneCode64(DataToEncode, Buffer, iSize)
        Else
            iSize = MidaDex_Universal_OneCode(DataToEncode, Buffer, iSize)
        End If
        S2Out = RTrim(Buffer)
        ' Failed is the mark that TheError sets after a call of this function failed.
        If Failed Then
            S2Out = "ERROR"
        End If
        MidaDex_Uni_IntelligentMail = S2Out
        ' Jumps past the handler when no error occurred.
        GoTo ExitFunction
TheError:
        ' The notice appears only while J is not 2, and setting J to 2 suppresses it on later
        ' failures. Failed makes this call return "ERROR".
        Failed = True
        If J <> 2 Then MsgBox("The MidaDexNativeFontEncoder.dll file does not appear to be installed. To create USPS Intelligent Mail symbols, the Native Font Encoder DLL file MidaDexNativeFontEncoder.dll must be installed in the Windows System directory. This file may be downloaded from www.fontencoder.example/fonts/tools/windows_dll/ " & Chr(13) & Err.Description, , "Notice:") : J = 2
        ' Resume Next continues after the failed call: the buffer is trimmed, and because Failed
        ' is set, the function returns "ERROR".
        Resume Next
ExitFunction:

    End Function

End Class
