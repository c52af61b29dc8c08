' Tests of BRALAVIO's NoToWord, the amount in words printed under the figure on bills. Callers
' pass a whole number formatted with "0", a "0.00" text or a Double, made non-negative first.
Public Class BralavioTests
    Private ReadOnly SKPer As New BRALAVIO.BRALAVIOFORMAT

    <Fact>
    Public Sub BillNetAmountIsWrittenInWords()
        ' As FrmSales prints the net: rounded to whole rupees by Format "0", then bracketed.
        Dim Net As Double = 29999.75
        Assert.Equal("(Rupees Thirty Thousand Only)", "(" & SKPer.NoToWord(Format(Net, "0")) & ")")
    End Sub

    <Theory>
    <InlineData("7", "Rupees Seven Only")>
    <InlineData("19", "Rupees Nineteen Only")>
    <InlineData("40", "Rupees Forty Only")>
    <InlineData("101", "Rupees One Hundred One Only")>
    <InlineData("20005", "Rupees Twenty Thousand Five Only")>
    <InlineData("99999", "Rupees Ninety Nine Thousand Nine Hundred Ninety Nine Only")>
    <InlineData("100000", "Rupees One Lakh Only")>
    <InlineData("1234567", "Rupees Twelve Lakh Thirty Four Thousand Five Hundred Sixty Seven Only")>
    <InlineData("10000000", "Rupees One Crore Only")>
    <InlineData("1205000310", "Rupees One Hundred Twenty Crore Fifty Lakh Three Hundred Ten Only")>
    Public Sub RupeesAreGroupedInLakhAndCrore(ByVal Amount As String, ByVal Words As String)
        Assert.Equal(Words, SKPer.NoToWord(Amount))
    End Sub

    <Theory>
    <InlineData("1500.50", "Rupees One Thousand Five Hundred and Fifty Paise Only")>
    <InlineData("1500.00", "Rupees One Thousand Five Hundred Only")>
    <InlineData("0.75", "Seventy Five Paise Only")>
    <InlineData("10.005", "Rupees Ten and One Paise Only")>
    <InlineData("10.999", "Rupees Eleven Only")>
    Public Sub PaiseAreRoundedToTwoPlaces(ByVal Amount As String, ByVal Words As String)
        Assert.Equal(Words, SKPer.NoToWord(Amount))
    End Sub

    <Fact>
    Public Sub ReceiptTotalAsDoubleWithPaise()
        ' FrmOutStandingsTransfer passes Val(Amount + Discount), a Double.
        Assert.Equal("Rupees Two Thousand Four Hundred Ninety and Twenty Five Paise Only", SKPer.NoToWord(Val("2490.25")))
    End Sub

    <Fact>
    Public Sub NullAmountReadsAsZero()
        ' FrmOutStandingReports passes Val(Final & "") and a null Final gives 0.
        Assert.Equal("Rupees Zero Only", SKPer.NoToWord(Val("" & "")))
    End Sub

    <Fact>
    Public Sub CastToSkIndianInterfaceWordsTheSame()
        ' FrmOrderEstimate and others cast SKPer to SKINDIAN._SKINDIANFORMAT first.
        Dim Boxed As Object = SKPer
        Assert.Equal("Rupees Five Lakh Only", CType(Boxed, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(500000.4, "0")))
    End Sub
End Class
