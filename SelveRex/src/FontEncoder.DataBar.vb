''' <summary>
''' GS1 DataBar worksheet functions (ISO/IEC 24724). Font text: each row as its element widths, one digit each,
''' light first ("0" leads a row that begins dark; a run over 9 modules is written 9, 0, rest); the rows,
''' separator rows among them, are joined by vbLf.
''' </summary>
Partial Public Class FontEncoder

    ' Character groups, five numbers each: first value, odd modules, widest odd, widest even, divisor.
    Private DBOuter() As Integer = {0, 12, 8, 1, 1, 161, 10, 6, 3, 10, 961, 8, 4, 5, 34, 2015, 6, 3, 6, 70, 2715, 4, 1, 8, 126}
    ''' <summary>
    ''' DBChar takes the last group whose first value does not exceed the value to encode, so first
    ''' values must rise within each table.
    ''' </summary>
    Private DBInner() As Integer = {0, 5, 2, 7, 4, 336, 7, 4, 5, 20, 1036, 9, 6, 3, 48, 1516, 11, 8, 1, 81}
    Private DBExp() As Integer = {0, 12, 7, 2, 4, 348, 10, 5, 4, 20, 1388, 8, 4, 5, 52, 2948, 6, 3, 6, 104, 3988, 4, 1, 8, 204}
    Private DBLim() As Integer = {0, 17, 6, 3, 28, 183064, 13, 5, 4, 728, 820064, 9, 3, 6, 6454, 1000776, 15, 5, 4, 203, 1491021, 11, 4, 5, 2408, 1979845, 19, 8, 1, 1, 1996939, 7, 1, 8, 16632}
    ' Finder patterns: the nine of Omnidirectional, then A to F of Expanded; Expanded's finder sequences.
    Private Const DBFinder As String = "382113551133711319112741125611238111571113911184113641134611328112651122911"
    ''' <summary>
    ''' DBExpanded reads entry N \ 2 - 1 for N data characters; each hex digit, 1 to C, names one
    ''' finder, and the entry holds N \ 2 + 1 of them.
    ''' </summary>
    Private DBSeq() As String = {"12", "143", "1638", "1A385", "1A387C", "1A389CB", "12345678", "1234567A9", "1234567ABC", "1234587A9CB"}
    ' Limited's 89 check characters, their first 12 elements (the last two are 1, 1).
    Private Const DBLimCheck As String = "111111111133111111111232111111111331111111121132111111121231111111131131111112111132111112111231111112121131111113111131111211111132111211111231" & _
        "111211121131111212111131111311111131121111111132121111111231121111121131121112111131121211111131131111111131111111112123111111112222111111112321" & _
        "111111122122111111122221111111132121111112112122111112112221111112122121111113112121111211112122111211112221111211122121111212112121111311112121" & _
        "121111112122121111112221121111122121121112112121121211112121131111112121111111113113111111113212111111123112111211113112121111113112111111211123" & _
        "111111211222111111211321111111221122111211211122111211211221111211221121111212211121111311211121121111211122121111211221121211211121111121111123" & _
        "111121111222111121111321111121121122111121121221111122111122121121111122121121111221121121121121121122111121121221111121131121111121112111111123" & _
        "112111111222112111111321112111121122112111121221112111131121112112111122112112111221112211111122211111111222211111111321211111121122211111121221" & _
        "211111131121211112111221211112121121211211111221211111112212"
    ''' <summary>
    ''' Fields whose AI starts with one of these prefixes get no "[" after them in DBExpanded.
    ''' </summary>
    Private Const DBFixed As String = "00 01 02 03 04 11 12 13 14 15 16 17 18 19 20 23 31 32 33 34 35 36 41"

    Public Function IDAutomation_DataBar(ByVal DataToEncode As String) As String
        Return DBOmni(DataToEncode, 0)
    End Function

    Public Function IDAutomation_DataBarStacked(ByVal DataToEncode As String) As String
        Return DBOmni(DataToEncode, 1)
    End Function

    Public Function IDAutomation_DataBarStackedOmniDirectional(ByVal DataToEncode As String) As String
        Return DBOmni(DataToEncode, 2)
    End Function

    Public Function IDAutomation_DataBarLimited(ByVal DataToEncode As String) As String
        Dim G As String = DBGtin(DataToEncode), L, R As String, Sum As Integer
        If G = "" OrElse Left(G, 1) > "1" Then Return ""
        ' The value splits by 2013571 into left and right characters, each seven element pairs
        ' over 26 modules.
        L = DBChar(CLng(G) \ 2013571, DBLim, 26, 7, True, True)
        R = DBChar(CLng(G) Mod 2013571, DBLim, 26, 7, True, True)
        ' The 28 widths are weighted 3^position Mod 89, left at 0-13 and right at 14-27; the sum
        ' stays within Integer without reducing inside the loop.
        For I As Integer = 0 To 13
            Sum = Sum + Mid(L, I + 1, 1) * DBPow(I, 89) + Mid(R, I + 1, 1) * DBPow(I + 14, 89)
        Next
        ' The check character's first 12 widths come from DBLimCheck at Sum Mod 89; the seed "1"
        ' makes the first element light and Mid cuts it off.
        Return DBText({Mid(DBRun("1", "11" & L & Mid(DBLimCheck, 12 * (Sum Mod 89) + 1, 12) & "11" & R & "11"), 2)})
    End Function

    Public Function IDAutomation_DataBarExpanded_22_click(ByVal DataToEncode As String) As String
        Return DBExpanded(DataToEncode, 11)
    End Function

    Public Function IDAutomation_DataBarExpanded_12_click(ByVal DataToEncode As String) As String
        Return DBExpanded(DataToEncode, 6)
    End Function

    Public Function IDAutomation_DataBarExpanded_10_click(ByVal DataToEncode As String) As String
        Return DBExpanded(DataToEncode, 5)
    End Function

    Public Function IDAutomation_DataBarExpanded_8_click(ByVal DataToEncode As String) As String
        Return DBExpanded(DataToEncode, 4)
    End Function

    Public Function IDAutomation_DataBarExpanded_6_click(ByVal DataToEncode As String) As String
        Return DBExpanded(DataToEncode, 3)
    End Function

    Public Function IDAutomation_DataBarExpanded_4_click(ByVal DataToEncode As String) As String
        Return DBExpanded(DataToEncode, 2)
    End Function

    ' Kind 0 Omnidirectional, 1 Stacked, 2 Stacked Omnidirectional.
    Private Function DBOmni(ByVal Data As String, ByVal Kind As Integer) As String
        Dim G As String = DBGtin(Data), C(3), T, B, S As String, L, R As Long, Sum As Integer
        If G = "" Then Return ""
        ' Each half then splits by 1597 into an outer character of 16 modules, odd widths first,
        ' and an inner one of 15 modules.
        L = CLng(G) \ 4537077 : R = CLng(G) Mod 4537077
        C(0) = DBChar(L \ 1597, DBOuter, 16, 4, True, True)
        C(1) = DBChar(L Mod 1597, DBInner, 15, 4, False, False)
        C(2) = DBChar(R \ 1597, DBOuter, 16, 4, True, True)
        C(3) = DBChar(R Mod 1597, DBInner, 15, 4, False, False)
        For I As Integer = 0 To 31
            Sum = Sum + Mid(C(I \ 8), I Mod 8 + 1, 1) * DBPow(I, 79)
        Next
        Sum = Sum Mod 79
        ' Skipping 8 and 72 maps 0-78 onto finder pairs, left Sum \ 9 and right Sum Mod 9.
        ' Example: 70 becomes 71, giving finders 7 and 8; 71 becomes 73, giving 8 and 1.
        If Sum >= 8 Then Sum = Sum + 1
        If Sum >= 72 Then Sum = Sum + 1
        ' Finder elements are written as modules 2 and 3 so DBSep can treat their light modules
        ' apart; the light-first seed is stripped.
        T = Mid(DBRun(DBRun(DBRun("1", "11" & C(0)), Mid(DBFinder, (Sum \ 9) * 5 + 1, 5), True), StrReverse(C(1))), 2)
        ' The light seed makes the bottom half's first element dark.
        B = Mid(DBRun(DBRun(DBRun("0", C(3)), StrReverse(Mid(DBFinder, (Sum Mod 9) * 5 + 1, 5)), True), StrReverse(C(2)) & "11"), 2)
        If Kind = 0 Then Return DBText({T & B})
        ' Stacked rows get a dark then a light module after the top half and before the bottom
        ' half.
        T = T & "10" : B = "10" & B
        If Kind = 2 Then Return DBText({T, DBSep(T), DBMid(Len(T)), DBSep(B), B})
        S = "000"
        ' Where the rows agree the separator takes the opposite colour; where they differ it flips
        ' from its previous module. Mod 2 reads finder modules 2 and 3 as light and dark.
        For I As Integer = 4 To Len(T) - 4
            S = S & If(Mid(T, I, 1) Mod 2 = Mid(B, I, 1) Mod 2, 1 - Mid(T, I, 1) Mod 2, 1 - Right(S, 1))
        Next
        ' S holds Len(T) - 4 modules; Mid(S, 5) drops its first four, and four light modules at
        ' each end restore Len(T).
        Return DBText({T, "0000" & Mid(S, 5) & "0000", B})
    End Function

    ' Symbol characters of Expanded (Pairs pairs a row): encodation, check character, finders, rows and separators.
    Private Function DBExpanded(ByVal Data As String, ByVal Pairs As Integer) As String
        ' Text before the first "(" is ignored; every later piece must hold an AI closed by ")".
        Dim P() As String = Split(Data, "("), S As String = "", B As String = "0", Rest, AI, V As String, J, N, Sum, Mode As Integer
        For I As Integer = 1 To UBound(P)
            J = InStr(P(I), ")")
            If J = 0 Then Return ""
            AI = Left(P(I), J - 1) : V = Mid(P(I), J + 1)
            If AI = "01" And Len(V) = 13 Then V = V & Uni.MODU10(V)
            ' A "[" follows each field but the last unless its AI's first two digits are in
            ' DBFixed.
            S = S & AI & V & IIf(I < UBound(P) And InStr(DBFixed, Left(AI, 2)) = 0, "[", "")
        Next
        If S = "" Then Return ""
        Rest = S
        If Left(S, 2) = "01" Then
            ' The GTIN's digits 2 to 13 go as four 10-bit groups; its check digit at position 16
            ' is left out and Rest starts after it.
            V = "" : Rest = Mid(S, 17)
            For I As Integer = 4 To 13 Step 3
                V = V & DBBits(Val(Mid(S, I, 3)), 10)
            Next
            ' A second AI is read only when the GTIN's first digit is 9; N is its six digits, or
            ' 999999 when they are not all digits.
            AI = IIf(Mid(S, 3, 1) = "9", Left(Rest, 4), "") : N = If(Mid(Rest, 5, 6) Like "######", CInt(Mid(Rest, 5, 6)), 999999)
            B = "01VV" & DBBits(Val(Mid(S, 3, 1)), 4) & V
            ' These two methods apply only when Rest is exactly the AI and its six digits and the
            ' value fits 15 bits.
            If Len(Rest) = 10 And AI = "3103" And N <= 32767 Then
                B = "00100" & V & DBBits(N, 15) : Rest = ""
            ElseIf Len(Rest) = 10 And (AI = "3202" And N <= 9999 Or AI = "3203" And N <= 22767) Then
                ' AI 3203 values are offset by 10000. Example: 3203 with 000500 stores 10500.
                B = "00101" & V & DBBits(N + IIf(AI = "3203", 10000, 0), 15) : Rest = ""
            ElseIf (Left(AI, 3) = "310" Or Left(AI, 3) = "320") And N <= 99999 And (Len(Rest) = 10 Or Len(Rest) = 18 And InStr("11 13 15 17", Mid(Rest, 11, 2)) > 0) Then
                ' A date YYMMDD packs as YY*384 + (MM-1)*32 + DD, and no date as 38400. Example:
                ' 150301 gives 5760 + 64 + 1 = 5825.
                J = If(Len(Rest) = 10, 38400, Val(Mid(Rest, 13, 2)) * 384 + (Val(Mid(Rest, 15, 2)) - 1) * 32 + Val(Mid(Rest, 17, 2)))
                ' Three bits hold the date AI minus 11, plus 1 for 320x; 20 bits hold the decimal
                ' digit times 100000 plus the weight. Example: 3102 with 001234 stores 201234.
                B = "00111" & DBBits(If(Len(Rest) = 10, 0, Val(Mid(Rest, 11, 2)) - 11) + IIf(Left(AI, 3) = "320", 1, 0), 3) & V & DBBits(Val(Mid(AI, 4)) * 100000 + N, 20) & DBBits(J, 16) : Rest = ""
            ElseIf Left(AI, 3) = "392" And Mid(AI, 4) Like "[0-3]" Then
                B = "001100VV" & V & DBBits(Val(Mid(AI, 4)), 2) : Rest = Mid(Rest, 5)
            ElseIf Left(AI, 3) = "393" And Mid(AI, 4) Like "[0-3]" Then
                ' AI 393x also packs the next three digits in 10 bits; what follows goes to the
                ' general field.
                B = "001101VV" & V & DBBits(Val(Mid(AI, 4)), 2) & DBBits(Val(Mid(Rest, 5, 3)), 10) : Rest = Mid(Rest, 8)
            End If
        Else
            B = "000VV"
        End If
        ' Mode comes back as the mode the general field ended in, which decides the padding.
        B = B & DBGeneral(Rest, Len(B), Pairs, Mode)
        N = DBSize(Len(B), Pairs)
        If N > 21 Then Return ""
        ' Pads to 12*N bits with repeated 00100, led by 0000 when the field ended numeric.
        ' Example: 40 bits and N = 4 add 0000 and 0010.
        B = B & Left(IIf(Mode = 0, "0000", "") & Replace(Space(8), " ", "00100"), 12 * N - Len(B))
        ' The variable-length field: an odd count of symbol characters, more than 14.
        J = InStr(B, "V")
        ' The V bits become the parity of the N + 1 characters (data plus check) and whether they
        ' exceed 14. Example: N = 5 gives 00.
        If J > 0 Then Mid(B, J, 2) = ((N + 1) Mod 2) & IIf(N + 1 > 14, 1, 0)
        ' Rows is the last row's zero-based index: (N + 2) \ 2 pairs at Pairs per row. Example: N
        ' = 5 and Pairs 2 give rows 0 and 1.
        Dim C(N) As String, F As String = DBSeq(N \ 2 - 1), M As String = "1", R() As String, Rows As Integer = ((N + 2) \ 2 - 1) \ Pairs
        ' Element weights are 3^k Mod 211, k from the character's finder (A1 = 1 to F2 = 12) and side.
        For I As Integer = 1 To N
            C(I) = DBChar(Convert.ToInt32(Mid(B, 12 * I - 11, 12), 2), DBExp, 17, 4, True, False)
            For K As Integer = 0 To 7
                Sum = Sum + Mid(C(I), K + 1, 1) * DBPow(8 * (2 * CInt("&H" & Mid(F, I \ 2 + 1, 1)) - 3 + I Mod 2) + K, 211)
            Next
        Next
        ' Mod binds tighter than +, so the value is 211*(N - 3) plus Sum Mod 211.
        C(0) = DBChar(211 * (N - 3) + Sum Mod 211, DBExp, 17, 4, True, False)
        For I As Integer = 0 To N
            If I Mod 2 = 0 Then
                J = CInt("&H" & Mid(F, I \ 2 + 1, 1))
                ' Finders 1 and 2 both read finder A, from position 46 after Omnidirectional's
                ' nine; even finder numbers are reversed.
                V = Mid(DBFinder, 46 + ((J - 1) \ 2) * 5, 5)
                M = DBRun(DBRun(M, C(I)), IIf(J Mod 2 = 0, StrReverse(V), V), True)
            Else
                M = DBRun(M, StrReverse(C(I)))
            End If
        Next
        M = Mid(M, 2)
        ' Rows of an even number of pairs run right to left in even rows, but an even last row of an odd number
        ' runs left to right one module in; three separator rows come between rows.
        ReDim R(4 * Rows)
        For I As Integer = 0 To Rows
            ' A pair is 49 modules, and J counts this row's pairs, whole or partial.
            V = Mid(M, 49 * Pairs * I + 1, 49 * Pairs)
            J = Len(V) \ 49 + IIf(Len(V) Mod 49 > 0, 1, 0)
            N = IIf(I = Rows And I Mod 2 = 1 And Pairs Mod 2 = 0 And J Mod 2 = 1, 1, 0)
            ' Each end gets two modules, the inner one opposite the row's edge module and the
            ' outer one matching it.
            V = IIf(Left(V, 1) Mod 2 = 1, "10", "01") & V & IIf(Right(V, 1) Mod 2 = 1, "01", "10")
            AI = DBSep(V)
            ' The separator was taken before reversing, so both are reversed together.
            If Pairs Mod 2 = 0 And I Mod 2 = 1 And N = 0 Then V = StrReverse(V) : AI = StrReverse(AI)
            If N = 1 Then V = "0" & V : AI = "0" & AI
            R(4 * I) = V
            If I > 0 Then R(4 * I - 2) = DBMid(Len(R(4 * I - 4))) : R(4 * I - 1) = AI
            If I < Rows Then R(4 * I + 1) = AI
        Next
        Return DBText(R)
    End Function

    ' General-purpose field: numeric (0), alphanumeric (1) and ISO 646 (2) modes; "[" is FNC1. L bits come before it.
    Private Function DBGeneral(ByVal S As String, ByVal L As Integer, ByVal Pairs As Integer, ByRef Mode As Integer) As String
        Dim B As String = "", C, D As String, I As Integer = 1, N, A As Integer
        Mode = 0
        Do While I <= Len(S)
            ' N counts digits and FNC1 ahead, A characters of the alphanumeric set.
            C = Mid(S, I, 1) : D = Mid(S, I + 1, 1) : N = DBCount(S, I, "[0-9[]") : A = DBCount(S, I, "[0-9A-Z*,./[-]")
            If Mode = 0 Then
                If D <> "" And C & D Like "[0-9[][0-9[]" And C & D <> "[[" Then
                    ' Two digits, FNC1 as 10, take 7 bits as 11*d1 + d2 + 8. Example: 12 gives 21,
                    ' 0010101.
                    B = B & DBBits(11 * IIf(C = "[", 10, Val(C)) + IIf(D = "[", 10, Val(D)) + 8, 7) : I = I + 2
                ElseIf D = "" And C Like "#" Then
                    ' A lone last digit takes 4 bits (digit + 1) when at most six bits remain in
                    ' the symbol sized for 4 more, else 7 bits as if followed by FNC1; 5 gives 73.
                    B = B & IIf(12 * DBSize(L + Len(B) + 4, Pairs) - L - Len(B) <= 6, DBBits(Val(C) + 1, 4), DBBits(11 * Val(C) + 18, 7)) : I = I + 1
                Else
                    B = B & "0000" : Mode = 1
                End If
            ElseIf C = "[" Then
                B = B & "01111" : Mode = 0 : I = I + 1
            ElseIf If(Mode = 1, N >= 6 Or N >= 4 And N > Len(S) - I, N >= 4 And A >= 10 - Math.Max(0, I + 9 - Len(S))) Then
                B = B & "000" : Mode = 0
            ElseIf If(Mode = 1, A = 0, A >= 5 And A >= 10 - Math.Max(0, I + 9 - Len(S))) Then
                ' 00100 toggles alphanumeric and ISO; 3 - Mode swaps 1 and 2.
                B = B & "00100" : Mode = 3 - Mode
            Else
                B = B & DBChr(C, Mode = 2) : I = I + 1
            End If
        Loop
        Return B
    End Function

    ' Data characters for L bits: at least 3, and a stacked symbol's last row not left with one.
    Private Function DBSize(ByVal L As Integer, ByVal Pairs As Integer) As Integer
        DBSize = Math.Max(3, (L + 11) \ 12)
        ' Example: Pairs 2 and 90 bits give 8; since 9 Mod 4 is 1, it becomes 9.
        If (DBSize + 1) Mod (2 * Pairs) = 1 Then DBSize = DBSize + 1
    End Function

    ' How many characters from I on match the Like pattern P.
    Private Function DBCount(ByVal S As String, ByVal I As Integer, ByVal P As String) As Integer
        DBCount = 0
        Do While Mid(S, I + DBCount, 1) Like P : DBCount = DBCount + 1 : Loop
    End Function

    Private Function DBChr(ByVal C As String, ByVal Iso As Boolean) As String
        ' Digits start at 5; letters take 6 bits from 32 or, in ISO, 7 bits from 64; lower case
        ' starts at 90 and ISO punctuation at 232.
        If C Like "#" Then Return DBBits(AscW(C) - 43, 5)
        If C Like "[A-Z]" Then Return DBBits(AscW(C) - IIf(Iso, 1, 33), IIf(Iso, 7, 6))
        If Not Iso And InStr("*,-./", C) > 0 Then Return DBBits(57 + InStr("*,-./", C), 6)
        If Iso And C Like "[a-z]" Then Return DBBits(AscW(C) - 7, 7)
        If Iso And InStr("!""%&'()*+,-./:;<=>?_ ", C) > 0 Then Return DBBits(231 + InStr("!""%&'()*+,-./:;<=>?_ ", C), 8)
        Return ""
    End Function

    ' The 13 digits before the check digit; "" when there are none or too many.
    Private Function DBGtin(ByVal Data As String) As String
        Dim D As String = Numeric(Data)
        ' Example: (01)00012345678905 loses 01 and its check digit, giving 0001234567890.
        If Len(D) > 14 And Left(D, 2) = "01" Then D = Mid(D, 3)
        If Len(D) = 14 Then D = Left(D, 13)
        If D = "" Or Len(D) > 13 Then Return ""
        Return Right("000000000000" & D, 13)
    End Function

    ' Widths of K elements sharing N modules for value V, none wider than MaxW (one of width 1 unless NoNarrow).
    Private Function DBWidths(ByVal V As Long, ByVal N As Integer, ByVal K As Integer, ByVal MaxW As Integer, ByVal NoNarrow As Boolean) As String
        Dim W As Integer, SubV, Less As Long, Narrow As Boolean
        DBWidths = ""
        ' Each element but the last takes the smallest width W whose layouts contain V; the last
        ' takes the modules left.
        For Bar As Integer = 0 To K - 2
            W = 1
            Do
                SubV = DBComb(N - W - 1, K - Bar - 2)
                ' Layouts with no narrow element are removed while none has appeared and one is
                ' required.
                If Not NoNarrow And Not Narrow And W > 1 And N - W - (K - Bar - 1) >= K - Bar - 1 Then SubV = SubV - DBComb(N - W - (K - Bar), K - Bar - 2)
                If K - Bar - 1 > 1 Then
                    Less = 0
                    ' Layouts where a remaining element exceeds MaxW are subtracted.
                    For Wide As Integer = N - W - (K - Bar - 2) To MaxW + 1 Step -1
                        Less = Less + DBComb(N - W - Wide - 1, K - Bar - 3)
                    Next
                    SubV = SubV - Less * (K - 1 - Bar)
                ElseIf N - W > MaxW Then
                    SubV = SubV - 1
                End If
                V = V - SubV
                If V < 0 Then Exit Do
                W = W + 1
            Loop
            ' Undoes the overshooting subtraction and charges W to the module budget.
            V = V + SubV : N = N - W
            If W = 1 Then Narrow = True
            DBWidths = DBWidths & W
        Next
        DBWidths = DBWidths & N
    End Function

    Private Function DBComb(ByVal N As Integer, ByVal R As Integer) As Long
        DBComb = 1
        For I As Integer = 1 To R
            ' Each partial product is a binomial, so the division is exact.
            DBComb = DBComb * (N - R + I) \ I
        Next
    End Function

    ' A data character's 2K element widths, odd ones first; T its group table, N its modules.
    Private Function DBChar(ByVal V As Long, ByVal T() As Integer, ByVal N As Integer, ByVal K As Integer, ByVal OddFirst As Boolean, ByVal OddNoNarrow As Boolean) As String
        Dim G As Integer = UBound(T) - 4, Q, R As Long, O, E As String
        ' V minus the group's first value splits by the divisor into odd and even values, swapped
        ' when even comes first.
        Do While T(G) > V : G = G - 5 : Loop
        Q = (V - T(G)) \ T(G + 4) : R = (V - T(G)) Mod T(G + 4)
        If Not OddFirst Then Q = R : R = (V - T(G)) \ T(G + 4)
        O = DBWidths(Q, T(G + 1), K, T(G + 2), OddNoNarrow) : E = DBWidths(R, N - T(G + 1), K, T(G + 3), Not OddNoNarrow)
        DBChar = ""
        For I As Integer = 1 To K
            DBChar = DBChar & Mid(O, I, 1) & Mid(E, I, 1)
        Next
    End Function

    Private Function DBPow(ByVal E As Integer, ByVal M As Integer) As Integer
        DBPow = 1
        For I As Integer = 1 To E
            ' Example: DBPow(5, 79) is 243 Mod 79 = 6.
            DBPow = DBPow * 3 Mod M
        Next
    End Function

    Private Function DBBits(ByVal V As Long, ByVal N As Integer) As String
        DBBits = ""
        For I As Integer = N - 1 To 0 Step -1
            ' Example: DBBits(5, 4) is 0101.
            DBBits = DBBits & ((V >> I) And 1)
        Next
    End Function

    ' Appends the element widths W to the module row (1 dark, 0 light; a finder's modules 3 and 2).
    Private Function DBRun(ByVal Row As String, ByVal W As String, Optional ByVal Finder As Boolean = False) As String
        For I As Integer = 1 To Len(W)
            ' Each element takes the colour opposite the last module, so callers seed Row and
            ' strip it with Mid; finder elements add 2.
            Row = Row & StrDup(CInt(Mid(W, I, 1)), CStr(IIf(Right(Row, 1) Mod 2 = 1, 0, 1) + IIf(Finder, 2, 0)))
        Next
        Return Row
    End Function

    ' Separator under or over a row: its complement inside 4 modules from each end, a finder's light modules alternating dark first.
    Private Function DBSep(ByVal Row As String) As String
        Dim S As String = "", C As String
        For I As Integer = 1 To Len(Row)
            C = Mid(Row, I, 1)
            ' A finder's light module turns dark only after a light one, so they alternate.
            S = S & IIf(I > 4 And I <= Len(Row) - 4 And (C = "0" Or C = "2" And Right(S, 1) = "0"), "1", "0")
        Next
        Return S
    End Function

    Private Function DBMid(ByVal N As Integer) As String
        DBMid = "0000"
        For I As Integer = 5 To N - 4
            DBMid = DBMid & (1 - I Mod 2)
        Next
    End Function

    Private Function DBText(ByVal Rows() As String) As String
        Dim T(UBound(Rows)) As String, C As Integer, N As Integer
        For R As Integer = 0 To UBound(Rows)
            C = 0 : N = 0
            For I As Integer = 1 To Len(Rows(R)) + 1
                ' Example: 1101 gives 0211.
                If I <= Len(Rows(R)) AndAlso Mid(Rows(R), I, 1) Mod 2 = C Then
                    N = N + 1
                Else
                    Do While N > 9 : T(R) = T(R) & "90" : N = N - 9 : Loop
                    T(R) = T(R) & N : C = 1 - C : N = 1
                End If
            Next
        Next
        Return Join(T, vbLf)
    End Function
End Class
