' Drives the smith (goldsmith) screens end to end against the databases. Each test builds its own
' rows (a smith, products, settings) through the shared base helpers and opens a screen as its
' menu would. It then fills the controls and grids and fires buttons, or calls the screen's
' private key and mouse handlers by reflection. Finally it reads back the rows written and the
' message texts shown. A Dialogs instance is created before any screen work, since its timer
' answers the blocking message boxes and collects their texts for the asserts. Shared settings a
' test changes (a right, the edit password, an extra metal, a working date) are put back in a
' Finally block.
Imports System.Data.SqlClient
Imports OBVITO

''' <summary>
''' Answers the message boxes a job shows while it runs (they block under Xvfb): a box with a Yes
''' button takes the next reply given (No when none is left), any other box is dismissed. The
''' texts shown are kept for the test to check.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    ''' <summary>
    ''' Every box text seen while the instance lives, in the order shown; tests assert on it with
    ''' Assert.Contains and may Clear it between steps so that only later boxes count.
    ''' </summary>
    Public ReadOnly Texts As New List(Of String)
    ''' <summary>
    ''' Replies for yes/no boxes, used first to last; once the queue is empty, each further yes/no
    ''' box gets No.
    ''' </summary>
    Private ReadOnly Replies As New Queue(Of DialogResult)
    ''' <summary>
    ''' A forms timer ticks on the UI thread and keeps ticking while a modal message box runs its
    ''' own message loop, which is what lets it close boxes that would otherwise hold the test. At
    ''' most one box is handled per tick.
    ''' </summary>
    Private WithEvents Ticker As New Timer With {.Interval = 150}

    ''' <summary>
    ''' Queues the replies in the order given, e.g. New Dialogs(Yes, No) answers the first yes/no
    ''' box Yes and the second No, while New Dialogs() answers every yes/no box No. The timer starts
    ''' at once, so boxes raised right after construction are caught.
    ''' </summary>
    Public Sub New(ByVal ParamArray replies() As DialogResult)
        For Each r As DialogResult In replies
            Me.Replies.Enqueue(r)
        Next
        Ticker.Start()
    End Sub

    ''' <summary>
    ''' Scans the open forms for a visible box of the type named MessageBoxForm, records its text
    ''' and closes it by setting DialogResult, which ends a modal form.
    ''' </summary>
    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible Then
                ' The message is read from the box's private field; when that field is not found
                ' the caption is recorded instead, so a check on message text would then see only
                ' the caption.
                Dim field As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(If(field Is Nothing, f.Text, CStr(field.GetValue(f))))
                Dim yesNo As Boolean = False
                For Each c As Control In f.Controls
                    ' Ampersands are stripped so that a mnemonic label such as &Yes still counts;
                    ' any such button marks the box as one that takes a queued reply.
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = "Yes" Then yesNo = True
                Next
                If yesNo Then
                    f.DialogResult = If(Replies.Count > 0, Replies.Dequeue(), DialogResult.No)
                Else
                    ' A box without a Yes button, such as an OK-only message, is just dismissed,
                    ' so informational messages never use up a queued reply.
                    f.DialogResult = DialogResult.OK
                End If
                ' Stops after one box: closing the form changes Application.OpenForms while it is
                ' being enumerated, and a second box simply waits for the next tick.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stops and releases the timer; any box shown after the Using block ends is no longer
    ''' answered.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        Ticker.Dispose()
    End Sub
End Class

''' <summary>
''' What the smith and old-gold tests share: the rows a test owns and calling a screen's own
''' handlers.
''' </summary>
Public MustInherit Class SmithAndOldGoldBase

    ''' <summary>Calls a screen's own (private) handler as its event would.</summary>
    Protected Shared Sub Raise(ByVal screen As Object, ByVal handler As String, ByVal sender As Object, ByVal e As EventArgs)
        ' Finds the handler by name among public and non-public instance methods and invokes it
        ' with the sender and event args its event would pass. A name that is not found gives
        ' Nothing and the Invoke call then throws; an exception raised inside the handler arrives
        ' wrapped in a TargetInvocationException.
        screen.GetType.GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(screen, New Object() {sender, e})
    End Sub

    ''' <summary>A number no other test run has used, for codes the test owns.</summary>
    Protected Shared Function UniqueCode() As Long
        ' The 2 ms pause puts two calls in a row on different milliseconds, so back-to-back codes,
        ' such as the journal test's two smiths, differ.
        Threading.Thread.Sleep(2)
        ' Integer division by 10000 turns ticks into milliseconds, and Mod binds tighter than +,
        ' so the result is 100000000 plus the milliseconds modulo 800000000. That always lies
        ' between 100000000 and 899999999: nine digits, and below Integer's maximum for the CInt
        ' the ornament receipt applies.
        Return 100000000L + (DateTime.UtcNow.Ticks \ 10000L) Mod 800000000L
    End Function

    ''' <summary>
    ''' The workstation's cash counter by the name the screens list it under (the seeded row
    ''' carries only CashCounterName).
    ''' </summary>
    Protected Shared Sub CashCounterNamed()
        ' The node is the last four characters of the trimmed SKID environment variable. Only rows
        ' whose CashCounter is null or empty are changed, so calling this from every test has no
        ' further effect after the first.
        Exec("DDDDDMAIN", "update CashCounter set CashCounter=CashCounterName where node_id=@n and isnull(CashCounter,'')=''", P("@n", Right(Trim(Environ("SKID")), 4)))
    End Sub

    ''' <summary>
    ''' The first user's add/edit/delete/view counts on a menu item (the seeded rights carry none,
    ''' and the count-gated screens refuse to save without them).
    ''' </summary>
    Protected Shared Sub AllowCounts(ByVal menu As String, ByVal count As Integer)
        ' All four counts take the same value on the menu's row for operator 1. Passing 0 is how a
        ' test takes the right away, and it must be set back to 1 afterwards or later saves are
        ' refused.
        Exec("DDDDDMAIN", "update SecurityMast set AddCnt=@c,EditCnt=@c,DeleteCnt=@c,ViewCnt=@c where Oper_Code=1 and controlcode=@m", P("@c", count), P("@m", menu))
    End Sub

    ''' <summary>A smith (account) of the test's own, as the party box lists it: "Name`Code".</summary>
    Protected Shared Function NewSmith(ByVal code As Long) As String
        ' The row is marked de='N' and put in the SMITH category; its name is SMITH followed by
        ' the code.
        Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,de,Category) values (@c,@n,'N','SMITH')", P("@c", code), P("@n", "SMITH " & code))
        ' Returns the party box's Name`Code form, e.g. code 123456789 gives SMITH
        ' 123456789`123456789; a name typed without the `Code part is what the not-an-account test
        ' uses.
        Return "SMITH " & code & "`" & code
    End Function

    ''' <summary>A smith of the test's own with the gold account head the smith screens list.</summary>
    Protected Shared Function NewGoldSmith(ByVal code As Long) As String
        ' The gold account head goes into the other database first, keyed by the same code with
        ' metal G and purity 100; then the customer row is made and its party text returned.
        Exec("DDDDD2627", "insert into AcHeadMaster (cuscode,de,Metals,purity) values (@c,'N','G',100)", P("@c", code))
        Return NewSmith(code)
    End Function

    ''' <summary>
    ''' The transfer account that the conversion and journal post against (ParamControl
    ''' DTRANSFERACCODE), made once.
    ''' </summary>
    Protected Shared Function TransferAccount() As Long
        ' Inserts the setting only when it is absent, so repeated calls never duplicate the row or
        ' overwrite a value already there.
        Exec("DDDDDMAIN", "if not exists (select * from PARAMCONTROL where ParamCode='DTRANSFERACCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('DTRANSFERACCODE',999000001)")
        ' Returns the stored value, which differs from the inserted one when the setting already
        ' existed; tests compare against this return value rather than the constant.
        Return CLng(Scalar("DDDDDMAIN", "select ParamLong from PARAMCONTROL where ParamCode='DTRANSFERACCODE'"))
    End Function

    ''' <summary>The smith's rows of one entry screen, in the order they were written.</summary>
    Protected Shared Function SmithRows(ByVal entryPoint As String, ByVal code As Long) As DataTable
        ' Matches the smith on either CusCode or AgainstCusCode, so both sides of a two-sided
        ' entry come back. Rows with de='Y' are left out, and a null de counts as not deleted.
        Return Rows("DDDDD2627", "select * from DPurchase where EntryPoint=@e and (CusCode=@c or AgainstCusCode=@c) and isnull(de,'')<>'Y' order by Rno", P("@e", entryPoint), P("@c", code))
    End Function
End Class

' Smith (goldsmith) issue and receipt screens, opened as their menu handlers open them, behind the
' licence check (StartTests.MainWindow).
Public Class SmithTests
    Inherits SmithAndOldGoldBase

    ''' <summary>FrmSmithReceipt as MnuSmithReceipt_Click opens it, with the user's rights.</summary>
    Private Shared Function OpenSmithReceipt(ByVal f As MainForm) As FrmSmithReceipt
        ' My.Forms hands out the form's default instance and creates a new one once the last was
        ' closed, so each test starts on a fresh screen after the previous Close.
        Dim screen As FrmSmithReceipt = Global.OBVITO.My.MyProject.Forms.FrmSmithReceipt
        OpenAsMenu(f, screen)
        ' The four rights are copied from the user's rights on the menu item after the screen is
        ' opened; the user code is read from the main window's label.
        screen.AddCnt = Val(conset.SKAllowCnt("MnuSmithReceipt", Val(f.lblUserCode.Text), "AddCnt"))
        screen.EditCnt = Val(conset.SKAllowCnt("MnuSmithReceipt", Val(f.lblUserCode.Text), "EditCnt"))
        screen.DeleteCnt = Val(conset.SKAllowCnt("MnuSmithReceipt", Val(f.lblUserCode.Text), "DeleteCnt"))
        screen.ViewCnt = Val(conset.SKAllowCnt("MnuSmithReceipt", Val(f.lblUserCode.Text), "ViewCnt"))
        Return screen
    End Function

    ''' <summary>
    ''' The smith's closing for the year as the smith ledger (MnuSmithLedger) and the smith balance
    ''' (MnuSmithSummary) show it: the ledger's CLOSING line, and the balance's line of the smith.
    ''' </summary>
    Private Shared Sub AssertSmithClosing(ByVal f As MainForm, ByVal code As Long, ByVal amount As Double, ByVal weight As Double)
        ' Opens the ledger for the smith and reads the last grid row: column 2 must read CLOSING,
        ' column 6 the amount to two places and column 7 the weight to three.
        Dim ledger As FrmSmithLedger = Global.OBVITO.My.MyProject.Forms.FrmSmithLedger
        OpenAsMenu(f, ledger)
        ledger.CmbParty.Text = "SMITH " & code & "`" & code
        ' Both reports cover the same fixed one-year span as the other ledger tests, so the
        ' closing includes every row the test wrote.
        ledger.DtpFrDate.Value = New Date(2026, 4, 1) : ledger.DtpToDate.Value = New Date(2027, 3, 31)
        ledger.CmdView.PerformClick()
        With ledger.Msf
            ' The three cells are joined into one string so that a mismatch shows all of them at
            ' once, e.g. CLOSING|0.00|9.160.
            Assert.Equal("CLOSING|" & Format(amount, "0.00") & "|" & Format(weight, "0.000"), .Item(.Rows.Count - 1, 2) & "|" & .Item(.Rows.Count - 1, 6) & "|" & .Item(.Rows.Count - 1, 7))
        End With
        ledger.Close()
        Dim balance As FrmSmithBalance = Global.OBVITO.My.MyProject.Forms.FrmSmithBalance
        OpenAsMenu(f, balance)
        balance.CmbLedger.Text = "SMITH " & code & "`" & code
        balance.DtpFrDate.Value = New Date(2026, 4, 1) : balance.DtpToDate.Value = New Date(2027, 3, 31)
        balance.CmdSpecial.PerformClick()
        ' Stays "not listed" when no row carries the smith's code, so a missing smith fails with
        ' that text rather than with a wrong figure.
        Dim shown As String = "not listed"
        With balance.Msf
            For r As Integer = 1 To .Rows.Count - 1
                ' An empty cell becomes 0 through Val of the cell joined with an empty string; if
                ' the smith were listed twice, the last row would decide.
                If Val(.Item(r, "CusCode") & "") = code Then shown = Format(Val(.Item(r, "Clo_Amt") & ""), "0.00") & "|" & Format(Val(.Item(r, "Clo_PureWt") & ""), "0.000")
            Next
        End With
        Assert.Equal(Format(amount, "0.00") & "|" & Format(weight, "0.000"), shown)
        balance.Close()
    End Sub

    ''' <summary>
    ''' Saves a one-line receipt from a new gold smith and checks both rows written, the shared
    ''' bill, the issue counter and the smith's closing; the single Yes answers the first yes/no
    ''' box.
    ''' </summary>
    <Fact>
    Public Sub SmithReceiptSavesTheItemsReceivedFromTheSmith()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            AllowCounts("MnuSmithReceipt", 1)
            Dim screen As FrmSmithReceipt = OpenSmithReceipt(f)
            Dim code As Long = UniqueCode()
            ' code is below 1,000,000,000, so Mod 100000000 keeps its last eight digits, e.g.
            ' 123456789 gives 23456789. The rows are found again by this sub-product code together
            ' with the remark.
            Dim subCode As Long = code Mod 100000000L
            ' The issue counter before saving; the receipt must take the next number and leave the
            ' counter on it.
            Dim before As Integer = CInt(Scalar("DDDDD2627", "select isnull(SuspIssNo,0) from BControl"))
            screen.CmbParty.Text = NewGoldSmith(code)
            screen.TxtRemarks.Text = "T" & code
            With screen.Msf
                ' A header and one line. The 10.5 in column 3 and the 10 in column 5 come back as
                ' Weight and NetWeight; the 9.16 in column 11 is 10 × 91.6 %, and column 16 holds
                ' the sub-product code.
                .Rows.Count = 2
                .Item(1, 2) = 3 : .Item(1, 3) = 10.5 : .Item(1, 4) = 0.5 : .Item(1, 5) = 10
                .Item(1, 8) = 91.6 : .Item(1, 11) = 9.16 : .Item(1, 16) = subCode
            End With
            screen.cmdSave.PerformClick()

            ' Ordering by Flag puts D before P, so row 0 is the smith's side and row 1 the
            ' purchase side.
            Dim t As DataTable = Rows("DDDDD2627", "select * from DPurchase where EntryPoint='SMITH RECEIPT' and SubCode=@s and Remarks=@r order by Flag", P("@s", subCode), P("@r", "T" & code))
            Assert.Equal(2, t.Rows.Count)
            ' The smith's side: received from the smith into stock ...
            Dim smith As DataRow = t.Rows(0)
            Assert.Equal("D", smith("Flag"))
            Assert.Equal("R", smith("RecIss"))
            Assert.Equal(CDec(code), CDec(smith("CusCode")))
            Assert.Equal(10.5D, CDec(smith("Weight")))
            Assert.Equal(10D, CDec(smith("NetWeight")))
            Assert.Equal("MF", smith("TranType"))
            ' ... and the purchase side issued against the smith, under the same bill.
            Dim purchase As DataRow = t.Rows(1)
            Assert.Equal("P", purchase("Flag"))
            Assert.Equal("I", purchase("RecIss"))
            Assert.Equal(CDec(code), CDec(purchase("AgainstCusCode")))
            Assert.Equal(smith("BillNo"), purchase("BillNo"))
            ' Both the row's RecIssNo and the counter in BControl show before + 1, e.g. 41 becomes
            ' 42.
            Assert.Equal(before + 1, CInt(smith("RecIssNo")))
            Assert.Equal(before + 1, CInt(Scalar("DDDDD2627", "select SuspIssNo from BControl")))
            screen.Close()
            ' Received at no rate, the pure weight stands to the smith's credit.
            AssertSmithClosing(f, code, 0, 9.16)
        End Using
    End Sub
    ''' <summary>
    ''' The line's sub-product belongs to a category whose purchase account is 999000005, so the
    ''' posted detail line must carry that account both as CRDRCode and as AgainstCusCode.
    ''' </summary>
    <Fact>
    Public Sub SmithReceiptPostsItsDetailLinesAgainstThePurchaseAccount()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            AllowCounts("MnuSmithReceipt", 1)
            Dim code As Long = UniqueCode()
            ' code is already below 1,000,000,000, so no equals code; it serves as category
            ' suffix, product code and sub-product code at once.
            Dim no As Long = code Mod 1000000000L
            Exec("DDDDDMAIN", "insert into Category (Categorycode,Category,CategoryName,PurchaseCode,Active) values (@c,@c,@c,999000005,'Y')", P("@c", "C" & no))
            Exec("DDDDDMAIN", "insert into Product (Procode,ProName,Metal,Active,Category) values (@n,@p,'G','Y',@c)", P("@n", no), P("@p", "PC" & no), P("@c", "C" & no))
            Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubShName,SubProName,Active) values (@n,@n,@s,@s,'Y')", P("@n", no), P("@s", "CS" & no))
            Dim screen As FrmSmithReceipt = OpenSmithReceipt(f)
            screen.CmbParty.Text = NewGoldSmith(code)
            screen.TxtRemarks.Text = "T" & code
            With screen.Msf
                .Rows.Count = 2
                .Item(1, 2) = 1 : .Item(1, 3) = 4.25 : .Item(1, 5) = 4.25 : .Item(1, 8) = 91.6 : .Item(1, 11) = 3.893 : .Item(1, 16) = no
            End With
            With screen.MsfDetails
                .Rows.Count = 2
                .Item(1, 1) = 1 : .Item(1, 3) = 4.25 : .Item(1, 4) = 1 : .Item(1, 5) = 4.25
            End With
            screen.cmdSave.PerformClick()
            Dim t As DataTable = Rows("DDDDD2627", "select CRDRCode,AgainstCusCode from SusTrans where Remarks=@r and EntryPoint='SMITH RECEIPT'", P("@r", "T" & code))
            ' Only the first row is read, and both codes are joined so that one message shows each
            ' value.
            Assert.Equal("999000005|999000005", CLng(t.Rows(0)("CRDRCode")) & "|" & CLng(t.Rows(0)("AgainstCusCode")))
            screen.Close()
        End Using
    End Sub
    ''' <summary>
    ''' The return mirrors the receipt: the smith's side is an issue, the purchase side a receipt,
    ''' numbered from SuspRetNo. Rows are read under the entry point string SMITH RETUEN, as the
    ''' return screen writes it.
    ''' </summary>
    <Fact>
    Public Sub SmithReturnSavesTheItemsReturnedToTheSmith()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            ' As MnuSmithReturn_Click opens it.
            Dim screen As FrmSmithReturn = Global.OBVITO.My.MyProject.Forms.FrmSmithReturn
            OpenAsMenu(f, screen)
            Dim code As Long = UniqueCode()
            Dim subCode As Long = code Mod 100000000L
            ' Val of the value joined to an empty string gives 0 for a null counter before CInt
            ' runs.
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(SuspRetNo,0) from BControl") & ""))
            screen.CmbParty.Text = NewSmith(code)
            screen.TxtRemarks.Text = "R" & code
            With screen.Msf
                .Rows.Count = 2
                .Item(1, 2) = 1 : .Item(1, 3) = 4.25 : .Item(1, 5) = 4.25 : .Item(1, 8) = 91.6 : .Item(1, 11) = 3.893 : .Item(1, 16) = subCode
            End With
            screen.cmdSave.PerformClick()

            Dim t As DataTable = Rows("DDDDD2627", "select * from DPurchase where EntryPoint='SMITH RETUEN' and SubCode=@s and Remarks=@r order by Flag", P("@s", subCode), P("@r", "R" & code))
            Assert.Equal(2, t.Rows.Count)
            ' Issued back to the smith, and received on the purchase side, under one bill.
            Assert.Equal("D", t.Rows(0)("Flag"))
            Assert.Equal("I", t.Rows(0)("RecIss"))
            Assert.Equal(CDec(code), CDec(t.Rows(0)("CusCode")))
            Assert.Equal(4.25D, CDec(t.Rows(0)("Weight")))
            Assert.Equal("P", t.Rows(1)("Flag"))
            Assert.Equal("R", t.Rows(1)("RecIss"))
            Assert.Equal(t.Rows(0)("BillNo"), t.Rows(1)("BillNo"))
            Assert.Equal(before + 1, CInt(t.Rows(0)("RecIssNo")))
            screen.Close()
        End Using
    End Sub
    <Fact>
    Public Sub SmithReturnTakesADeletedDetailLineOutOfTheItemsMakingCharge()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            Dim screen As FrmSmithReturn = Global.OBVITO.My.MyProject.Forms.FrmSmithReturn
            OpenAsMenu(f, screen)
            screen.Msf.Rows.Count = 2 : screen.Msf.Item(1, 21) = 1 : screen.Msf.Row = 1
            With screen.MsfDetails
                .Rows.Count = 3
                For r As Integer = 1 To 2
                    .Item(r, 1) = 1 : .Item(r, 3) = 5 : .Item(r, 5) = 5 : .Item(r, 9) = 10
                Next
                ' Making charge at 10 a gram on each 5 g line.
                .Row = 1 : .Col = 6
                ' Enter on column 6 of detail row 1 totals both detail rows into the line's making
                ' charge: 2 × 5 g × 10 = 100.00.
                Raise(screen, "MsfDetails_KeyDown", screen.MsfDetails, New KeyEventArgs(Keys.Enter))
                Assert.Equal("100.00", CStr(screen.Msf.Item(1, 12)))
                .Row = 2
                ' Deleting detail row 2 recomputes from the one row left: 5 g × 10 = 50.00.
                Raise(screen, "MsfDetails_KeyDown", screen.MsfDetails, New KeyEventArgs(Keys.Delete))
                Assert.Equal("50.00", CStr(screen.Msf.Item(1, 12)))
            End With
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' With the add count at 0 the save must show the refusal, write no DPurchase rows for the
    ''' remark and leave the issue counter as it was.
    ''' </summary>
    <Fact>
    Public Sub SmithReceiptIsRefusedWithoutTheRightToAdd()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            AllowCounts("MnuSmithReceipt", 0)
            Try
                Dim screen As FrmSmithReceipt = OpenSmithReceipt(f)
                Dim code As Long = UniqueCode()
                Dim before As Integer = CInt(Scalar("DDDDD2627", "select isnull(SuspIssNo,0) from BControl"))
                screen.CmbParty.Text = NewSmith(code)
                screen.TxtRemarks.Text = "T" & code
                With screen.Msf
                    .Rows.Count = 2
                    .Item(1, 3) = 10.5 : .Item(1, 5) = 10 : .Item(1, 16) = code Mod 100000000L
                End With
                screen.cmdSave.PerformClick()
                Assert.Contains("You Are Not Authorised for Add", d.Texts)
                Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from DPurchase where Remarks=@r", P("@r", "T" & code))))
                Assert.Equal(before, CInt(Scalar("DDDDD2627", "select isnull(SuspIssNo,0) from BControl")))
                screen.Close()
            Finally
                ' Restores the right even when an assert fails, since the receipt tests that
                ' follow need an add count of 1.
                AllowCounts("MnuSmithReceipt", 1)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' No replies are queued, so any yes/no box here gets No. The screen is opened before the edit
    ''' password setting changes, so the double-click check must read the current setting rather
    ''' than the one present when the screen opened.
    ''' </summary>
    <Fact>
    Public Sub SmithReceiptOpensTheMethodColumnToTheEditPasswordSetting()
        Using d As New Dialogs()
            Dim f As MainForm = StartTests.MainWindow()
            ' The setting's current text, put back in the Finally block whatever happens.
            Dim old As String = CStr(Scalar("DDDDDMAIN", "select ParamText from PARAMCONTROL where ParamCode='EDITPASSWORD'"))
            Dim screen As FrmSmithReceipt = OpenSmithReceipt(f)
            Try
                Exec("DDDDDMAIN", "update PARAMCONTROL set ParamText='NEWEDIT' where ParamCode='EDITPASSWORD'")
                With screen.MsfDetails
                    .Rows.Count = 2 : .Row = 1 : .Col = 6
                End With
                ' The old word is refused once the setting has changed ...
                Using Password(old)
                    ' A two-click left-button event on row 1, column 6 of the detail grid, with
                    ' the old password supplied through Password while it runs.
                    Raise(screen, "MsfDetails_MouseDoubleClick", screen.MsfDetails, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                End Using
                Assert.Contains("Invalid Password", d.Texts)
                Assert.False(screen.MsfDetails.Cols(6).AllowEditing)
                ' ... and the new one opens the column.
                Using Password("newedit")
                    Raise(screen, "MsfDetails_MouseDoubleClick", screen.MsfDetails, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                End Using
                Assert.True(screen.MsfDetails.Cols(6).AllowEditing)
            Finally
                ' Restored through a parameter, so the old text goes back unchanged.
                Exec("DDDDDMAIN", "update PARAMCONTROL set ParamText=@p where ParamCode='EDITPASSWORD'", P("@p", old))
                screen.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SmithReceiptAddsTheWastagePercentToTheFixedWastageInGrams()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim screen As FrmSmithReceipt = OpenSmithReceipt(f)
            With screen.Msf
                .Rows.Count = 2 : .Row = 1
                .Item(1, 2) = 1 : .Item(1, 5) = "1.000" : .Item(1, 21) = 1
            End With
            ' One piece of 1.000 g: a fixed wastage of 0.004 g plus 10 % of the weight.
            With screen.MsfDetails
                .Rows.Count = 2 : .Row = 1 : .Col = .Cols.Count - 1
                .Item(1, 1) = 1 : .Item(1, 3) = "1.000" : .Item(1, 4) = 1 : .Item(1, 5) = "1.000"
                .Item(1, 7) = "10" : .Item(1, 8) = "0.004"
            End With
            ' Enter in the last detail column works the wastage out: 1.000 g × 10 % = 0.100, plus
            ' the fixed 0.004 g = 0.104, shown in detail column 13 and carried to the line's
            ' column 6.
            Raise(screen, "MsfDetails_KeyDown", screen.MsfDetails, New KeyEventArgs(Keys.Enter))
            Assert.Equal("0.104", CStr(screen.MsfDetails.Item(1, 13)))
            Assert.Equal("0.104", CStr(screen.Msf.Item(1, 6)))
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Checks that the detail row Enter adds is tied to the chosen line and not to the last line
    ''' made.
    ''' </summary>
    <Fact>
    Public Sub SmithReceiptLinksANewDetailRowToTheChosenLine()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim screen As FrmSmithReceipt = OpenSmithReceipt(f)
            ' Two lines (F3 twice), then the first chosen again: 2 pieces, 2.000 g.
            Raise(screen, "Msf_KeyDown", screen.Msf, New KeyEventArgs(Keys.F3))
            Raise(screen, "Msf_KeyDown", screen.Msf, New KeyEventArgs(Keys.F3))
            With screen.Msf
                .Row = 1
                .Item(1, 2) = 2 : .Item(1, 5) = "2.000"
            End With
            ' Its detail row holds one piece of 1.000 g, so Enter adds another detail row to it.
            With screen.MsfDetails
                .Row = 1 : .Col = .Cols.Count - 1
                .Item(1, 3) = "1.000" : .Item(1, 4) = 1 : .Item(1, 5) = "1.000"
            End With
            ' The line holds 2 pieces and 2.000 g, while its detail row covers only 1 piece of
            ' 1.000 g, so Enter appends a row for the rest.
            Raise(screen, "MsfDetails_KeyDown", screen.MsfDetails, New KeyEventArgs(Keys.Enter))
            With screen.MsfDetails
                Assert.Equal(4, .Rows.Count)
                Assert.Equal(Val(screen.Msf.Item(1, 21) & ""), Val(.Item(3, 1) & ""))
            End With
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A name typed without choosing it from the list leaves the party without a code; the save
    ''' must show Invalid Party Name and write nothing under the remark.
    ''' </summary>
    <Fact>
    Public Sub SmithReturnIsRefusedForAPartyThatIsNotAnAccount()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim screen As FrmSmithReturn = Global.OBVITO.My.MyProject.Forms.FrmSmithReturn
            OpenAsMenu(f, screen)
            Dim code As Long = UniqueCode()
            ' A name typed without choosing an account from the list carries no code.
            screen.CmbParty.Text = "SMITH " & code
            screen.TxtRemarks.Text = "R" & code
            With screen.Msf
                .Rows.Count = 2
                .Item(1, 3) = 4.25 : .Item(1, 5) = 4.25 : .Item(1, 16) = code Mod 100000000L
            End With
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid Party Name", d.Texts)
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from DPurchase where Remarks=@r", P("@r", "R" & code))))
            screen.Close()
        End Using
    End Sub
    ''' <summary>
    ''' The same check as the receipt's purchase-account test, with a category of its own whose
    ''' purchase account is 999000004 and the return's entry point.
    ''' </summary>
    <Fact>
    Public Sub SmithReturnPostsItsDetailLinesAgainstThePurchaseAccount()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim code As Long = UniqueCode()
            Dim no As Long = code Mod 1000000000L
            Exec("DDDDDMAIN", "insert into Category (Categorycode,Category,CategoryName,PurchaseCode,Active) values (@c,@c,@c,999000004,'Y')", P("@c", "R" & no))
            Exec("DDDDDMAIN", "insert into Product (Procode,ProName,Metal,Active,Category) values (@n,@p,'G','Y',@c)", P("@n", no), P("@p", "PR" & no), P("@c", "R" & no))
            Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubShName,SubProName,Active) values (@n,@n,@s,@s,'Y')", P("@n", no), P("@s", "RS" & no))
            Dim screen As FrmSmithReturn = Global.OBVITO.My.MyProject.Forms.FrmSmithReturn
            OpenAsMenu(f, screen)
            screen.CmbParty.Text = NewSmith(code)
            screen.TxtRemarks.Text = "R" & code
            With screen.Msf
                .Rows.Count = 2
                .Item(1, 2) = 1 : .Item(1, 3) = 4.25 : .Item(1, 5) = 4.25 : .Item(1, 8) = 91.6 : .Item(1, 11) = 3.893 : .Item(1, 16) = no
            End With
            With screen.MsfDetails
                .Rows.Count = 2
                .Item(1, 1) = 1 : .Item(1, 3) = 4.25 : .Item(1, 4) = 1 : .Item(1, 5) = 4.25
            End With
            screen.cmdSave.PerformClick()
            Dim t As DataTable = Rows("DDDDD2627", "select CRDRCode,AgainstCusCode from SusTrans where Remarks=@r and EntryPoint='SMITH RETUEN'", P("@r", "R" & code))
            Assert.Equal("999000004|999000004", CLng(t.Rows(0)("CRDRCode")) & "|" & CLng(t.Rows(0)("AgainstCusCode")))
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Puts 5000 on a cash line without an account in the receipt against balance; the save must
    ''' report the line and the mismatch and write nothing for the smith.
    ''' </summary>
    <Fact>
    Public Sub SmithReceiptAgainstBalanceRefusesACashLineWithoutAnAccount()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            ' As MnuSmithReceiptBalanceReceipt_Click opens it.
            Dim screen As FrmSmithReceiptBalance = Global.OBVITO.My.MyProject.Forms.FrmSmithReceiptBalance
            OpenAsMenu(f, screen)
            Dim code As Long = UniqueCode()
            screen.CmbParty.Text = NewSmith(code)
            With screen.MsfAmount
                .Rows.Count = 2
                .Item(1, 2) = 5000   ' an amount, but no account in column 5
            End With
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid A/c at Line 1", d.Texts)
            Assert.Contains("Not Tally", d.Texts)
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from DPurchase where CusCode=@c", P("@c", code))))
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The transfer and the journal account settings are both made sure of before the screen opens.
    ''' </summary>
    <Fact>
    Public Sub SmithReceiptAgainstBalanceConvertsThePureWeightToCashToTheMilligram()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            TransferAccount()
            Exec("DDDDDMAIN", "if not exists (select * from PARAMCONTROL where ParamCode='JOURNALACCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('JOURNALACCODE',999000003)")
            Dim screen As FrmSmithReceiptBalance = Global.OBVITO.My.MyProject.Forms.FrmSmithReceiptBalance
            OpenAsMenu(f, screen)
            Dim code As Long = UniqueCode()
            screen.CboMetal.Text = "GOLD"
            screen.CmbParty.Text = NewGoldSmith(code)
            screen.CboConvertType.Text = "Weight To Cash"
            screen.TxtRate.Text = "6000"
            With screen.MsfSeperate
                .Rows.Count = 2
                ' An old-metal line of 1.347 g at 91.60 purity with 1.234 pure: 1.347 × 0.916 =
                ' 1.233852, which is 1.234 to three places, and the saved pure weight must be
                ' exactly that.
                .Item(1, 1) = "OLD" : .Item(1, 2) = "1.347" : .Item(1, 3) = "91.60" : .Item(1, 4) = "1.234" : .Item(1, 5) = 1
            End With
            screen.cmdSave.PerformClick()
            ' The smith's weight-to-cash line carries the pure weight as entered, to three places.
            Dim t As DataTable = Rows("DDDDD2627", "select PureWeight from DPurchase where EntryPoint='SMITH RECEIPT BALANCE' and CusCode=@c and ConvertString='WR' and PureWeight<>0 and isnull(de,'')<>'Y'", P("@c", code))
            ' Exactly one non-zero weight-to-cash row (ConvertString WR) may exist for the smith,
            ' and it must hold 1.234.
            Assert.Equal({1.234D}, t.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("PureWeight"))).ToArray())
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Moves 5.250 g from the transfer party to a new smith through the journal and checks both
    ''' rows, the shared journal number, the message and both closings.
    ''' </summary>
    <Fact>
    Public Sub SmithJournalMovesWeightFromOneSmithToAnother()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            TransferAccount()
            Dim screen As FrmSmithJournal = Global.OBVITO.My.MyProject.Forms.FrmSmithJournal
            OpenAsMenu(f, screen)
            Dim code As Long = UniqueCode()
            ' The second call follows UniqueCode's pause, so other always differs from code.
            Dim other As Long = UniqueCode()
            NewGoldSmith(other)
            screen.CboConvertType.Text = "RECEIPT"
            screen.CboMetal.Text = "GOLD"
            screen.CmbParty.Text = NewGoldSmith(code)
            ' Enter on the party box runs the screen's own party handling before the weight is
            ' typed.
            Raise(screen, "CmbParty_KeyDown", screen.CmbParty, New KeyEventArgs(Keys.Enter))
            screen.TxtCurWeight.Text = "5.250"
            screen.CmbTransferParty.Text = "SMITH " & other & "`" & other
            screen.Button1.PerformClick()

            Dim t As DataTable = SmithRows("SMITH JOURNAL", code)
            ' The failure message lists every box text shown, so a refusal explains a wrong row
            ' count.
            Assert.True(t.Rows.Count = 2, t.Rows.Count & " rows; the boxes shown: " & String.Join(" | ", d.Texts))
            ' The smith receives the weight, the transfer party gives it, under one journal number.
            Assert.Equal(CDec(code), CDec(t.Rows(0)("CusCode")))
            Assert.Equal("R", t.Rows(0)("RecIss"))
            Assert.Equal(5.25D, CDec(t.Rows(0)("PureWeight")))
            Assert.Equal("WC", t.Rows(0)("ConvertString"))
            Assert.Equal(CDec(other), CDec(t.Rows(1)("CusCode")))
            Assert.Equal("I", t.Rows(1)("RecIss"))
            Assert.Equal(t.Rows(0)("RecIssNo"), t.Rows(1)("RecIssNo"))
            Assert.Contains("Smith Journal No : " & CInt(t.Rows(0)("RecIssNo")), d.Texts)
            screen.Close()
            ' The weight stands at +5.25 for the receiving smith and −5.25 for the transfer party,
            ' with no amount on either.
            AssertSmithClosing(f, code, 0, 5.25)
            AssertSmithClosing(f, other, 0, -5.25)
        End Using
    End Sub

    ''' <summary>A gold product and sub-product of the test's own, named PR(no) and NB(no).</summary>
    Private Shared Sub NewGoldProduct(ByVal no As Long)
        ' ProName and ShName both take PR(no); the sub-product shares the number as both SubCode
        ' and ProCode.
        Exec("DDDDDMAIN", "insert into Product (Procode,ProName,ShName,Metal,Active) values (@n,@p,@p,'G','Y')", P("@n", no), P("@p", "PR" & no))
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubShName,SubProName,Active) values (@n,@n,@s,@s,'Y')", P("@n", no), P("@s", "NB" & no))
    End Sub

    ''' <summary>
    ''' Looks an untagged lot up by its number NB(no), typed into the tag box.
    ''' </summary>
    <Fact>
    Public Sub SmithReceiptAgainstBalanceTakesUntaggedStockByItsNumber()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            Dim no As Long = UniqueCode() Mod 1000000000L
            NewGoldProduct(no)
            ' Two pieces of 6.5 g received into branch 1 under tag id NB(no).
            Exec("DDDDD2627", "insert into NonTaged (de,tagid,SubCode,Procode,RDate,RecIss,Pieces,GrsWeight,NetWeight,Branch) values ('N',@t,@n,@n,'2026-04-01','R',2,6.5,6.5,1)", P("@t", "NB" & no), P("@n", no))
            Dim screen As FrmSmithReceiptBalance = Global.OBVITO.My.MyProject.Forms.FrmSmithReceiptBalance
            OpenAsMenu(f, screen)
            screen.CboMetal.Text = "GOLD"
            With screen.MsfTagNonTag
                .Rows.Count = 2 : .Row = 1
                screen.TxtTagNo.Text = "NB" & no
                Raise(screen, "TxtTagNo_KeyDown", screen.TxtTagNo, New KeyEventArgs(Keys.Enter))
                ' Row 1 of the grid must show the product name, 2 pieces and the weight to three
                ' places, 6.500.
                Assert.Equal("PR" & no & "|2|6.500", .Item(1, 3) & "|" & .Item(1, 4) & "|" & .Item(1, 5))
            End With
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' With no transfer party chosen, the journal save must refuse with Invalid TransferParty and
    ''' write no journal rows for the smith.
    ''' </summary>
    <Fact>
    Public Sub SmithJournalIsRefusedWithoutATransferParty()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            TransferAccount()
            Dim screen As FrmSmithJournal = Global.OBVITO.My.MyProject.Forms.FrmSmithJournal
            OpenAsMenu(f, screen)
            Dim code As Long = UniqueCode()
            screen.CboMetal.Text = "GOLD"
            screen.CmbParty.Text = NewGoldSmith(code)
            screen.TxtCurWeight.Text = "1"
            screen.Button1.PerformClick()
            Assert.Contains("Invalid TransferParty", d.Texts)
            Assert.Equal(0, SmithRows("SMITH JOURNAL", code).Rows.Count)
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' F1 on the category box must choose the first entry of its list; the cash counter is read
    ''' first so the test can show that F1 leaves it alone.
    ''' </summary>
    <Fact>
    Public Sub SmithJournalF1ListsTheCategoriesIntoTheCategoryBox()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim screen As FrmSmithJournal = Global.OBVITO.My.MyProject.Forms.FrmSmithJournal
            OpenAsMenu(f, screen)
            NewSmith(UniqueCode())
            Dim counter As String = screen.CboCashCounter.Text
            Raise(screen, "CboCategory_KeyDown", screen.CboCategory, New KeyEventArgs(Keys.F1))
            ' The first category is chosen in the category box; the cash counter stays as it was.
            Assert.Equal(CStr(screen.CboCategory.Items(0)), screen.CboCategory.Text)
            Assert.Equal(counter, screen.CboCashCounter.Text)
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Tag TB(no) is 1 piece, 10.5 g gross, 0.5 g less and 10 g net in branch 1; Enter in column 1
    ''' must fill name, pieces, gross and net into columns 3, 4, 5 and 7.
    ''' </summary>
    <Fact>
    Public Sub SmithReceiptAgainstBalanceLooksUpTheTagEnteredInTheGrid()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            Dim no As Long = UniqueCode() Mod 1000000000L
            NewGoldProduct(no)
            Exec("DDDDD2627", "insert into Taged (TagId,Procode,SubCode,Branch,Pieces,GrsWeight,LessWeight,NetWeight,RDate,de) values (@t,@n,@n,1,1,10.5,0.5,10,'2026-04-01','N')", P("@t", "TB" & no), P("@n", no))
            Dim screen As FrmSmithReceiptBalance = Global.OBVITO.My.MyProject.Forms.FrmSmithReceiptBalance
            OpenAsMenu(f, screen)
            screen.CboMetal.Text = "GOLD"
            With screen.MsfTagNonTag
                .Rows.Count = 2 : .Row = 1 : .Col = 1
                .Item(1, 1) = "TB" & no
                Raise(screen, "MsfTagNonTag_KeyDown", screen.MsfTagNonTag, New KeyEventArgs(Keys.Enter))
                Assert.Equal("PR" & no & "|1|10.500|10.000", .Item(1, 3) & "|" & .Item(1, 4) & "|" & .Item(1, 5) & "|" & .Item(1, 7))
            End With
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Converts 2.5 g of the smith's weight to cash at 6000 a gram: 2.5 × 6000 = 15000.
    ''' </summary>
    <Fact>
    Public Sub SmithConversionTurnsTheSmithsWeightIntoCash()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim transfer As Long = TransferAccount()
            Dim screen As FrmSmithConversion = Global.OBVITO.My.MyProject.Forms.FrmSmithConversion
            OpenAsMenu(f, screen)
            Dim code As Long = UniqueCode()
            screen.CboConvertType.Text = "Weight To Cash"
            screen.CboMetal.Text = "GOLD"
            screen.CmbParty.Text = NewGoldSmith(code)
            Raise(screen, "CmbParty_KeyDown", screen.CmbParty, New KeyEventArgs(Keys.Enter))
            screen.TxtCurRate.Text = "6000"
            screen.TxtConvertWt.Text = "2.5"
            screen.Button1.PerformClick()

            ' Takes every row of the newest conversion number the smith has, which includes the
            ' transfer account's row under its own CusCode; Rno keeps the order they were written
            ' in.
            Dim t As DataTable = Rows("DDDDD2627", "select * from DPurchase where EntryPoint='SMITH CONVERSION' and RecIssNo=(select max(RecIssNo) from DPurchase where EntryPoint='SMITH CONVERSION' and CusCode=@c) order by Rno", P("@c", code))
            Assert.Equal(3, t.Rows.Count)
            ' The smith's amount and weight on the issue side, the transfer account's on receipt.
            Assert.Equal(15000D, CDec(t.Rows(0)("Amount")))
            Assert.Equal("I", t.Rows(0)("RecIss"))
            Assert.Equal(2.5D, CDec(t.Rows(1)("PureWeight")))
            Assert.Equal("I", t.Rows(1)("RecIss"))
            Assert.Equal(CDec(transfer), CDec(t.Rows(2)("CusCode")))
            Assert.Equal("R", t.Rows(2)("RecIss"))
            screen.Close()
            ' After the conversion the smith stands at 15000 in amount and −2.5 g in weight.
            AssertSmithClosing(f, code, 15000, -2.5)
        End Using
    End Sub

    ''' <summary>
    ''' With the rate left empty, the conversion must be refused with Invalid Entry and write no
    ''' rows.
    ''' </summary>
    <Fact>
    Public Sub SmithConversionIsRefusedWithoutARate()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            TransferAccount()
            Dim screen As FrmSmithConversion = Global.OBVITO.My.MyProject.Forms.FrmSmithConversion
            OpenAsMenu(f, screen)
            Dim code As Long = UniqueCode()
            screen.CboConvertType.Text = "Weight To Cash"
            screen.CboMetal.Text = "GOLD"
            screen.CmbParty.Text = NewGoldSmith(code)
            screen.TxtConvertWt.Text = "2.5"
            screen.Button1.PerformClick()
            Assert.Contains("Invalid Entry", d.Texts)
            Assert.Equal(0, SmithRows("SMITH CONVERSION", code).Rows.Count)
            screen.Close()
        End Using
    End Sub

    ''' <summary>FrmSmithIssue as MnuSmithIssueBalanceReceipt_Click opens it, with the user's rights.</summary>
    Private Shared Function OpenSmithIssue(ByVal f As MainForm) As FrmSmithIssue
        Dim screen As FrmSmithIssue = Global.OBVITO.My.MyProject.Forms.FrmSmithIssue
        OpenAsMenu(f, screen)
        ' The same four rights as OpenSmithReceipt copies, taken from this screen's own menu item.
        screen.AddCnt = Val(conset.SKAllowCnt("MnuSmithIssueBalanceReceipt", Val(f.lblUserCode.Text), "AddCnt"))
        screen.EditCnt = Val(conset.SKAllowCnt("MnuSmithIssueBalanceReceipt", Val(f.lblUserCode.Text), "EditCnt"))
        screen.DeleteCnt = Val(conset.SKAllowCnt("MnuSmithIssueBalanceReceipt", Val(f.lblUserCode.Text), "DeleteCnt"))
        screen.ViewCnt = Val(conset.SKAllowCnt("MnuSmithIssueBalanceReceipt", Val(f.lblUserCode.Text), "ViewCnt"))
        Return screen
    End Function

    ''' <summary>
    ''' The smith issue and the receipt against balance list only active metals once New has run,
    ''' as their opening lists do.
    ''' </summary>
    <Fact>
    Public Sub SmithIssueAndReceiptBalanceListOnlyActiveMetals()
        ' An inactive metal with a unique name must be missing from the metal lists of both
        ' screens while GOLD appears in them.
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim name As String = "OLD METAL " & UniqueCode()
            Exec("DDDDDMAIN", "insert into Metal (MetalName,Active) values (@n,'N')", P("@n", name))
            Try
                Dim issue As FrmSmithIssue = OpenSmithIssue(f)
                Assert.Contains("GOLD", issue.CboMetal.Items.Cast(Of String)())
                Assert.DoesNotContain(name, issue.CboMetal.Items.Cast(Of String)())
                issue.Close()
                Dim balance As FrmSmithReceiptBalance = Global.OBVITO.My.MyProject.Forms.FrmSmithReceiptBalance
                OpenAsMenu(f, balance)
                Assert.Contains("GOLD", balance.CboMetal.Items.Cast(Of String)())
                Assert.DoesNotContain(name, balance.CboMetal.Items.Cast(Of String)())
                balance.Close()
            Finally
                ' The extra metal is deleted even when an assert fails, so other tests' metal
                ' lists are unaffected.
                Exec("DDDDDMAIN", "delete from Metal where MetalName=@n", P("@n", name))
            End Try
        End Using
    End Sub

    ''' <summary>Issues old metal and cash to a smith of the test's own; returns the smith's code.</summary>
    Protected Shared Function IssueToSmith(ByVal f As MainForm, ByVal subCode As Long, Optional ByVal code As Long = 0) As Long
        ' Called from tests that already hold a Dialogs, whose replies answer the boxes the save
        ' shows.
        Dim screen As FrmSmithIssue = OpenSmithIssue(f)
        screen.CboMetal.Text = "GOLD"
        ' A code of 0 means make a new gold smith; any other code reuses an existing smith by
        ' typing its Name`Code text.
        If code = 0 Then
            code = UniqueCode()
            screen.CmbParty.Text = NewGoldSmith(code)
        Else
            screen.CmbParty.Text = "SMITH " & code & "`" & code
        End If
        ' Enter on the party box lets the screen load the smith before the grids are filled.
        Raise(screen, "CmbParty_KeyDown", screen.CmbParty, New KeyEventArgs(Keys.Enter))
        screen.TxtRemarks.Text = "I" & code
        With screen.MsfSeperate
            .Rows.Count = 2
            ' Old metal: 10.000 g gross, 0.500 g less, 9.500 g net at 91.60 purity, giving 8.702
            ' pure (9.5 × 0.916); column 9 carries the sub-product code passed in.
            .Item(1, 1) = "OLD" : .Item(1, 2) = "10.000" : .Item(1, 3) = "0.500" : .Item(1, 4) = "9.500"
            .Item(1, 5) = "91.60" : .Item(1, 6) = "8.702" : .Item(1, 7) = 1 : .Item(1, 8) = 2 : .Item(1, 9) = subCode
        End With
        With screen.MsfAmount
            .Rows.Count = 2
            ' A cash line of 1500 with a cheque date in column 4 and account 999000002 in column
            ' 5.
            .Item(1, 1) = "CASH" : .Item(1, 2) = "1500" : .Item(1, 4) = "05/09/2026" : .Item(1, 5) = 999000002
        End With
        screen.cmdSave.PerformClick()
        ' The screen is closed here, so a caller opens a fresh one to look at the saved issue.
        screen.Close()
        Return code
    End Function

    ''' <summary>
    ''' Checks the four rows an issue writes (cash and old metal, each with the smith's side and the
    ''' other side), their date, number and bill prefix, and the message shown.
    ''' </summary>
    <Fact>
    Public Sub SmithIssueSavesTheMetalAndCashIssuedToTheSmith()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim transfer As Long = TransferAccount()
            Dim before As Integer = CInt(Val(Scalar("DDDDD2627", "select isnull(SuspRecNo,0) from BControl") & ""))
            ' The working date moved on a day in the date session: the issue is dated on it.
            Dim working As Date = CDate(Scalar("DDDDD2627", "select max(CurDate) from DateSession where ProjectCode=4")).AddDays(1)
            Exec("DDDDD2627", "insert into DateSession (ProjectCode,CurDate) values (4,@d)", P("@d", working))
            Dim code As Long
            Try
                code = IssueToSmith(f, 777001)
            Finally
                ' The added date is removed even when the issue fails, so later tests keep the
                ' previous working date.
                Exec("DDDDD2627", "delete from DateSession where ProjectCode=4 and CurDate=@d", P("@d", working))
            End Try

            Dim t As DataTable = SmithRows("SMITH ISSUE", code)
            ' Two rows for the cash line and two for the old metal.
            Assert.Equal(4, t.Rows.Count)
            ' Distinct over every row's date must leave only the working date.
            Assert.Equal({working}, t.Rows.Cast(Of DataRow).Select(Function(r) CDate(r("RDate"))).Distinct().ToArray())
            ' The cash paid: the smith's side issued, the cash account's side received.
            Dim cash As DataRow = t.Select("BillType='CPAY' and Flag='D'")(0)
            Assert.Equal("I", cash("RecIss"))
            Assert.Equal(1500D, CDec(cash("Amount")))
            Assert.Equal(999000002D, CDec(cash("AgainstCusCode")))
            Assert.Equal(New Date(2026, 9, 5), CDate(cash("ChqDate")))
            Assert.Equal("R", t.Select("BillType='CPAY' and Flag='P'")(0)("RecIss"))
            ' The old metal: issued to the smith against the transfer account, as the assembling
            ' screen reads it.
            Dim old As DataRow = t.Select("BillType='OLD' and Flag='D'")(0)
            Assert.Equal("I", old("RecIss"))
            Assert.Equal(10D, CDec(old("Weight")))
            Assert.Equal(8.702D, CDec(old("PureWeight")))
            Assert.Equal(777001D, CDec(old("SubCode")))
            Assert.Equal(CDec(transfer), CDec(t.Select("BillType='OLD' and Flag='P'")(0)("CusCode")))
            ' The issue number follows SuspRecNo as before + 1, and the counter is left on it.
            Assert.Equal(before + 1, CInt(old("RecIssNo")))
            Assert.StartsWith("SI", CStr(old("BillNo")))
            Assert.Equal(before + 1, CInt(Scalar("DDDDD2627", "select SuspRecNo from BControl")))
            Assert.Contains("Issue No : " & (before + 1), d.Texts)
        End Using
    End Sub

    ''' <summary>
    ''' The issue voucher printed from the show list takes the pure weight issued off the smith's
    ''' opening, which is pure weight: 50.000 opening less 10.000 g at 91.60 (8.702 pure) leaves
    ''' 41.298.
    ''' </summary>
    <Fact>
    Public Sub SmithIssuePrintTakesThePureWeightIssuedOffTheOpening()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            TransferAccount()
            Dim code As Long = UniqueCode()
            NewGoldSmith(code)
            Exec("DDDDD2627", "insert into OpeningBal (cuscode,metal,Weight,Pureweight,RecIss,projectcode,de) values (@c,'G',50,50,'R',4,'N')", P("@c", code))
            IssueToSmith(f, 777001, code)
            Dim screen As FrmSmithIssue = OpenSmithIssue(f)
            ' The show option lists saved issues; the row carrying the smith's code is selected
            ' before printing.
            screen.RadioShow.PerformClick()
            With screen.MsfShow
                For r As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(r, "CusCode") & "") = code Then .Row = r
                Next
                Assert.Equal(CDbl(code), Val(.Item(.Row, "CusCode") & ""))
            End With
            ' The print file is deleted first, so the read below sees only this print and fails
            ' outright if nothing was written.
            IO.File.Delete(conset.SKCurDir & "/SupSales.txt")
            screen.cmdPrint.PerformClick()
            ' Only the first 28 characters of each line are compared: a 14-character label padded
            ' on the right, then a 14-character value aligned right.
            Dim shown As String() = IO.File.ReadAllLines(conset.SKCurDir & "/SupSales.txt").Select(Function(l) Left(l, 28)).ToArray()
            Assert.Contains(LSet("Opening", 14) & RSet("50.000", 14), shown)
            Assert.Contains(LSet("Issue", 14) & RSet("8.702", 14), shown)
            Assert.Contains(LSet("Balance", 14) & RSet("41.298", 14), shown)
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A cash line of 5000 without an account must stop the issue with both messages and leave no
    ''' issue rows for the smith.
    ''' </summary>
    <Fact>
    Public Sub SmithIssueRefusesACashLineWithoutAnAccount()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            TransferAccount()
            Dim screen As FrmSmithIssue = OpenSmithIssue(f)
            Dim code As Long = UniqueCode()
            screen.CboMetal.Text = "GOLD"
            screen.CmbParty.Text = NewGoldSmith(code)
            With screen.MsfAmount
                .Rows.Count = 2
                .Item(1, 2) = 5000
            End With
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid A/c at Line 1", d.Texts)
            Assert.Contains("Not Tally", d.Texts)
            Assert.Equal(0, SmithRows("SMITH ISSUE", code).Rows.Count)
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' With the ledger box left empty the balance lists every smith, and one whose only movement is
    ''' an opening of 2.5 pure must show 2.500.
    ''' </summary>
    <Fact>
    Public Sub SmithBalanceWithNoLedgerChosenCountsTheOpeningBalance()
        Using d As New Dialogs()
            Dim f As MainForm = StartTests.MainWindow()
            Dim code As Long = UniqueCode()
            NewGoldSmith(code)
            Exec("DDDDD2627", "insert into OpeningBal (cuscode,metal,Weight,Pureweight,RecIss,projectcode,de) values (@c,'G',2.5,2.5,'R',4,'N')", P("@c", code))
            Dim balance As FrmSmithBalance = Global.OBVITO.My.MyProject.Forms.FrmSmithBalance
            OpenAsMenu(f, balance)
            balance.CmbLedger.Text = ""
            balance.DtpFrDate.Value = New Date(2026, 4, 1) : balance.DtpToDate.Value = New Date(2027, 3, 31)
            balance.CmdSpecial.PerformClick()
            Dim shown As String = "not listed"
            With balance.Msf
                For r As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(r, "CusCode") & "") = code Then shown = Format(Val(.Item(r, "Clo_PureWt") & ""), "0.000")
                Next
            End With
            Assert.Equal("2.500", shown)
            balance.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Delete on the one line, Delete again on the now empty grid, then Enter must leave only the
    ''' header row with its SNo caption.
    ''' </summary>
    <Fact>
    Public Sub SmithIssueKeepsTheHeaderWhenDeleteIsPressedOnAnEmptyMetalGrid()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            Dim screen As FrmSmithIssue = OpenSmithIssue(f)
            ' Delete on the one line, Delete again on the empty grid, then Enter.
            Raise(screen, "MsfSeperate_KeyDown", screen.MsfSeperate, New KeyEventArgs(Keys.Delete))
            Raise(screen, "MsfSeperate_KeyDown", screen.MsfSeperate, New KeyEventArgs(Keys.Delete))
            Raise(screen, "MsfSeperate_KeyDown", screen.MsfSeperate, New KeyEventArgs(Keys.Enter))
            Assert.Equal(1, screen.MsfSeperate.Rows.Count)
            Assert.Equal("SNo", CStr(screen.MsfSeperate.Item(0, 0)))
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Two Yes replies, one for each yes/no box of the two saves. The first save is 1000 received
    ''' and 2.5 issued; the second keeps both sides and replaces the figures with 1200 and 3.
    ''' </summary>
    <Fact>
    Public Sub OpeningBalanceSmithSavesAndReplacesTheSmithsOpening()
        Using d As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            Dim code As Long = UniqueCode()
            Dim screen As FrmOpeningBalanceSmith = OpenOpening(f, code, "1000", "RECEIPT", "2.5", "ISSUE")
            ' Saving again replaces the opening.
            screen.CmbParty.Text = "SMITH " & code & "`" & code
            screen.TxtAmount.Text = "1200"
            screen.TxtWeight.Text = "3"
            screen.CmdSave.PerformClick()
            ' Sums signed by side, received positive and issued negative, over rows not marked
            ' deleted: after the replacement the amount must be +1200 and the weight −3, on two
            ' rows.
            Dim t As DataTable = Rows("DDDDD2627", "select SUM(case when RecIss='R' then Amount else -Amount end) Amount,Sum(case when RecIss='R' then Pureweight else -Pureweight end) Weight,count(*) Lines from OpeningBal where cuscode=@c and projectcode=4 and isnull(de,'')<>'Y'", P("@c", code))
            Assert.Equal(1200D, CDec(t.Rows(0)("Amount")))
            Assert.Equal(-3D, CDec(t.Rows(0)("Weight")))
            Assert.Equal(2, CInt(t.Rows(0)("Lines")))
            ' The list shows the smith's opening.
            Dim listed As Boolean = False
            For r As Integer = 1 To screen.Msf.Rows.Count - 1
                ' The list must show the smith's row with amount 1200; a later row for the same
                ' smith would decide.
                If Val(screen.Msf.Item(r, "CusCode") & "") = code Then listed = (Val(screen.Msf.Item(r, "Amount") & "") = 1200)
            Next
            Assert.True(listed, "the opening is listed")
            screen.Close()
        End Using
    End Sub

    ''' <summary>Saves a smith's opening on the opening balance screen as MnuOpeningStockSmith opens it.</summary>
    Private Shared Function OpenOpening(ByVal f As MainForm, ByVal code As Long, ByVal amount As String, ByVal amountSide As String, ByVal weight As String, ByVal weightSide As String) As FrmOpeningBalanceSmith
        Dim screen As FrmOpeningBalanceSmith = Global.OBVITO.My.MyProject.Forms.FrmOpeningBalanceSmith
        OpenAsMenu(f, screen)
        screen.CboMetal.Text = "GOLD"
        screen.CmbParty.Text = NewGoldSmith(code)
        screen.TxtAmount.Text = amount : screen.CboAmountType.Text = amountSide
        screen.TxtWeight.Text = weight : screen.CboWeightType.Text = weightSide
        ' Saved and handed back open, so a caller can save again or read the list; callers that
        ' only need the opening close it.
        screen.CmdSave.PerformClick()
        Return screen
    End Function

    ''' <summary>
    ''' A party with no account behind it must be refused, and the total OpeningBal count must not
    ''' change.
    ''' </summary>
    <Fact>
    Public Sub OpeningBalanceSmithIsRefusedWithoutASmith()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            Dim screen As FrmOpeningBalanceSmith = Global.OBVITO.My.MyProject.Forms.FrmOpeningBalanceSmith
            OpenAsMenu(f, screen)
            Dim before As Integer = CInt(Scalar("DDDDD2627", "select count(*) from OpeningBal"))
            screen.CmbParty.Text = "NO SMITH"
            screen.TxtAmount.Text = "500"
            screen.CmdSave.PerformClick()
            Assert.Contains("Invalid Party", d.Texts)
            Assert.Equal(before, CInt(Scalar("DDDDD2627", "select count(*) from OpeningBal")))
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' An opening of 1000 and 2 g, both received, then one issue; the ledger must show the opening
    ''' and both issue lines with their running balances.
    ''' </summary>
    <Fact>
    Public Sub SmithLedgerShowsTheOpeningEachIssueAndTheClosing()
        Using d As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            TransferAccount()
            Dim code As Long = UniqueCode()
            OpenOpening(f, code, "1000", "RECEIPT", "2", "RECEIPT").Close()
            IssueToSmith(f, 777002, code)
            Dim screen As FrmSmithLedger = Global.OBVITO.My.MyProject.Forms.FrmSmithLedger
            OpenAsMenu(f, screen)
            screen.CmbParty.Text = "SMITH " & code & "`" & code
            screen.DtpFrDate.Value = New Date(2026, 4, 1)
            screen.DtpToDate.Value = New Date(2027, 3, 31)
            screen.CmdView.PerformClick()
            Dim lines As New List(Of String)
            With screen.Msf
                For r As Integer = 1 To .Rows.Count - 1
                    ' Each row is joined as particulars, amount, weight, running amount and
                    ' running weight (columns 2, 4, 5, 6 and 7), each trimmed.
                    lines.Add(Trim(.Item(r, 2) & "") & "|" & Trim(.Item(r, 4) & "") & "|" & Trim(.Item(r, 5) & "") & "|" & Trim(.Item(r, 6) & "") & "|" & Trim(.Item(r, 7) & ""))
                Next
            End With
            ' Opening 1000.00 and 2 g; the cash paid takes 1500 off, the old metal 8.702 g.
            Assert.Equal("OPENING|||1000.00|2.000", lines(0))
            ' The running figures: 1000 − 1500 = −500.00 with the weight still at 2.000, then 2 −
            ' 8.702 = −6.702 g with the amount unchanged.
            Assert.Contains("SMITH ISSUE - I" & code & "|-1500.00|0.000|-500.00|2.000", lines)
            Assert.Contains("SMITH ISSUE - I" & code & "|0.00|-8.702|-500.00|-6.702", lines)
            screen.Close()
            AssertSmithClosing(f, code, -500, -6.702)
        End Using
    End Sub

    ''' <summary>
    ''' With no party chosen the ledger view must show Invalid Party; no replies are queued.
    ''' </summary>
    <Fact>
    Public Sub SmithLedgerIsRefusedWithoutASmith()
        Using d As New Dialogs()
            Dim f As MainForm = StartTests.MainWindow()
            Dim screen As FrmSmithLedger = Global.OBVITO.My.MyProject.Forms.FrmSmithLedger
            OpenAsMenu(f, screen)
            screen.CmbParty.Text = ""
            screen.CmdView.PerformClick()
            Assert.Contains("Invalid Party", d.Texts)
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A product and a size of the test's own, for the wastage rates. The wastage master clears a
    ''' flag column BR(code) for every branch; the branches other tests make have none, so theirs
    ''' are added as the branch's own would be.
    ''' </summary>
    Private Shared Sub NewProductAndSize(ByVal no As Long)
        ' code is below 1,000,000,000, so SubCode and SizeCode equal it; the names are WAS(code)
        ' and SZ(code), and the sub-product sits under product 1.
        BranchFlagColumns("SmithHMMCWastage")
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,SubProName,SubShName,ProCode,Active) values (@n,@p,@p,1,'Y')", P("@n", no Mod 1000000000L), P("@p", "WAS" & no))
        Exec("DDDDDMAIN", "insert into SizeMaster (SizeCode,SizeName,active) values (@n,@s,'Y')", P("@n", no Mod 1000000000L), P("@s", "SZ" & no))
    End Sub

    ''' <summary>
    ''' Adds one rate band, 0 to 50 at 4.5 %, for the smith's product and size, then checks the
    ''' saved row.
    ''' </summary>
    <Fact>
    Public Sub SmithWastageMasterSavesTheSmithsRates()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            Dim code As Long = UniqueCode()
            NewProductAndSize(code)
            ' As MnuSmithWastage_Click opens it.
            Dim screen As FrmSmithWastage = Global.OBVITO.My.MyProject.Forms.FrmSmithWastage
            OpenAsMenu(f, screen)
            screen.CmbParty.Text = NewGoldSmith(code)
            screen.CboProductGroup.Text = "WAS" & code
            screen.CboSize.Text = "SZ" & code
            screen.cmdAdd.PerformClick()
            With screen.Msf
                .Item(.Rows.Count - 1, "From") = "0" : .Item(.Rows.Count - 1, "To") = "50" : .Item(.Rows.Count - 1, "WasPer") = "4.5"
            End With
            screen.cmdSave.PerformClick()
            ' Saved at the head office and the branch, which are one database here.
            Dim t As DataTable = Rows("DDDDDMAIN", "select distinct SubCode,ToWeight,WasPer,RefNo from SmithHMMCWastage where CusCode=@c and isnull(de,'')<>'Y'", P("@c", code))
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal(CDec(code Mod 1000000000L), CDec(t.Rows(0)("SubCode")))
            Assert.Equal(50D, CDec(t.Rows(0)("ToWeight")))
            Assert.Equal(4.5D, CDec(t.Rows(0)("WasPer")))
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Without a smith the save must show Invalid Smith and write no rates for the sub-product.
    ''' </summary>
    <Fact>
    Public Sub SmithWastageMasterIsRefusedWithoutASmith()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            Dim code As Long = UniqueCode()
            NewProductAndSize(code)
            Dim screen As FrmSmithWastage = Global.OBVITO.My.MyProject.Forms.FrmSmithWastage
            OpenAsMenu(f, screen)
            screen.CmbParty.Text = ""
            screen.CboProductGroup.Text = "WAS" & code
            screen.CboSize.Text = "SZ" & code
            screen.cmdAdd.PerformClick()
            screen.Msf.Item(screen.Msf.Rows.Count - 1, "To") = "50"
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid Smith", d.Texts)
            Assert.Equal(0, CInt(Scalar("DDDDDMAIN", "select count(*) from SmithHMMCWastage where SubCode=@s", P("@s", code Mod 1000000000L))))
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Finds an issue's bill number somewhere in the details grid after viewing the smith by its
    ''' short ID.
    ''' </summary>
    <Fact>
    Public Sub SmithDetailsListsTheSmithsIssue()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            CashCounterNamed()
            TransferAccount()
            Dim code As Long = IssueToSmith(f, 777003)
            ' Gives the smith the short ID S(code), which is what the details screen is searched
            ' by.
            Exec("DDDDDMAIN", "update Customer set Oper_ShName=@i,Category='SMITH' where CusCode=@c", P("@i", "S" & code), P("@c", code))
            Dim bill As String = CStr(Scalar("DDDDD2627", "select top 1 BillNo from DPurchase where CusCode=@c and EntryPoint='SMITH ISSUE'", P("@c", code)))
            ' As MnuSmithDetail_Click opens it.
            Dim screen As FrmSmithDetails = Global.OBVITO.My.MyProject.Forms.FrmSmithDetails
            OpenAsMenu(f, screen)
            ' Every branch is checked so the branch filter cannot hide the rows.
            For Each item As ListViewItem In screen.CboBranch.Items
                item.Checked = True
            Next
            screen.TxtCusID.Text = "S" & code
            screen.DtpFrDate.Value = New Date(2026, 4, 1)
            screen.DtpToDate.Value = New Date(2027, 3, 31)
            screen.CmdView.PerformClick()
            Dim found As Boolean = False
            With screen.Msf
                For r As Integer = 1 To .Rows.Count - 1
                    For c As Integer = 0 To .Cols.Count - 1
                        ' Every cell of every row is compared, so the check holds whatever column
                        ' the bill number sits in.
                        If CStr(.Item(r, c) & "") = bill Then found = True
                    Next
                Next
            End With
            Assert.True(found, "the issue is listed")
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Saves a receipt of two chains and a ring with a ruby from a supplier of the test's own
    ''' (TransactionRecFrm as MnuOrnamentMetalEntry opens it, 3% purchase tax), each line's amount
    ''' worked out by Enter on the rate; returns the open screen and the supplier's code.
    ''' </summary>
    Private Shared Function OrnamentReceipt(ByVal f As MainForm, ByRef code As Integer) As TransactionRecFrm
        ' CInt cannot overflow here, since UniqueCode stays below 900,000,000 and Integer reaches
        ' 2,147,483,647; the code serves as supplier code, category suffix and product code.
        code = CInt(UniqueCode())
        PurchaseTests.NewSupplier(code)
        ' Purchase tax of 3 % on the category C(code), the rate the line taxes below are worked
        ' at.
        Exec("DDDDDMAIN", "update Category set PTax=3 where CategoryCode=@c", P("@c", "C" & code))
        f.MnuOrnamentMetalEntry_Click(f.MnuOrnamentMetalEntry, EventArgs.Empty)
        Dim screen As TransactionRecFrm = Global.OBVITO.My.MyProject.Forms.TransactionRecFrm
        screen.CmbParty.Text = "SUPPLIER" & code & "`" & code
        screen.CboTrantype.Text = "PURCHASE`PU"
        screen.TxtBillNo.Text = "INV" & code
        ' Two chains of 10 g pure at these rates: 10 × 14293.48 = 142934.80 and 10 × 6498.22 =
        ' 64982.20, before the 3 % tax.
        For Each rate As String In {"14293.48", "6498.22"}
            screen.CmbProduct.Text = "ORN" & code & "`" & code
            screen.CmbSubProduct.Text = "ORN" & code & " SUB`" & code
            screen.TxtPieces.Text = "1" : screen.TxtWeight.Text = "10" : screen.TxtNetWt.Text = "10"
            screen.TxtPurity.Text = "100" : screen.TxtPureWeight.Text = "10" : screen.TxtRate.Text = rate
            Raise(screen, "TxtRate_KeyDown", screen.TxtRate, New KeyEventArgs(Keys.Enter))
            ' Enter on the rate and then on the remarks, the keys a user presses to finish a line.
            Raise(screen, "TxtRemarks_KeyDown", screen.TxtRemarks, New KeyEventArgs(Keys.Enter))
        Next
        ' A ring with a ruby at 945 that holds its own tax of 45: the ring is taxed on its amount
        ' before the stone, and the stone's own tax is added, on Enter on the rate and on the tax %.
        Dim ruby As Integer = CInt(UniqueCode())
        ' The ruby is a product with metal T in the same category, so it can be chosen as the
        ' ring's stone.
        Exec("DDDDDMAIN", "insert into Product (Procode,ProName,Metal,Active,Category) values (@p,@n,'T','Y',@c)", P("@p", ruby), P("@n", "RUBY" & ruby), P("@c", "C" & code))
        screen.CmbProduct.Text = "ORN" & code & "`" & code
        screen.CmbSubProduct.Text = "ORN" & code & " SUB`" & code
        screen.TxtPieces.Text = "1" : screen.TxtWeight.Text = "8.25" : screen.TxtNetWt.Text = "8.25"
        screen.TxtPurity.Text = "91.6" : screen.TxtPureWeight.Text = "7.557" : screen.TxtMCgm.Text = "45" : screen.TxtHMfix.Text = "80"
        screen.CboStProcode.Text = "RUBY" & ruby & "`" & ruby
        screen.TxtStPcs.Text = "3" : screen.TxtStWt.Text = "0.6" : screen.TxtStAmt.Text = "945" : screen.TxtStTax.Text = "45" : screen.TxtStTaxPer.Text = "5"
        Raise(screen, "TxtStAmt_KeyDown", screen.TxtStAmt, New KeyEventArgs(Keys.Enter))
        screen.TxtRate.Text = "6235.50"
        Raise(screen, "TxtRate_KeyDown", screen.TxtRate, New KeyEventArgs(Keys.Enter))
        ' Amount, tax and total after Enter on the rate: 48472.92 + 1472.19 = 49945.11, and the
        ' tax holds the stone's own 45, leaving 1427.19 as the 3 % on the ring.
        Assert.Equal("48472.92|1472.19|49945.11", screen.TxtAmount.Text & "|" & screen.TxtTax.Text & "|" & screen.TxtTotal.Text)
        Raise(screen, "TxtTaxPer_KeyDown", screen.TxtTaxPer, New KeyEventArgs(Keys.Enter))
        ' Enter on the tax % and then on the tax must leave both figures unchanged.
        Raise(screen, "TxtTax_KeyDown", screen.TxtTax, New KeyEventArgs(Keys.Enter))
        Assert.Equal("1472.19|49945.11", screen.TxtTax.Text & "|" & screen.TxtTotal.Text)
        Raise(screen, "TxtRemarks_KeyDown", screen.TxtRemarks, New KeyEventArgs(Keys.Enter))
        ' Escape on the product box follows the last line; the boxes that come up are answered by
        ' the caller's Dialogs, and one of them must carry the receipt number.
        Raise(screen, "CmbProduct_KeyDown", screen.CmbProduct, New KeyEventArgs(Keys.Escape))
        Return screen
    End Function

    ''' <summary>
    ''' Yes, then No, for the yes/no boxes the receipt shows.
    ''' </summary>
    <Fact>
    Public Sub OrnamentReceiptAmountsAreTheLinesTotalsInTheViewAndTheLedger()
        Using d As New Dialogs(DialogResult.Yes, DialogResult.No)
            Dim f As MainForm = StartTests.MainWindow()
            Dim code As Integer
            Dim screen As TransactionRecFrm = OrnamentReceipt(f, code)
            Assert.Contains(d.Texts, Function(t) t.StartsWith("Receipt No : "))
            ' The view (as FrmSmithDetails narrows it): the amount before tax, the tax and the total.
            screen.TxtFilters.Text = " and isnull(D.CusCode,0)=" & code & " "
            screen.CmdView_Click(screen.CmdView, EventArgs.Empty)
            ' Row 1 sums the three lines: 142934.80 + 64982.20 + 48472.92 = 256389.92; the taxes
            ' 4288.04 + 1949.47 + 1472.19 = 7709.70; the total is 264099.62.
            Assert.Equal({256389.92, 7709.7, 264099.62}, {Val(screen.Msf.Item(1, "Amount")), Val(screen.Msf.Item(1, "Tax")), Val(screen.Msf.Item(1, "Total"))})
            screen.Close()
            ' The ledger: each line at its total, and the supplier's balance at the bill's total.
            Dim ledger As FrmSmithLedger = Global.OBVITO.My.MyProject.Forms.FrmSmithLedger
            OpenAsMenu(f, ledger)
            ledger.CmbParty.Text = "SUPPLIER" & code & "`" & code
            ledger.DtpFrDate.Value = New Date(2026, 4, 1) : ledger.DtpToDate.Value = New Date(2027, 3, 31)
            ledger.CmdView.PerformClick()
            Dim amounts As New List(Of String)
            With ledger.Msf
                For r As Integer = 1 To .Rows.Count - 1
                    If CStr(.Item(r, 2) & "").StartsWith("ORNAMENTS") Then amounts.Add(CStr(.Item(r, 4)))
                Next
                ' Each chain line at its amount plus 3 %: 142934.80 × 1.03 = 147222.844, shown as
                ' 147222.84, and 64982.20 × 1.03 = 66931.666, shown as 66931.67; then the ring at
                ' 49945.11.
                Assert.Equal({"147222.84", "66931.67", "49945.11"}, amounts.ToArray())
                ' The closing in column 6 is the sum of the three totals, 264099.62.
                Assert.Equal("CLOSING|264099.62", .Item(.Rows.Count - 1, 2) & "|" & .Item(.Rows.Count - 1, 6))
            End With
            ledger.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The receipt's latest date is read back from DPurchase, and its row in the details grid,
    ''' found by the particulars in column 17, must show that date as day, abbreviated month and
    ''' year.
    ''' </summary>
    <Fact>
    Public Sub SmithDetailsListsAReceiptOnItsDateAndEnterOpensIt()
        Using d As New Dialogs(DialogResult.Yes, DialogResult.No)
            Dim f As MainForm = StartTests.MainWindow()
            Dim code As Integer
            OrnamentReceipt(f, code).Close()
            Exec("DDDDDMAIN", "update Customer set Oper_ShName=@i where CusCode=@c", P("@i", "S" & code), P("@c", code))
            Dim day As Date = CDate(Scalar("DDDDD2627", "select max(RDate) from DPurchase where CusCode=@c", P("@c", code)))
            ' As MnuSmithDetail_Click opens it.
            Dim screen As FrmSmithDetails = Global.OBVITO.My.MyProject.Forms.FrmSmithDetails
            OpenAsMenu(f, screen)
            For Each item As ListViewItem In screen.CboBranch.Items
                item.Checked = True
            Next
            screen.TxtCusID.Text = "S" & code
            screen.DtpFrDate.Value = New Date(2026, 4, 1)
            screen.DtpToDate.Value = New Date(2027, 3, 31)
            screen.CmdView.PerformClick()
            With screen.Msf
                For r As Integer = 1 To .Rows.Count - 1
                    If CStr(.Item(r, 17) & "") = "ORNAMENTS RECEIPTS / ISSUE" Then .Row = r
                Next
                Assert.Equal(Format(day, "dd/MMM/yyyy"), CStr(.Item(.Row, 2)))
            End With
            ' Enter opens the receipt in its own screen's view.
            Raise(screen, "Msf_KeyDown", screen.Msf, New KeyEventArgs(Keys.Enter))
            ' The default instance is the one Enter opened, so its grid can be read directly.
            Dim view As TransactionRecFrm = Global.OBVITO.My.MyProject.Forms.TransactionRecFrm
            Assert.Equal("SUPPLIER" & code, CStr(view.Msf.Item(1, "CusName")))
            view.Close()
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' An ID that no customer has must show Invalid Customer ID; no replies are queued.
    ''' </summary>
    <Fact>
    Public Sub SmithDetailsIsRefusedForAnUnknownSmith()
        Using d As New Dialogs()
            Dim f As MainForm = StartTests.MainWindow()
            Dim screen As FrmSmithDetails = Global.OBVITO.My.MyProject.Forms.FrmSmithDetails
            OpenAsMenu(f, screen)
            For Each item As ListViewItem In screen.CboBranch.Items
                item.Checked = True
            Next
            screen.TxtCusID.Text = "NOBODY" & UniqueCode()
            screen.CmdView.PerformClick()
            Assert.Contains("Invalid Customer ID", d.Texts)
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SmithDetailsIsRefusedForAnUnknownSmithAfterAKnownOne()
        Using d As New Dialogs()
            Dim f As MainForm = StartTests.MainWindow()
            Dim code As Long = UniqueCode()
            NewGoldSmith(code)
            Exec("DDDDDMAIN", "update Customer set Oper_ShName=@i where CusCode=@c", P("@i", "S" & code), P("@c", code))
            Dim screen As FrmSmithDetails = Global.OBVITO.My.MyProject.Forms.FrmSmithDetails
            OpenAsMenu(f, screen)
            For Each item As ListViewItem In screen.CboBranch.Items
                item.Checked = True
            Next
            screen.TxtCusID.Text = "S" & code
            screen.CmdView.PerformClick()
            ' Boxes from the first view are dropped so that the asserts below see only the second
            ' view's.
            d.Texts.Clear()
            ' The code of the smith shown before does not let an unknown ID through.
            screen.TxtCusID.Text = "NOBODY" & UniqueCode()
            screen.CmdView.PerformClick()
            Assert.Contains("Invalid Customer ID", d.Texts)
            Assert.Contains("Invalid Customer", d.Texts)
            screen.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The product search reaches products through the stock type, stock group and product group
    ''' chain, so each link is made with the same number.
    ''' </summary>
    <Fact>
    Public Sub SmithWastageMasterSavesAProductPickedFromTheSearchList()
        Using d As New Dialogs(DialogResult.Yes)
            Dim f As MainForm = StartTests.MainWindow()
            Dim code As Long = UniqueCode()
            Dim no As Long = code Mod 1000000000L
            NewProductAndSize(code)
            ' The product lies under a gold stock type, so the smith's product search lists it.
            Exec("DDDDDMAIN", "insert into StockType (StockTypeCode,Metal_Code,StockType,Active) values (@n,1,@s,'Y')", P("@n", no), P("@s", "WST" & no))
            Exec("DDDDDMAIN", "insert into StockGroup (StockTypeCode,StockGroupCode,Active,StockGroup) values (@n,@n,'Y',@s)", P("@n", no), P("@s", "WSG" & no))
            Exec("DDDDDMAIN", "insert into ProductGroup (StockGroupCode,Productgroupcode,Active,ProductGroup) values (@n,@n,'Y',@s)", P("@n", no), P("@s", "WPG" & no))
            Exec("DDDDDMAIN", "insert into Product (Procode,ProName,ProductGroupCode,Active) values (@n,@s,@n,'Y')", P("@n", no), P("@s", "WPR" & no))
            ' NewProductAndSize put the sub-product under product 1; it is moved under the new
            ' product so that the search finds it.
            Exec("DDDDDMAIN", "update SubProduct set ProCode=@n where SubCode=@n", P("@n", no))
            Dim screen As FrmSmithWastage = Global.OBVITO.My.MyProject.Forms.FrmSmithWastage
            OpenAsMenu(f, screen)
            screen.CmbParty.Text = NewGoldSmith(code)
            ' Typed into the product search and taken from its list with Enter.
            Raise(screen, "TxtSubProName_Enter", screen.TxtSubProName, EventArgs.Empty)
            screen.TxtSubProName.Text = "WAS" & code
            screen.MsfPFilters.Row = 1
            Raise(screen, "TxtSubProName_KeyDown", screen.TxtSubProName, New KeyEventArgs(Keys.Enter))
            screen.CboSize.Text = "SZ" & code
            screen.cmdAdd.PerformClick()
            With screen.Msf
                .Item(.Rows.Count - 1, "From") = "0" : .Item(.Rows.Count - 1, "To") = "50" : .Item(.Rows.Count - 1, "WasPer") = "4.5"
            End With
            screen.cmdSave.PerformClick()
            ' One rate reference number for the smith and the picked sub-product shows that the
            ' product was taken from the list and saved.
            Assert.Equal(1, CInt(Scalar("DDDDDMAIN", "select count(distinct RefNo) from SmithHMMCWastage where CusCode=@c and SubCode=@s and isnull(de,'')<>'Y'", P("@c", code), P("@s", no))))
            screen.Close()
        End Using
    End Sub
End Class
