''' <summary>Amounts in words for the printed receipts, in rupees with lakhs and crores.</summary>
Public Module SKPer
    ''' <summary>
    ''' Indexed by the value itself, so 0 gives "" and 10 to 19 are looked up whole.
    ''' </summary>
    Private ReadOnly Ones() As String = {"", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
    Private ReadOnly Tens() As String = {"", "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}

    ''' <summary>
    ''' Splits by Indian grouping and recurses, so 1234567 gives "Twelve Lakh Thirty Four Thousand
    ''' Five Hundred Sixty Seven".
    ''' </summary>
    Private Function Words(ByVal N As Long) As String
        If N >= 10000000 Then Return Words(N \ 10000000) & " Crore " & Words(N Mod 10000000)
        If N >= 100000 Then Return Words(N \ 100000) & " Lakh " & Words(N Mod 100000)
        If N >= 1000 Then Return Words(N \ 1000) & " Thousand " & Words(N Mod 1000)
        If N >= 100 Then Return Ones(N \ 100) & " Hundred " & Words(N Mod 100)
        If N >= 20 Then Return Tens(N \ 10) & " " & Ones(N Mod 10)
        Return Ones(N)
    End Function

    Public Function NoToWord(ByVal Amount As Double) As String
        ' The sign is dropped, so -12.5 gives 12 rupees and 50 paise.
        Dim Rupees As Long = Fix(Math.Abs(Amount)), Paise As Long = Math.Round((Math.Abs(Amount) - Rupees) * 100)
        Dim S As String = IIf(Rupees = 0, "Zero", Words(Rupees)) & " Rupees"
        If Paise > 0 Then S &= " And " & Words(Paise) & " Paise"
        ' A zero remainder in Words leaves doubled spaces, which this collapses.
        Return Replace(Trim(S), "  ", " ") & " Only"
    End Function
End Module
