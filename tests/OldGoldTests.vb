' Drives the old gold screens end to end. Each fact opens a screen the way its menu handler would
' and seeds its own rows in the year and main databases. It then fills the screen's boxes and
' grids, fires key and click handlers by name, and checks the saved rows, the document counters in
' BControl and the messages in d.Texts. A number from UniqueCode ties each seeded bill, smith and
' item to one fact, so grids are searched for that bill rather than read by position. The helpers
' chain: NewMelt feeds testing, NewTestedMelt feeds exchanging, Separate feeds melting, the item
' lists and assembling, and MeltingReportOf reads the report back.
Imports System.Data.SqlClient
Imports OBVITO

' Old gold and refining screens (testing of melted lots, worn-out inward), opened as their menu
' handlers open them, behind the licence check (StartTests.MainWindow).
Public Class OldGoldTests
    Inherits SmithAndOldGoldBase

    ''' <summary>FrmTesting as MnuTesting_Click opens it.</summary>
    Private Shared Function OpenTesting(ByVal f As MainForm) As FrmTesting
        ' The form is the project's default instance from My.Forms, handed to OpenAsMenu before
        ' the caller touches its controls.
        Dim screen As FrmTesting = Global.OBVITO.My.MyProject.Forms.FrmTesting
        OpenAsMenu(f, screen)
        Return screen
    End Function

    ''' <summary>A melted gold lot of the test's own, not tested yet, as the melting screen saves it.</summary>
    Private Shared Function NewMelt(ByVal no As Long) As String
        ' The bill is "MTT" followed by the fact's number, so the lot can be picked out by BillNo
        ' from whatever other untested lots are listed.
        Dim bill As String = "MTT" & no
        ' A received ('R') gold lot of 25.5 g with BType and Flag 'MT' and no Testing row. The
        ' testing facts expect such a lot to be offered as untested. RecIssNo and RefNo both take
        ' the number.
        Exec("DDDDD2627", "insert into Melting (de,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch,Metal,EntryPoint,Flag,BType,Weight,RecIss) values ('N','2026-04-01',@b,@n,@n,'2627',1,'G','MELTING','MT','MT',25.5,'R')", P("@b", bill), P("@n", no))
        Return bill
    End Function

    <Fact>
    Public Sub TestingSavesTheAssayOfAMeltedLot()
        ' Dialogs is built with DialogResult.Yes, and its Texts are where the screen's messages
        ' are looked for after the save.
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            ' Mod keeps the number to at most nine digits, e.g. 12345678901 becomes 345678901. The
            ' same number names the bill, its melting number and the certificate.
            Dim no As Long = UniqueCode() Mod 1000000000L
            Dim bill As String = NewMelt(no)
            Dim screen As FrmTesting = OpenTesting(f)
            ' Read before the save so the assertions can demand exactly one increment. isnull and
            ' Val over the text give 0 when BControl holds no number yet.
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(TestingNo,0) from BControl") & ""))
            screen.CboMetal.Text = "GOLD"
            ' The melting number: Enter lists the untested lots, Enter on one takes it.
            screen.TxtMeltingNo.Text = ""
            ' Raise calls the handler by its name with the box as sender, as an Enter press in the
            ' box would.
            Raise(screen, "TxtMeltingNo_KeyDown", screen.TxtMeltingNo, New KeyEventArgs(Keys.Enter))
            With screen.MsfMeltNo
                ' Row 0 is the header, so data rows start at 1. The last matching row is selected;
                ' if none matches, the current row stays and the next assertion fails.
                For r As Integer = 1 To .Rows.Count - 1
                    If CStr(.Item(r, "BillNo")) = bill Then .Row = r
                Next
                Assert.Equal(bill, CStr(.Item(.Row, "BillNo")))
            End With
            ' Enter on the chosen lot puts its melting number, not its bill, into TxtMeltingNo.
            Raise(screen, "MsfMeltNo_KeyDown", screen.MsfMeltNo, New KeyEventArgs(Keys.Enter))
            Assert.Equal(CStr(no), screen.TxtMeltingNo.Text)
            With screen.Msf
                ' Two rows are the header plus one line. Columns 2, 4, 7 and 10 are read back
                ' below as Weight, NetWeight, RtPureWt and CertificateNo.
                .Rows.Count = 2
                .Item(1, 2) = 25.5 : .Item(1, 4) = 25.2 : .Item(1, 7) = 23.1 : .Item(1, 9) = 91.67
                .Item(1, 10) = "C" & no : .Item(1, 11) = 150
            End With
            screen.cmdSave.PerformClick()
            Assert.Contains("Saved", d.Texts)

            ' Rows marked deleted carry de='Y' and are left out, so only the live testing of this
            ' bill counts.
            Dim t As DataTable = Rows("DDDDD2627", "select * from Testing where BillNo=@b and isnull(de,'')<>'Y'", P("@b", bill))
            Assert.Equal(1, t.Rows.Count)
            Dim row As DataRow = t.Rows(0)
            ' EntryPoint 'TESTING' tells these rows apart from exchanging rows, which share the
            ' Testing table and the BillNo.
            Assert.Equal("TESTING", CStr(row("Entrypoint")))
            Assert.Equal(25.5D, CDec(row("Weight")))
            Assert.Equal(25.2D, CDec(row("NetWeight")))
            Assert.Equal(23.1D, CDec(row("RtPureWt")))
            Assert.Equal("C" & no, CStr(row("CertificateNo")))
            Assert.Equal("G", CStr(row("Metal")))
            ' The row's SettRecIssNo and the BControl counter must both be the old counter plus
            ' one, e.g. 41 before gives 42 in both.
            Assert.Equal(before + 1, CInt(row("SettRecIssNo")))
            Assert.Equal(before + 1, CInt(Scalar("DDDDD2627", "select TestingNo from BControl")))
            ' The lot is tested now: it is no longer offered for testing.
            screen.TxtMeltingNo.Text = ""
            ' Listing again after the save shows the lot has dropped out of the untested list. The
            ' loop also passes when the list is empty.
            Raise(screen, "TxtMeltingNo_KeyDown", screen.TxtMeltingNo, New KeyEventArgs(Keys.Enter))
            For r As Integer = 1 To screen.MsfMeltNo.Rows.Count - 1
                Assert.NotEqual(bill, CStr(screen.MsfMeltNo.Item(r, "BillNo")))
            Next
            screen.Close()
        End Using
    End Sub
    <Fact>
    Public Sub WornOutInwardViewListsTheInwardOfTheDates()
        Using d As New Dialogs()
            Dim f As MainForm = StartTests.MainWindow()
            Dim no As Long = UniqueCode() Mod 1000000000L
            ' A worn-out inward receipt of 2 pieces, 12.5 g gross and 12.25 g net (0.25 g less),
            ' dated on the day both pickers are set to. Its RecIssNo is what the view shows as
            ' VoucherNo.
            Exec("DDDDD2627", "insert into DPurchase (de,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch,TransBranch,EntryPoint,Flag,RecIss,Pieces,Weight,NetWeight,LessWeight) values ('N','2026-05-17',@b,@n,@n,'2627',1,1,'WORNOUT INWARD','D','R',2,12.5,12.25,0.25)", P("@b", "WO" & no), P("@n", no))
            ' As MnuWornOutInWard_Click opens it.
            Dim screen As FrmWornOutInWard = Global.OBVITO.My.MyProject.Forms.FrmWornOutInWard
            OpenAsMenu(f, screen)
            ' From and to are the seeded row's day, so the view covers that single day.
            screen.DtpFrDate.Value = New Date(2026, 5, 17)
            screen.DtpToDate.Value = New Date(2026, 5, 17)
            ' Worn-out inward entries (not the special purchase ones), line by line.
            screen.ChkSpecial.Checked = False
            screen.ChkSummary.Checked = False
            screen.CmdView.PerformClick()

            ' -1 means not found. Because row 0 is the header, found > 0 means a data row matched;
            ' the last match wins.
            Dim found As Integer = -1
            With screen.Msf
                For r As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(r, "VoucherNo") & "") = no Then found = r
                Next
                Assert.True(found > 0, "the inward entry is listed")
                ' Val reads the formatted grid text back as a number, so "12.500" compares equal
                ' to 12.5.
                Assert.Equal(12.5, Val(.Item(found, "GrsWeight") & ""))
                Assert.Equal(12.25, Val(.Item(found, "NetWeight") & ""))
                Assert.Equal(2.0, Val(.Item(found, "Pieces") & ""))
                ' The last row totals the day.
                Assert.Equal("TOTAL", Trim(.Item(.Rows.Count - 1, "Particulars") & ""))
            End With
            screen.Close()
        End Using
    End Sub
    <Fact>
    Public Sub TestingWithoutATestedWeightIsRefusedAndTakesNoNumber()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim no As Long = UniqueCode() Mod 1000000000L
            Dim bill As String = NewMelt(no)
            Dim screen As FrmTesting = OpenTesting(f)
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(TestingNo,0) from BControl") & ""))
            screen.CboMetal.Text = "GOLD"
            screen.TxtMeltingNo.Text = ""
            Raise(screen, "TxtMeltingNo_KeyDown", screen.TxtMeltingNo, New KeyEventArgs(Keys.Enter))
            With screen.MsfMeltNo
                For r As Integer = 1 To .Rows.Count - 1
                    If CStr(.Item(r, "BillNo")) = bill Then .Row = r
                Next
            End With
            Raise(screen, "MsfMeltNo_KeyDown", screen.MsfMeltNo, New KeyEventArgs(Keys.Enter))
            ' The grid has a line but no testing weight.
            screen.Msf.Rows.Count = 2
            ' Only the certificate is filled: the weight columns stay empty.
            screen.Msf.Item(1, 10) = "C" & no
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid Testing Weight", d.Texts)
            ' Counts every Testing row of the bill, deleted or not, so nothing at all may have
            ' been written.
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from Testing where BillNo=@b", P("@b", bill))))
            ' The counter must be unchanged: the refusal comes before a testing number is taken.
            Assert.Equal(before, CInt(Val(Scalar("DDDDD2627", "select isnull(TestingNo,0) from BControl") & "")))
            screen.Close()
        End Using
    End Sub

    ''' <summary>A melted lot of the test's own that has been tested (its assay purity 91.60).</summary>
    Private Shared Function NewTestedMelt(ByVal no As Long) As String
        ' The lot is first melted as NewMelt writes it. It then gets a 'TESTING' row with weight
        ' and net 25.5 g and purity 91.6, which exchanging reads as the lot's assay.
        Dim bill As String = NewMelt(no)
        Exec("DDDDD2627", "insert into Testing (de,billno,Entrypoint,RefNo,RecIssNo,RDate,Weight,NetWeight,Purity,Metal,Branch) values ('N',@b,'TESTING',@n,@n,'2026-04-01',25.5,25.5,91.6,'G',1)", P("@b", bill), P("@n", no))
        Return bill
    End Function

    ''' <summary>The melting report's lines for one melted lot: process, side, weight, amount.</summary>
    Private Shared Function MeltingReportOf(ByVal f As MainForm, ByVal no As Long, ByVal bill As String) As List(Of String)
        Dim report As FrmMeltingReport = Global.OBVITO.My.MyProject.Forms.FrmMeltingReport
        OpenAsMenu(f, report)
        ' The new format is checked, and both the melting number and the melt bill are given
        ' before viewing.
        report.ChkNewFormat.Checked = True
        report.TxtMeltingNo.Text = CStr(no)
        report.TxtMeltRefNo.Text = bill
        report.cmdView.PerformClick()
        Dim lines As New List(Of String)
        With report.Msf
            For r As Integer = 1 To .Rows.Count - 1
                ' Each grid line becomes "process|side|weight|amount" from columns 2, 3, 4 and 10,
                ' trimmed, e.g. "EXCHANGING|R|25.000|..." . Callers match on StartsWith, EndsWith
                ' or the whole line.
                lines.Add(Trim(.Item(r, 2) & "") & "|" & Trim(.Item(r, 3) & "") & "|" & Trim(.Item(r, 4) & "") & "|" & Trim(.Item(r, 10) & ""))
            Next
        End With
        report.Close()
        Return lines
    End Function

    <Fact>
    Public Sub ExchangingSettlesATestedLotAndTheMeltingReportShowsIt()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim no As Long = UniqueCode() Mod 1000000000L
            Dim bill As String = NewTestedMelt(no)
            Dim screen As FrmExchanging = Global.OBVITO.My.MyProject.Forms.FrmExchanging
            OpenAsMenu(f, screen)
            ' Counter before the save, read as in the testing facts.
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(ExchangingNo,0) from BControl") & ""))
            screen.CmbParty.Text = NewSmith(no)
            screen.CboMetal.Text = "GOLD"
            screen.TxtMeltingNo.Text = ""
            Raise(screen, "TxtMeltingNo_KeyDown", screen.TxtMeltingNo, New KeyEventArgs(Keys.Enter))
            With screen.MsfMeltNo
                For r As Integer = 1 To .Rows.Count - 1
                    If CStr(.Item(r, "BillNo")) = bill Then .Row = r
                Next
            End With
            Raise(screen, "MsfMeltNo_KeyDown", screen.MsfMeltNo, New KeyEventArgs(Keys.Enter))
            ' The melted weight shows the lot's 25.5 g with three decimals.
            Assert.Equal("25.500", screen.TxtMeltedWt.Text)
            ' 0.5 g lost, 0.6% commission: 25 g at 91.00 is 22.750 g pure, which comes back as
            ' 30.333 g of 75.00 old metal, worth 181998 at 6000.
            screen.TxtDiff.Text = "0.5"
            ' Each value is followed by its Enter handler, in the order the figures build on one
            ' another: difference, commission, old purity, rate.
            Raise(screen, "TxtDiff_KeyDown", screen.TxtDiff, New KeyEventArgs(Keys.Enter))
            screen.TxtCommPer.Text = "0.6"
            Raise(screen, "TxtCommPer_KeyDown", screen.TxtCommPer, New KeyEventArgs(Keys.Enter))
            screen.TxtOldPurity.Text = "75"
            Raise(screen, "TxtOldPurity_KeyDown", screen.TxtOldPurity, New KeyEventArgs(Keys.Enter))
            screen.TxtRate.Text = "6000"
            Raise(screen, "TxtRate_KeyDown", screen.TxtRate, New KeyEventArgs(Keys.Enter))
            ' The exchanged amount is kept apart from the 181998 value. The report's total receipt
            ' adds the two.
            screen.TxtExchangedAmount.Text = "500"
            screen.cmdSave.PerformClick()
            ' The message carries the new exchanging number, the counter plus one.
            Assert.Contains("Exchanging No : " & (before + 1), d.Texts)

            ' Exchanging writes into the same Testing table under the lot's bill, told apart by
            ' EntryPoint 'EXCHANGING'.
            Dim t As DataTable = Rows("DDDDD2627", "select * from Testing where billno=@b and Entrypoint='EXCHANGING'", P("@b", bill))
            Assert.Equal(1, t.Rows.Count)
            ' Traced: 25 = 25.5 − 0.5; 22.75 = 25 × 91.00 / 100, where 91.00 is the 91.6 assay
            ' less the 0.6 commission; 30.333 = 22.75 × 100 / 75 to three places; 181998 = 30.333
            ' × 6000.
            Assert.Equal(25D, CDec(t.Rows(0)("NetWeight")))
            Assert.Equal(22.75D, CDec(t.Rows(0)("PureWeight")))
            Assert.Equal(30.333D, CDec(t.Rows(0)("ConWeight")))
            Assert.Equal(181998D, CDec(t.Rows(0)("Amount")))
            Assert.Equal(before + 1, CInt(t.Rows(0)("SettRecIssNo")))
            ' The lot is settled and no longer offered.
            Assert.Equal(before + 1, CInt(Scalar("DDDDD2627", "select SettRecIssNo from Melting where BillNo=@b and BType='MT'", P("@b", bill))))

            Dim lines As List(Of String) = MeltingReportOf(f, no, bill)
            ' On the report the exchanging is a receipt of the 25 g net, and its pure line is the
            ' 30.333 g converted weight. The total receipt is 181998 + 500 = 182498.
            Assert.Contains(lines, Function(l) l.StartsWith("EXCHANGING|R|25.000|"))
            Assert.Contains(lines, Function(l) l.StartsWith("EXCHANGING-PURE|R|30.333|"))
            Assert.Contains(lines, Function(l) l.StartsWith("TOTAL RECEIPT|R|30.333|182498"))
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ExchangingIsRefusedWithoutAnExchanger()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim screen As FrmExchanging = Global.OBVITO.My.MyProject.Forms.FrmExchanging
            OpenAsMenu(f, screen)
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(ExchangingNo,0) from BControl") & ""))
            ' A party name that is no account, so the save is refused before the counter moves.
            screen.CmbParty.Text = "NO ACCOUNT"
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid Party", d.Texts)
            Assert.Equal(before, CInt(Val(Scalar("DDDDD2627", "select isnull(ExchangingNo,0) from BControl") & "")))
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Separates old gold of the test's own: 20 g bought in a sales bill, of which one 5 g item
    ''' (sub code given) is kept and the rest left to melt. Returns the separating bill that the
    ''' purchase is marked with.
    ''' </summary>
    Private Shared Function Separate(ByVal f As MainForm, ByVal no As Long, ByVal subCode As Long) As String
        Dim screen As FrmSeperating = Global.OBVITO.My.MyProject.Forms.FrmSeperating
        OpenAsMenu(f, screen)
        ' The branch is the number after the backtick in the branch box, e.g. "MAIN`3" gives 3.
        ' With no backtick InStr returns 0, so Val reads the whole text.
        Dim branch As Integer = CInt(Val(Mid(screen.CboBranchS.Text, InStr(screen.CboBranchS.Text, "`") + 1)))
        ' The purchase is written in the screen's own branch: a 'PU' bill "OG" plus the number, 2
        ' pieces, 20 g, total 100000. The melting report later shows that total on the purchase
        ' line.
        Exec("DDDDD2627", "insert into sales (de,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch,Metal,RecIss,BillType,Pieces,Weight,Total) values ('N','2026-04-01',@b,@n,@n,'2627',@br,'G','R','PU',2,20,100000)", P("@b", "OG" & no), P("@n", no), P("@br", branch))
        screen.CboMetal.Text = "GOLD"
        ' The metal is confirmed with Enter before the grids are marked, as a user picks the metal
        ' first.
        Raise(screen, "CboMetal_KeyDown", screen.CboMetal, New KeyEventArgs(Keys.Enter))
        ' Only the test's own purchase is taken.
        For Each g As C1.Win.C1FlexGrid.C1FlexGrid In {screen.MsfPu, screen.MsfSR, screen.MsfOI}
            ' Every row of all three grids is set, which clears any "Y" on rows of other facts.
            ' Only this purchase is separated. Appending "" turns empty cells into text.
            For r As Integer = 1 To g.Rows.Count - 1
                g.Item(r, "Sele") = If(CStr(g.Item(r, "BillNo") & "") = "OG" & no, "Y", "")
            Next
        Next
        With screen.MsfSeperate
            ' The kept item: 5 g gross, 0 less, 5 g net at 91.60. Its pure weight is 5 × 91.60 /
            ' 100 = 4.580. Column 9 takes the sub code it is kept under and column 10 its amount
            ' of 25000.
            .Item(1, 1) = "OLD RING" : .Item(1, 2) = "5.000" : .Item(1, 3) = "0.000" : .Item(1, 4) = "5.000" : .Item(1, 5) = "91.60"
            .Item(1, 6) = "4.580" : .Item(1, 7) = 1 : .Item(1, 8) = 1 : .Item(1, 9) = subCode : .Item(1, 10) = 25000
        End With
        ' Appending "" to the MelNo turns a null into an empty string, so an unmarked purchase
        ' fails the caller's checks instead of throwing here.
        screen.cmdSave.PerformClick()
        screen.Close()
        ' The purchase is marked melted under the separating bill.
        Return CStr(Scalar("DDDDD2627", "select MelNo from sales where BillNo=@b", P("@b", "OG" & no)) & "")
    End Function

    <Fact>
    Public Sub SeparatingKeepsAnItemAndLeavesTheRestToMelt()
        Using d As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim no As Long = UniqueCode() Mod 1000000000L
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(SeperateNo,0) from BControl") & ""))
            ' The kept item's sub code is the fact's own number.
            Dim bill As String = Separate(f, no, no)
            ' Separating bills start with "SP".
            Assert.StartsWith("SP", bill)
            Assert.Contains("Seperate No : " & (before + 1), d.Texts)
            ' Issued to melting by source, and the kept item back, under the bill.
            Dim t As DataTable = Rows("DDDDD2627", "select BType,RecIss,Weight from Melting where BillNo=@b and EntryPoint='SEPERATING' and Flag='MELT' order by Intlineset", P("@b", bill))
            Assert.Equal(2, t.Rows.Count)
            Assert.Equal("PU", t.Rows(0)("BType")) : Assert.Equal("I", t.Rows(0)("RecIss")) : Assert.Equal(20D, CDec(t.Rows(0)("Weight")))
            Assert.Equal("SEP", t.Rows(1)("BType")) : Assert.Equal("R", t.Rows(1)("RecIss")) : Assert.Equal(5D, CDec(t.Rows(1)("Weight")))
            ' The kept item's pure weight in MeltingTrans is 5 g × 91.60 / 100 = 4.58, found by
            ' its sub code.
            Assert.Equal(4.58D, CDec(Scalar("DDDDD2627", "select PureWeight from MeltingTrans where BillNo=@b and BType='SEP' and SubCode=@s", P("@b", bill), P("@s", no))))
            ' The melting screen offers the 15 g left to melt.
            Dim melting As FrmMelting = Global.OBVITO.My.MyProject.Forms.FrmMelting
            OpenAsMenu(f, melting)
            melting.CboMetal.Text = "GOLD"
            Raise(melting, "CboMetal_KeyDown", melting.CboMetal, New KeyEventArgs(Keys.Enter))
            Dim offered As String = ""
            With melting.MsfSeperating
                For r As Integer = 1 To .Rows.Count - 1
                    ' 15 = 20 g issued − 5 g kept. It is formatted to three places so it compares
                    ' as "15.000".
                    If CStr(.Item(r, "BillNo") & "") = bill Then offered = Format(Val(.Item(r, "Weight") & ""), "0.000")
                    ' Only this bill is marked, so the save below melts nothing of other facts.
                    .Item(r, "Sele") = If(CStr(.Item(r, "BillNo") & "") = bill, "Y", "")
                Next
            End With
            Assert.Equal("15.000", offered)
            ' Melted, the separating is read back by the melting report under the melt.
            melting.cmdSave.PerformClick()
            melting.Close()
            ' The melt's SEP row under the separating bill names the melt in SettBillNo and
            ' SettRecIssNo. Rows(0) throws if the save wrote no such row.
            Dim melt As DataRow = Rows("DDDDD2627", "select SettBillNo,SettRecIssNo from Melting where BillNo=@b and EntryPoint='MELTING' and BType='SEP' and isnull(de,'')<>'Y'", P("@b", bill)).Rows(0)
            Dim lines As List(Of String) = MeltingReportOf(f, CLng(melt("SettRecIssNo")), CStr(melt("SettBillNo")))
            ' The purchase shows as a 20 g issue at its 100000 total, its process ending "(PU)".
            ' The kept item shows as a 5 g receipt worth 25000.
            Assert.Contains(lines, Function(l) l.EndsWith("(PU)|I|20.000|100000"))
            Assert.Contains("SEPERATING|R|5.000|25000", lines)
        End Using
    End Sub

    <Fact>
    Public Sub MeltingTakesTheOldWeightOffTheMeltedWeight()
        Using d As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim no As Long = UniqueCode() Mod 1000000000L
            ' Separate leaves 15 g of this purchase to melt.
            Dim bill As String = Separate(f, no, no)
            Dim melting As FrmMelting = Global.OBVITO.My.MyProject.Forms.FrmMelting
            OpenAsMenu(f, melting)
            melting.CboMetal.Text = "GOLD"
            Raise(melting, "CboMetal_KeyDown", melting.CboMetal, New KeyEventArgs(Keys.Enter))
            With melting.MsfSeperating
                For r As Integer = 1 To .Rows.Count - 1
                    .Item(r, "Sele") = If(CStr(.Item(r, "BillNo") & "") = bill, "Y", "")
                Next
            End With
            ' Of the 15 g left to melt, 1 g is old metal: 14 g is melted.
            melting.TxtOldWeight.Text = "1"
            melting.cmdSave.PerformClick()
            melting.Close()
            ' The melt's own bill is read from the separating row's SettBillNo.
            Dim melt As String = CStr(Scalar("DDDDD2627", "select SettBillNo from Melting where BillNo=@b and EntryPoint='MELTING' and BType='SEP' and isnull(de,'')<>'Y'", P("@b", bill)))
            ' The melted lot (BType 'MT') is 15 − 1 = 14 g, and the old metal (BType 'OLD') is the
            ' 1 g taken off.
            Assert.Equal(14D, CDec(Scalar("DDDDD2627", "select Weight from Melting where BillNo=@m and BType='MT' and isnull(de,'')<>'Y'", P("@m", melt))))
            Assert.Equal(1D, CDec(Scalar("DDDDD2627", "select Weight from Melting where BillNo=@m and BType='OLD' and isnull(de,'')<>'Y'", P("@m", melt))))
        End Using
    End Sub

    <Fact>
    Public Sub MeltingWastageGridOfANewEntryTakesTheSelectionKeys()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim melting As FrmMelting = Global.OBVITO.My.MyProject.Forms.FrmMelting
            OpenAsMenu(f, melting)
            ' A new entry's wastage grid has no Sele column for Space or Ctrl+A to mark.
            melting.MsfWastage.Row = 1
            ' MsfSR_KeyDown is raised with the wastage grid as sender, so the handler meets a grid
            ' that has no Sele column.
            Raise(melting, "MsfSR_KeyDown", melting.MsfWastage, New KeyEventArgs(Keys.Space))
            Raise(melting, "MsfSR_KeyDown", melting.MsfWastage, New KeyEventArgs(Keys.A Or Keys.Control))
            ' The header and the two rows are unchanged, so neither key marked or added anything.
            Assert.Equal("Wastage", CStr(melting.MsfWastage.Item(0, 1)))
            Assert.Equal(2, melting.MsfWastage.Rows.Count)
            melting.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The old item list of the separating screen, opened by a double click on the item column of
    ''' the entry grid (or of the transfer grid): the kept weight it lists for an item whose sub
    ''' code is not its product code.
    ''' </summary>
    Private Shared Function KeptWeightListed(ByVal f As MainForm, ByVal transfer As Boolean) As String
        Dim no As Long = UniqueCode() Mod 1000000000L
        ' The product takes the number and its sub product the number plus one, e.g. 500 and 501,
        ' so the sub code differs from the product code.
        Exec("DDDDDMAIN", "insert into Product (Procode,ProName,Metal,Active) values (@n,@p,'G','Y')", P("@n", no), P("@p", "PR" & no))
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubShName,SubProName,Active) values (@s,@n,@p,@p,'Y')", P("@s", no + 1), P("@n", no), P("@p", "KI" & no))
        ' Separating keeps 5 g under the sub code; its bill is not needed here.
        Separate(f, no, no + 1)
        Dim screen As FrmSeperating = Global.OBVITO.My.MyProject.Forms.FrmSeperating
        OpenAsMenu(f, screen)
        screen.CboMetal.Text = "GOLD"
        ' The entry grid or the transfer grid. Column 1 is the item column the double click acts
        ' on.
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = If(transfer, screen.MsfTransfer, screen.MsfSeperate)
        g.Col = 1
        ' The handler name is built from the grid's name, and the mouse arguments carry a left
        ' button with two clicks.
        Raise(screen, If(transfer, "MsfTransfer", "MsfSeperate") & "_MouseDoubleClick", g, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        ' This default makes an unlisted item fail with a readable value rather than an empty
        ' string.
        Dim shown As String = "not listed"
        With If(transfer, screen.MsfTransferProduct, screen.MsfSaProduct)
            For r As Integer = 1 To .Rows.Count - 1
                ' The weight listed for this sub code, to three places; the last match wins.
                If Val(.Item(r, "SubCode") & "") = no + 1 Then shown = Format(Val(.Item(r, "Weight") & ""), "0.000")
            Next
        End With
        screen.Close()
        Return shown
    End Function

    <Fact>
    Public Sub SeparatingItemListShowsTheKeptWeightOfTheItem()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            ' 5.000 is the weight Separate kept.
            Assert.Equal("5.000", KeptWeightListed(f, False))
        End Using
    End Sub

    <Fact>
    Public Sub SeparatingTransferListShowsTheKeptWeightOfTheItem()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Assert.Equal("5.000", KeptWeightListed(f, True))
        End Using
    End Sub

    <Fact>
    Public Sub SeparatingIsRefusedWithoutAMetal()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim screen As FrmSeperating = Global.OBVITO.My.MyProject.Forms.FrmSeperating
            OpenAsMenu(f, screen)
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(SeperateNo,0) from BControl") & ""))
            ' No metal is chosen, so the save is refused and SeperateNo stays where it was.
            screen.CboMetal.Text = ""
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid Metal", d.Texts)
            Assert.Equal(before, CInt(Val(Scalar("DDDDD2627", "select isnull(SeperateNo,0) from BControl") & "")))
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AssemblingIssuesAKeptItemToTheSmith()
        Using d As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim no As Long = UniqueCode() Mod 1000000000L
            ' Separate keeps 5 g under sub code no, which the old stock should list.
            Dim bill As String = Separate(f, no, no)
            Dim screen As FrmAssembling = Global.OBVITO.My.MyProject.Forms.FrmAssembling
            OpenAsMenu(f, screen)
            screen.CboMetal.Text = "GOLD"
            Raise(screen, "CboMetal_KeyDown", screen.CboMetal, New KeyEventArgs(Keys.Enter))
            screen.CmbParty.Text = NewSmith(no)
            Dim found As Boolean = False
            With screen.MsfOldItem
                For r As Integer = 1 To .Rows.Count - 1
                    ' Only this sub code is issued: all 5 g and one piece.
                    If Val(.Item(r, "SubCode") & "") = no Then
                        Assert.Equal(5D, CDec(Val(.Item(r, "Weight") & "")))
                        .Item(r, "IssueWeight") = "5.000" : .Item(r, "IQty") = 1
                        found = True
                    End If
                Next
            End With
            Assert.True(found, "the kept item is in the old stock")
            screen.cmdSave.PerformClick()
            Assert.Contains(d.Texts, Function(m) m.StartsWith("Assembling No : "))
            ' Issued against the separating bill: the kept item's stock is used up.
            Dim t As DataTable = Rows("DDDDD2627", "select * from MeltingTrans where SubCode=@s and Flag='ASSE'", P("@s", no))
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("I", t.Rows(0)("RecIss"))
            ' The issue keeps the separating bill as its BillNo and the assembling bill, starting
            ' "AS", in SettBillNo. Its CusCode is expected to equal the fact's number.
            Assert.Equal(bill, t.Rows(0)("BillNo"))
            Assert.Equal(CDec(no), CDec(t.Rows(0)("CusCode")))
            Assert.StartsWith("AS", CStr(t.Rows(0)("SettBillNo")))
            ' Receipts minus issues over the SEP rows: 5 g received at separating, 5 g issued
            ' here, leaving 0.
            Assert.Equal(0D, CDec(Scalar("DDDDD2627", "select sum(case when RecIss='R' then Weight else -Weight end) from MeltingTrans where SubCode=@s and BType='SEP' and isnull(de,'')<>'Y'", P("@s", no))))
            ' The assembling is listed for modifying, under the smith.
            Raise(screen, "RadioModify_Click", screen.RadioModify, EventArgs.Empty)
            Dim listed As Boolean = False
            For r As Integer = 1 To screen.MsfShow.Rows.Count - 1
                If CStr(screen.MsfShow.Item(r, "Smith") & "") = "SMITH " & no Then listed = True
            Next
            Assert.True(listed, "the assembling is listed")
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AssemblingIsRefusedForASmithThatIsNotAnAccount()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim screen As FrmAssembling = Global.OBVITO.My.MyProject.Forms.FrmAssembling
            OpenAsMenu(f, screen)
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(AssemblyNo,0) from BControl") & ""))
            screen.CboMetal.Text = "GOLD"
            ' A name that is no account, so the save is refused with this lower-case text and
            ' AssemblyNo stays unchanged.
            screen.CmbParty.Text = "A SMITH"
            screen.cmdSave.PerformClick()
            Assert.Contains("invalid Smith", d.Texts)
            Assert.Equal(before, CInt(Val(Scalar("DDDDD2627", "select isnull(AssemblyNo,0) from BControl") & "")))
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AssemblingTakesAnUntaggedItemIntoTheRowBeingEditedOnce()
        Using d As New Dialogs()
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim no As Long = UniqueCode() Mod 1000000000L
            Exec("DDDDDMAIN", "insert into Product (Procode,ProName,Metal,Active) values (@n,@p,'G','Y')", P("@n", no), P("@p", "PR" & no))
            ' Product and sub product share the number, and the sub product's short name "NT" plus
            ' the number is also the tag.
            Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubShName,SubProName,Active) values (@n,@n,@s,@s,'Y')", P("@n", no), P("@s", "NT" & no))
            Dim screen As FrmAssembling = Global.OBVITO.My.MyProject.Forms.FrmAssembling
            OpenAsMenu(f, screen)
            screen.CboMetal.Text = "GOLD"
            Raise(screen, "CboMetal_KeyDown", screen.CboMetal, New KeyEventArgs(Keys.Enter))
            ' The branch is read from the branch box as Separate reads it, so the stock lands in
            ' the screen's branch.
            Dim branch As Integer = CInt(Val(Mid(screen.CboBranchS.Text, InStr(screen.CboBranchS.Text, "`") + 1)))
            ' Untagged stock under a tag number: found by the second (NonTaged) query only.
            Exec("DDDDD2627", "insert into NonTaged (de,tagid,SubCode,Procode,RDate,RecIss,Pieces,GrsWeight,NetWeight,Branch) values ('N',@t,@n,@n,'2026-04-01','R',2,6.5,6.5,@b)", P("@t", "NT" & no), P("@n", no), P("@b", branch))
            With screen.MsfTaged
                ' Two rows are added so that a row other than the last can take the tag.
                .Rows.Add() : .Rows.Add()
                ' The tag is entered on a row that is not the last.
                .Row = .Rows.Count - 2
                Dim row As Integer = .Row
                ' The same tag is entered twice on the same row. The second time, column 2 already
                ' holds it, as after the first, and it must be neither called a duplicate nor
                ' copied into another row.
                For k As Integer = 1 To 2
                    screen.TxtTagNo.Text = "NT" & no
                    Raise(screen, "TxtTagNo_KeyDown", screen.TxtTagNo, New KeyEventArgs(Keys.Enter))
                    .Item(row, 2) = "NT" & no
                Next
                ' Or evaluates both Contains calls; either message fails the fact.
                Assert.DoesNotContain(d.Texts, Function(m) m.Contains("Already Exist") Or m.Contains("Invalid TagNo"))
                ' Column 3 holds the tag and column 5 the 6.5 g. An empty column 3 on the last row
                ' shows nothing spilled into it.
                Assert.Equal("NT" & no, CStr(.Item(row, 3) & ""))
                Assert.Equal(6.5D, CDec(Val(.Item(row, 5) & "")))
                Assert.Equal("", CStr(.Item(.Rows.Count - 1, 3) & ""))
            End With
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OldItemMasterAddsChangesAndDeletesAnItem()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            ' Unlike the other facts, the number is used unreduced.
            Dim no As Long = UniqueCode()
            ' As MnuOldItem_Click opens it.
            Dim screen As FrmOldItem = Global.OBVITO.My.MyProject.Forms.FrmOldItem
            OpenAsMenu(f, screen)
            screen.TxtShName.Text = "OI" & no
            screen.TxtName.Text = "OLD CHAIN " & no
            ' The metal box text carries its code after a backtick, as the branch box does.
            screen.CboMetal.Text = "GOLD`1"
            screen.TxtPurity.Text = "91.6"
            screen.CmdSave.PerformClick()
            ' The code the master gave the new item, found by its short name.
            Dim code As Integer = CInt(Scalar("DDDDDMAIN", "select OldCode from OldItem where OldShName=@s", P("@s", "OI" & no)))
            Assert.Equal(91.6D, CDec(Scalar("DDDDDMAIN", "select Purity from OldItem where OldCode=@c", P("@c", code))))
            ' Chosen in the list, changed and saved under the same code.
            Dim pick As Action = Sub()
                                     For r As Integer = 1 To screen.Msf.Rows.Count - 1
                                         If Val(screen.Msf.Item(r, "Code") & "") = code Then screen.Msf.Row = r
                                     Next
                                     Raise(screen, "Msf_DoubleClick", screen.Msf, EventArgs.Empty)
                                 End Sub
            pick()
            Assert.Equal("OLD CHAIN " & no, screen.TxtName.Text)
            screen.TxtPurity.Text = "75"
            screen.CmdSave.PerformClick()
            Assert.Equal(75D, CDec(Scalar("DDDDDMAIN", "select Purity from OldItem where OldCode=@c", P("@c", code))))
            ' A single row under the short name shows the change updated the item rather than
            ' adding another.
            Assert.Equal(1, CInt(Scalar("DDDDDMAIN", "select count(*) from OldItem where OldShName=@s", P("@s", "OI" & no))))
            pick()
            screen.CmdDelete.PerformClick()
            Assert.Equal(0, CInt(Scalar("DDDDDMAIN", "select count(*) from OldItem where OldCode=@c", P("@c", code))))
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OldItemMasterIsRefusedWithoutAName()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            Dim screen As FrmOldItem = Global.OBVITO.My.MyProject.Forms.FrmOldItem
            OpenAsMenu(f, screen)
            Dim before As Integer = CInt(Scalar("DDDDDMAIN", "select count(*) from OldItem"))
            ' CmdNew clears the form, so only the purity is filled and the name is empty.
            screen.CmdNew.PerformClick()
            screen.TxtPurity.Text = "91.6"
            screen.CmdSave.PerformClick()
            Assert.Contains("Invalid Name", d.Texts)
            ' The whole OldItem count is unchanged: nothing was written.
            Assert.Equal(before, CInt(Scalar("DDDDDMAIN", "select count(*) from OldItem")))
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub WornOutInwardPostsABranchPurchaseOnTheWorkingDay()
        ' Dialogs is built with DialogResult.No for this posting.
        Using d As New Dialogs(DialogResult.No)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim no As Long = UniqueCode() Mod 1000000000L
            ' E.g. number 123456789 gives 456789 + 2000000 = 2456789. Branch codes run from
            ' 2000000 to 2999999, apart from branch 1 that receives the purchase.
            Dim branch As Integer = CInt(no Mod 1000000L) + 2000000
            ' The working day is the latest CurDate in DateSession for project code 4, and the
            ' posting must land on it.
            Dim day As Date = CDate(Scalar("DDDDD2627", "select max(CurDate) from DateSession where ProjectCode=4"))
            ' Another branch (its books are this server's) sent a purchase here, with no invoice
            ' number; the receiving account is the one its dealer seal names.
            Exec("DDDDDMAIN", "insert into Branch (BranchCode,Branch,compcode,active,ServerName) values (@b,@n,'DDDDD','Y',@s); insert into Customer (CusCode,CusName,Oper_Shname,de) values (@c,@n,@o,'N')",
                 P("@b", branch), P("@n", "ZZ WO " & no), P("@s", conset.server), P("@c", no), P("@o", "BI1-" & branch))
            ' The branch's issue ('I') to branch 1 on the working day: 1 piece of 5 g, bill "WOB"
            ' plus the number, no InvoiceNo.
            Exec("DDDDD2627", "insert into DPurchase (de,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch,TransBranch,EntryPoint,Flag,RecIss,CusCode,AgainstCusCode,Pieces,Weight,NetWeight) values ('N',@d,@bn,@n,@n,'2627',@b,1,'PURCHASE DETAILS','D','I',1,@n,1,5,5)",
                 P("@d", day), P("@bn", "WOB" & no), P("@n", no), P("@b", branch))
            Dim screen As FrmWornOutInWard = Global.OBVITO.My.MyProject.Forms.FrmWornOutInWard
            ' Finally closes the screen and removes the branch and customer even when an assertion
            ' fails.
            Try
                OpenAsMenu(f, screen)
                ' The branch's purchase as the special view lists it (its columns that F3 reads).
                Dim view As New DataTable
                For Each c As String In {"Branch", "DealerSeal", "RefNo", "RecIssNo", "YearControl", "RDate"}
                    ' RDate is typed as Date so the handler reads a date from it; the other
                    ' columns stay Object.
                    view.Columns.Add(c, If(c = "RDate", GetType(Date), GetType(Object)))
                Next
                view.Rows.Add(branch, "BI1-" & branch, no, no, "2627", day)
                ' The view replaces the grid's data, so F3 acts on this one row, which is row 1.
                screen.Msf.DataSource = view
                screen.Msf.Row = 1
                ' The post closes the main window's shared command first, which an earlier screen has set.
                If f.StrSql Is Nothing Then f.StrSql = New SqlCommand("select 1", conset.MainCon)
                ' The working day, picked at ten in the morning; F3 and the password post it.
                screen.DtpTranDate.Value = day.AddHours(10)
                ' The Using keeps the password in force only for the F3 press.
                Using Password("021")
                    Raise(screen, "Msf_KeyDown", screen.Msf, New KeyEventArgs(Keys.F3))
                End Using
                ' On failure, the collected messages are joined into the assertion text.
                Assert.True(d.Texts.Exists(Function(m) m.StartsWith("Receipt No : ")), String.Join("|", d.Texts))
                ' The posting is found by the customer number under 'WORNOUT INWARD'.
                Dim got As DataTable = Rows("DDDDD2627", "select InvoiceNo,RDate,Weight from DPurchase where CusCode=@c and EntryPoint='WORNOUT INWARD'", P("@c", no))
                Assert.Equal(1, got.Rows.Count)
                ' Comparing both as one array shows both values on failure. The invoice is empty
                ' and the date is the working day, without the picker's ten o'clock.
                Assert.Equal({"", day.ToString("yyyy-MM-dd")}, {CStr(got.Rows(0)("InvoiceNo")), CDate(got.Rows(0)("RDate")).ToString("yyyy-MM-dd")})
                Assert.Equal(5D, CDec(got.Rows(0)("Weight")))
                ' The source purchase's BRecdRefno becomes non-zero once it is received.
                Assert.NotEqual(0D, CDec(Scalar("DDDDD2627", "select isnull(BRecdRefno,0) from DPurchase where BillNo=@b", P("@b", "WOB" & no))))
            Finally
                screen.Close()
                ' Removes the main database's branch and customer rows by their codes.
                Exec("DDDDDMAIN", "delete from Branch where BranchCode=@b; delete from Customer where CusCode=@c", P("@b", branch), P("@c", no))
            End Try
        End Using
    End Sub
End Class
