Namespace Global.Tmkfun
    Public Module Tmkfun
        ''' <summary>
        ''' The text that a Code 128 barcode font draws as a barcode of txt: code set B's start
        ''' character, the characters, the modulo-103 check character and the stop character.
        ''' The program calls it only as Code128(text, 0, False).
        ''' </summary>
        Public Function Code128(ByVal txt As String, ByVal xset As Integer, ByVal xtext As Boolean) As String
            Dim xsum As Integer = 104
            Dim i, v As Integer
            For i = 1 To Len(txt)
                v = AscW(Mid(txt, i, 1)) - 32
                xsum = xsum + i * v
            Next
            Return ChrW(204) & txt & b128_chr(xsum Mod 103) & ChrW(206)
        End Function

        Private Function b128_chr(ByVal v As Integer) As String
            If v = 0 Then Return ChrW(194)
            If v < 95 Then Return ChrW(v + 32)
            Return ChrW(v + 100)
        End Function
    End Module
End Namespace
