' Working replacement for the BRALAVIO library (not served by any registry): the amount in words
' that the bills print under the figure, for example "Received Rs 150250.50 /-" followed by
' "(Rupees One Lakh Fifty Thousand Two Hundred Fifty and Fifty Paise Only)".
' Callers reach it as conset.SKPer.NoToWord(...) and through the interface
' SKINDIAN._SKINDIANFORMAT, to which they cast SKPer. They pass a whole number formatted with "0",
' a "0.00" text or a Double, always made non-negative first.

Namespace SKINDIAN
    ''' <summary>The interface some bills cast conset.SKPer to before calling NoToWord.</summary>
    Public Interface _SKINDIANFORMAT
        Function NoToWord(ByVal Amount As Object) As String
    End Interface
End Namespace

Namespace BRALAVIO
    ''' <summary>Writes an amount of rupees and paise in words, grouped the Indian way.</summary>
    Public Class BRALAVIOFORMAT
        Implements SKINDIAN._SKINDIANFORMAT

        Private Shared ReadOnly Units As String() = {"Zero", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten",
            "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
        Private Shared ReadOnly Tens As String() = {"", "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}

        ''' <summary>
        ''' "Rupees &lt;words&gt; Only", with " and &lt;words&gt; Paise" before "Only" when there are
        ''' paise; paise alone give "&lt;words&gt; Paise Only", and nothing at all "Rupees Zero Only".
        ''' The amount is read as Val reads it and rounded to paise; the words give its size.
        ''' </summary>
        Public Function NoToWord(ByVal Amount As Object) As String Implements SKINDIAN._SKINDIANFORMAT.NoToWord
            Dim Value As Decimal = Math.Round(Math.Abs(CDec(Val(Amount))), 2, MidpointRounding.AwayFromZero)
            Dim Rupees As Decimal = Decimal.Truncate(Value)
            Dim Paise As Integer = CInt((Value - Rupees) * 100)
            If Rupees = 0 AndAlso Paise > 0 Then Return Words(Paise) & " Paise Only"
            Dim Text As String = "Rupees " & Words(Rupees)
            If Paise > 0 Then Text = Text & " and " & Words(Paise) & " Paise"
            Return Text & " Only"
        End Function

        ''' <summary>A whole number in words: crore (10^7), lakh (10^5), thousand, hundred.</summary>
        Private Shared Function Words(ByVal Number As Decimal) As String
            If Number < 20 Then Return Units(CInt(Number))
            Dim Parts As New List(Of String)
            Dim Crore As Decimal = Decimal.Truncate(Number / 10000000D)
            Dim Rest As Integer = CInt(Number - Crore * 10000000D)
            ' More than 99 crore is counted in crores, e.g. "One Hundred Twenty Crore".
            If Crore > 0 Then Parts.Add(Words(Crore) & " Crore")
            If Rest \ 100000 > 0 Then Parts.Add(Below100(Rest \ 100000) & " Lakh")
            Rest = Rest Mod 100000
            If Rest \ 1000 > 0 Then Parts.Add(Below100(Rest \ 1000) & " Thousand")
            Rest = Rest Mod 1000
            If Rest \ 100 > 0 Then Parts.Add(Units(Rest \ 100) & " Hundred")
            Rest = Rest Mod 100
            If Rest > 0 Then Parts.Add(Below100(Rest))
            Return String.Join(" ", Parts)
        End Function

        Private Shared Function Below100(ByVal Number As Integer) As String
            If Number < 20 Then Return Units(Number)
            If Number Mod 10 = 0 Then Return Tens(Number \ 10)
            Return Tens(Number \ 10) & " " & Units(Number Mod 10)
        End Function
    End Class
End Namespace
