''' <summary>
''' Encodes and decodes text with a reversible character shift driven by a key. Both functions first
''' reduce the key to one integer: the sum of its character codes, times 0.1, divided by 6,
''' truncated. Each text character is then shifted by an offset taken from that integer and its
''' position in a six-step cycle, plus the position itself. DeCrypt applies the opposite signs, so
''' DeCrypt(Crypt(s, k), k) returns s when both calls use the same key. loadini and saveini depend
''' on that pairing.
''' </summary>
Module modCrypt
#Region "Crypt"
    Public Function Crypt(ByVal texti As String, ByVal salasana As String) As String

        Dim pituus As Integer
        Dim looppi As Integer
        Dim salaamaton As Integer
        Dim salattu As Integer
        Dim salahash As Integer
        Dim apuI As Integer
        Crypt = ""

        On Error Resume Next
        For pituus = 1 To Len(salasana)
            apuI = Asc(Mid(salasana, pituus, 1))
            salahash = salahash + apuI
        Next pituus
        ' Example: a key whose character codes sum to 900 gives 900 * 0.1 / 6 = 15, so every
        ' offset below uses 15.
        salahash = Int((salahash * 0.1) / 6)
        salasana = CStr(salahash)

        salaamaton = 0
        For looppi = 1 To Len(texti)
            apuI = Asc(Mid(texti, looppi, 1))
            salaamaton = salaamaton + 1
            ' The position runs 1, 2, 3, 4, 5, 0 and repeats; with hash 15, 'A' (65) at position 1
            ' becomes 65 + (15 - 5) + 1 = 76.
            If salaamaton = 6 Then salaamaton = 0
            salattu = 0
            If salaamaton = 0 Then salattu = apuI - (CDbl(salasana) - 2)
            If salaamaton = 1 Then salattu = apuI + (CDbl(salasana) - 5)
            If salaamaton = 2 Then salattu = apuI - (CDbl(salasana) - 4)
            If salaamaton = 3 Then salattu = apuI + (CDbl(salasana) - 2)
            If salaamaton = 4 Then salattu = apuI - (CDbl(salasana) - 3)
            If salaamaton = 5 Then salattu = apuI + (CDbl(salasana) - 5)
            salattu = salattu + salaamaton
            Crypt = Crypt + Chr(salattu)
        Next looppi

    End Function
    Public Function DeCrypt(ByVal texti As String, ByVal salasana As String) As String

        Dim pituus As Integer
        Dim looppi As Integer
        Dim salaamaton As Integer
        Dim salattu As Integer
        Dim salahash As Integer
        Dim apuI As Integer
        DeCrypt = ""

        On Error Resume Next
        For pituus = 1 To Len(salasana)
            apuI = Asc(Mid(salasana, pituus, 1))
            salahash = salahash + apuI
        Next pituus
        salahash = Int((salahash * 0.1) / 6)
        salasana = CStr(salahash)

        salaamaton = 0
        For looppi = 1 To Len(texti)
            apuI = Asc(Mid(texti, looppi, 1))
            salaamaton = salaamaton + 1
            If salaamaton = 6 Then salaamaton = 0
            salattu = 0
            ' Mirrors the signs in Crypt; continuing the example, 76 at position 1 becomes 76 -
            ' (15 - 5) - 1 = 65, which is 'A' again.
            If salaamaton = 0 Then salattu = apuI + (CDbl(salasana) - 2)
            If salaamaton = 1 Then salattu = apuI - (CDbl(salasana) - 5)
            If salaamaton = 2 Then salattu = apuI + (CDbl(salasana) - 4)
            If salaamaton = 3 Then salattu = apuI - (CDbl(salasana) - 2)
            If salaamaton = 4 Then salattu = apuI + (CDbl(salasana) - 3)
            If salaamaton = 5 Then salattu = apuI - (CDbl(salasana) - 5)
            salattu = salattu - salaamaton
            DeCrypt = DeCrypt + Chr(salattu)
        Next looppi

    End Function
#End Region
End Module
