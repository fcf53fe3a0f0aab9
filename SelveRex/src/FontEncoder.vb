''' <summary>
''' Worksheet functions of the linear fonts. Font characters:
''' Sym(v) = ChrW(v + 32), ChrW(194) for 0 and ChrW(v + 100) from 95. Code 128: each symbol value v as Sym(v).
''' Code 39 and Code 93: the data characters, '*' start/stop; Code 93's shifts ($) (%) (/) (+) are a b c d.
''' I2of5: a digit pair v as Sym(v), start Sym(100), stop Sym(101). MSI: the digits in '(' and ')'.
''' POSTNET font: '0'-'9' a Postnet digit's five bars; F, A, D, T a full, ascender, descender, tracker bar.
''' UPCEAN font: digits of set A (odd) '0'-'9', set B (even) 'A'-'J', set C (right) 'a'-'j';
''' guards 101 '(' and ')', centre 01010 '*', UPC-E's end 010101 ']'.
''' </summary>
<System.Runtime.InteropServices.Guid("9F099206-0272-4d2d-B654-AB2B33025640"), System.Runtime.InteropServices.ProgId("SelveRex.FontEncoder"), _
   System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)> _
Partial Public Class FontEncoder
    Inherits AddinExpress.MSO.ADXExcelAddinModule

    <System.Runtime.InteropServices.ComRegisterFunction()> _
    Public Shared Sub AddinRegister(ByVal t As Type)
        AddinExpress.MSO.ADXExcelAddinModule.ADXExcelAddinRegister(t)
    End Sub

    <System.Runtime.InteropServices.ComUnregisterFunction()> _
    Public Shared Sub AddinUnregister(ByVal t As Type)
        AddinExpress.MSO.ADXExcelAddinModule.ADXExcelAddinUnregister(t)
    End Sub

    Public Sub New()
    End Sub

    Private Uni As New UniversalEncoder
    ' Code 93's 47 values; the first 43 are Code 39's.
    Private Const C93 As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%abcd"

    Private Function Sym(ByVal V As Integer) As String
        If V = 0 Then Return ChrW(194)
        If V < 95 Then Return ChrW(V + 32)
        Return ChrW(V + 100)
    End Function

    ' The digits of Data; with N, cut or zero-filled on the left to N digits and the Mod 10 check digit added.
    Private Function Numeric(ByVal Data As String, Optional ByVal N As Integer = 0) As String
        Numeric = ""
        For I As Integer = 1 To Len(Data)
            If Mid(Data, I, 1) Like "#" Then Numeric = Numeric & Mid(Data, I, 1)
        Next
        If N > 0 Then Numeric = Right(StrDup(N, "0") & Left(Numeric, N), N) : Numeric = Numeric & Uni.MODU10(Numeric)
    End Function

    ' UniversalEncoder's text has a SetC128 group of three characters per symbol (start, data, check), then the stop "GIAH".
    Public Function Code128(ByVal DataToEncode As String) As String
        Dim S As String = Uni.MidaDex_Uni_C128(DataToEncode)
        Code128 = ""
        For I As Integer = 1 To Len(S) - 4 Step 3
            Code128 = Code128 & Sym(Array.IndexOf(Uni.SetC128, Mid(S, I, 3)))
        Next
        Code128 = Code128 & Sym(106)
    End Function

    Public Function Code128HR(ByVal DataToEncode As String) As String
        Code128HR = Uni.MidaDex_Uni_C128HR(DataToEncode)
    End Function

    Public Function Code39(ByVal DataToEncode As String) As String
        Code39 = C39(DataToEncode, False)
    End Function

    Public Function Code39Mod43(ByVal DataToEncode As String) As String
        Code39Mod43 = C39(DataToEncode, True)
    End Function

    Private Function C39(ByVal Data As String, ByVal Check As Boolean) As String
        Dim V, Sum As Integer
        C39 = ""
        Data = UCase(Data)
        For I As Integer = 1 To Len(Data)
            V = InStr(Left(C93, 43), Mid(Data, I, 1))
            If V > 0 Then C39 = C39 & Mid(Data, I, 1) : Sum = Sum + V - 1
        Next
        If Check Then C39 = C39 & Mid(C93, Sum Mod 43 + 1, 1)
        C39 = "*" & C39 & "*"
    End Function

    Public Function Code93(ByVal DataToEncode As String) As String
        Dim T As String = "", Ch As String, C, Sum As Integer
        For I As Integer = 1 To Len(DataToEncode)
            Ch = Mid(DataToEncode, I, 1)
            C = AscW(Ch)
            If InStr(Left(C93, 43), Ch) > 0 Then
                T = T & Ch
            ElseIf C = 0 Then
                T = T & "bU"
            ElseIf C < 27 Then
                T = T & "a" & ChrW(C + 64)
            ElseIf C < 32 Then
                T = T & "b" & ChrW(C + 38)
            ElseIf C < 59 Then
                T = T & "c" & ChrW(C + 32)
            ElseIf C < 64 Then
                T = T & "b" & ChrW(C + 11)
            ElseIf C = 64 Then
                T = T & "bV"
            ElseIf C < 96 Then
                T = T & "b" & ChrW(C - 16)
            ElseIf C = 96 Then
                T = T & "bW"
            ElseIf C < 123 Then
                T = T & "d" & ChrW(C - 32)
            ElseIf C < 128 Then
                T = T & "b" & ChrW(C - 43)
            End If
        Next
        ' Check C weighs 1-20 and check K 1-15 from the right, K over C too.
        For K As Integer = 20 To 15 Step -5
            Sum = 0
            For I As Integer = 1 To Len(T)
                Sum = Sum + (InStr(C93, Mid(T, I, 1)) - 1) * ((Len(T) - I) Mod K + 1)
            Next
            T = T & Mid(C93, Sum Mod 47 + 1, 1)
        Next
        Code93 = "*" & T & "*"
    End Function

    Public Function I2of5(ByVal DataToEncode As String) As String
        I2of5 = ITF(Numeric(DataToEncode))
    End Function

    Public Function I2of5Mod10(ByVal DataToEncode As String) As String
        I2of5Mod10 = ITF(Numeric(DataToEncode) & Uni.MODU10(DataToEncode))
    End Function

    Private Function ITF(ByVal D As String) As String
        If Len(D) Mod 2 = 1 Then D = "0" & D
        ITF = Sym(100)
        For I As Integer = 1 To Len(D) Step 2
            ITF = ITF & Sym(Val(Mid(D, I, 2)))
        Next
        ITF = ITF & Sym(101)
    End Function

    Public Function Postnet(ByVal DataToEncode As String) As String
        Dim S As String = Uni.MidaDex_Uni_Postnet(DataToEncode)
        Postnet = "F"
        For I As Integer = 2 To Len(S) - 1 Step 3
            Postnet = Postnet & Array.IndexOf(Uni.SetPostnet, Mid(S, I, 3))
        Next
        Postnet = Postnet & "F"
    End Function

    ' The 65 letters F, A, D, T are the POSTNET font's bar characters themselves.
    Public Function IntelligentMail(ByVal DataToEncode As String) As String
        IntelligentMail = Uni.MidaDex_Uni_IntelligentMail(DataToEncode)
    End Function

    ' Puts the digits of D, in turn, where the template T has a set letter (A, B, C).
    Private Function Bars(ByVal T As String, ByVal D As String) As String
        Dim K, S As Integer
        Bars = ""
        For I As Integer = 1 To Len(T)
            S = InStr("ABC", Mid(T, I, 1))
            If S = 0 Then
                Bars = Bars & Mid(T, I, 1)
            Else
                K = K + 1
                Bars = Bars & Mid("0123456789ABCDEFGHIJabcdefghij", S * 10 - 9 + Val(Mid(D, K, 1)), 1)
            End If
        Next
    End Function

    Public Function UPCa(ByVal DataToEncode As String) As String
        UPCa = Bars("(AAAAAA*CCCCCC)", Numeric(DataToEncode, 11))
    End Function

    Public Function IDAEAN13(ByVal DataToEncode As String) As String
        Dim D As String = Numeric(DataToEncode, 12)
        ' Sets of the left six digits, by the first digit.
        Dim P As String = Mid("AAAAAAAABABBAABBABAABBBAABAABBABBAABABBBAAABABABABABBAABBABA", Val(Left(D, 1)) * 6 + 1, 6)
        IDAEAN13 = Bars("(" & P & "*CCCCCC)", Mid(D, 2))
    End Function

    Public Function IDAEAN8(ByVal DataToEncode As String) As String
        IDAEAN8 = Bars("(AAAA*CCCC)", Numeric(DataToEncode, 7))
    End Function

    ' Zero-suppresses a UPC-A (number system 0 or 1); returns "" for one that has no UPC-E form.
    Public Function UPCe(ByVal DataToEncode As String) As String
        Dim D As String = Numeric(DataToEncode, 11), E As String
        Dim M As String = Mid(D, 2, 5), P As String = Mid(D, 7, 5)
        If Left(D, 1) > "1" Then Return ""
        If M Like "??[012]00" And Left(P, 2) = "00" Then
            E = Left(M, 2) & Right(P, 3) & Mid(M, 3, 1)
        ElseIf M Like "???00" And Left(P, 3) = "000" Then
            E = Left(M, 3) & Right(P, 2) & "3"
        ElseIf M Like "????0" And Left(P, 4) = "0000" Then
            E = Left(M, 4) & Right(P, 1) & "4"
        ElseIf P Like "0000[5-9]" Then
            E = M & Right(P, 1)
        Else
            Return ""
        End If
        ' Number system 0's sets by the check digit; number system 1 swaps A and B.
        P = Mid("BBBAAABBABAABBAABABBAAABBABBAABAABBABAAABBBABABABABAABBAABAB", Val(Right(D, 1)) * 6 + 1, 6)
        If Left(D, 1) = "1" Then P = Replace(Replace(Replace(P, "A", "x"), "B", "A"), "x", "B")
        UPCe = Bars("(" & P & "]", E)
    End Function

    Public Function MSI(ByVal DataToEncode As String) As String
        ' UniversalEncoder's MSI text: "E", four characters per digit, B for a 0 bit and E for a 1 bit, then "BB".
        Dim S As String = Uni.MidaDex_Uni_MSI(DataToEncode), V As Integer
        MSI = "("
        For I As Integer = 2 To Len(S) - 2 Step 4
            V = 0
            For J As Integer = 0 To 3
                V = V * 2 + InStr("BE", Mid(S, I + J, 1)) - 1
            Next
            MSI = MSI & V
        Next
        MSI = MSI & ")"
    End Function

End Class
