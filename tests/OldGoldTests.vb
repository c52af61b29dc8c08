Imports System.Data.SqlClient
Imports OBVITO

' Old gold and refining screens (testing of melted lots, worn-out inward), opened as their menu
' handlers open them, behind the licence check (StartTests.MainWindow).
Public Class OldGoldTests
    Inherits GoScreens

    ''' <summary>FrmTesting as MnuTesting_Click opens it.</summary>
    Private Shared Function OpenTesting(ByVal f As MainForm) As FrmTesting
        f.Picture1.Visible = False
        f.VISIBLES()
        Dim screen As FrmTesting = Global.OBVITO.My.MyProject.Forms.FrmTesting
        If screen.Visible = False Then screen.Show() Else screen.WindowState = FormWindowState.Normal : screen.BringToFront()
        Return screen
    End Function

    ''' <summary>A melted gold lot of the test's own, not tested yet, as the melting screen saves it.</summary>
    Private Shared Function NewMelt(ByVal no As Long) As String
        Dim bill As String = "MTT" & no
        Exec("DDDDD2627", "insert into Melting (de,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch,Metal,EntryPoint,Flag,BType,Weight,RecIss) values ('N','2026-04-01',@b,@n,@n,'2627',1,'G','MELTING','MT','MT',25.5,'R')", P("@b", bill), P("@n", no))
        Return bill
    End Function

    <Fact>
    Public Sub TestingSavesTheAssayOfAMeltedLot()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim no As Long = UniqueCode() Mod 1000000000L
            Dim bill As String = NewMelt(no)
            Dim screen As FrmTesting = OpenTesting(f)
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(TestingNo,0) from BControl") & ""))
            screen.CboMetal.Text = "GOLD"
            ' The melting number: Enter lists the untested lots, Enter on one takes it.
            screen.TxtMeltingNo.Text = ""
            Raise(screen, "TxtMeltingNo_KeyDown", screen.TxtMeltingNo, New KeyEventArgs(Keys.Enter))
            With screen.MsfMeltNo
                For r As Integer = 1 To .Rows.Count - 1
                    If CStr(.Item(r, "BillNo")) = bill Then .Row = r
                Next
                Assert.Equal(bill, CStr(.Item(.Row, "BillNo")))
            End With
            Raise(screen, "MsfMeltNo_KeyDown", screen.MsfMeltNo, New KeyEventArgs(Keys.Enter))
            Assert.Equal(CStr(no), screen.TxtMeltingNo.Text)
            With screen.Msf
                .Rows.Count = 2
                .Item(1, 2) = 25.5 : .Item(1, 4) = 25.2 : .Item(1, 7) = 23.1 : .Item(1, 9) = 91.67
                .Item(1, 10) = "C" & no : .Item(1, 11) = 150
            End With
            screen.cmdSave.PerformClick()
            Assert.Contains("Saved", d.Texts)

            Dim t As DataTable = Rows("DDDDD2627", "select * from Testing where BillNo=@b and isnull(de,'')<>'Y'", P("@b", bill))
            Assert.Equal(1, t.Rows.Count)
            Dim row As DataRow = t.Rows(0)
            Assert.Equal("TESTING", CStr(row("Entrypoint")))
            Assert.Equal(25.5D, CDec(row("Weight")))
            Assert.Equal(25.2D, CDec(row("NetWeight")))
            Assert.Equal(23.1D, CDec(row("RtPureWt")))
            Assert.Equal("C" & no, CStr(row("CertificateNo")))
            Assert.Equal("G", CStr(row("Metal")))
            Assert.Equal(before + 1, CInt(row("SettRecIssNo")))
            Assert.Equal(before + 1, CInt(Scalar("DDDDD2627", "select TestingNo from BControl")))
            ' The lot is tested now: it is no longer offered for testing.
            screen.TxtMeltingNo.Text = ""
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
            Exec("DDDDD2627", "insert into DPurchase (de,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch,TransBranch,EntryPoint,Flag,RecIss,Pieces,Weight,NetWeight,LessWeight) values ('N','2026-05-17',@b,@n,@n,'2627',1,1,'WORNOUT INWARD','D','R',2,12.5,12.25,0.25)", P("@b", "WO" & no), P("@n", no))
            ' As MnuWornOutInWard_Click opens it.
            f.Picture1.Visible = False
            f.VISIBLES()
            Dim screen As FrmWornOutInWard = Global.OBVITO.My.MyProject.Forms.FrmWornOutInWard
            If screen.Visible = False Then screen.Show() Else screen.WindowState = FormWindowState.Normal : screen.BringToFront()
            screen.DtpFrDate.Value = New Date(2026, 5, 17)
            screen.DtpToDate.Value = New Date(2026, 5, 17)
            ' Worn-out inward entries (not the special purchase ones), line by line.
            screen.ChkSpecial.Checked = False
            screen.ChkSummary.Checked = False
            screen.CmdView.PerformClick()

            Dim found As Integer = -1
            With screen.Msf
                For r As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(r, "VoucherNo") & "") = no Then found = r
                Next
                Assert.True(found > 0, "the inward entry is listed")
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
            screen.Msf.Item(1, 10) = "C" & no
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid Testing Weight", d.Texts)
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from Testing where BillNo=@b", P("@b", bill))))
            Assert.Equal(before, CInt(Val(Scalar("DDDDD2627", "select isnull(TestingNo,0) from BControl") & "")))
            screen.Close()
        End Using
    End Sub
End Class
