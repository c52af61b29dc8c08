' Exercises the tagging, lot, stock-check, internal-transfer and branch-transfer screens by
' calling their private handlers through reflection and answering their message boxes, then checks
' the rows the screens wrote in the MAIN and TRAN databases. Each test seeds its own rows under a
' code from NewCode, so runs against the same databases do not collide. NewProduct, NewTag and
' NewLotToTag seed the data. OpenBarcodeGeneration, then TagFromLot (which uses PickLot), drive
' the tag screen in the order its own menu and lot list require. The tests share the project's
' default form instances and the conset globals, so any test that changes a global restores it in
' its Finally block.
Imports System.Data.SqlClient
Imports OBVITO

' Tagging, stock movement and branch transfer: the screens opened as their menu
' handlers open them, behind the licence check (StartTests.MainWindow), against the shared
' databases. Each test makes its own products, tags and lots with codes of its own.
Public Class TaggingTests


    ''' <summary>A code no other test run has used: product, sub-product and customer codes.</summary>
    Friend Shared Function NewCode() As Integer
        ' Kept across calls, so codes handed out within one process only ever increase, even when
        ' the clock gives the same millisecond twice.
        Static last As Integer = 0
        ' Milliseconds since the epoch, folded into 100000000 to 899999999. That stays inside
        ' Integer and always has nine digits, so codes keep the same width in names and tag ids.
        ' The fold repeats about every nine days.
        Dim c As Integer = CInt((DateTime.UtcNow.Ticks \ 10000) Mod 800000000) + 100000000
        ' Two calls in the same millisecond would both get, say, 123456789. The second one becomes
        ' 123456790 instead.
        If c <= last Then c = last + 1
        last = c
        Return c
    End Function

    ''' <summary>
    ''' Answers the message boxes the screen shows while <paramref name="action"/> runs: each box's
    ''' text goes to <paramref name="answer"/>, whose result closes it. Returns the texts seen.
    ''' </summary>
    Friend Shared Function Answering(ByVal answer As Func(Of String, DialogResult), ByVal action As Action) As List(Of String)
        ' Collects box texts in the order the boxes appeared. The tick handler below is the only
        ' thing that writes to it.
        Dim seen As New List(Of String)
        ' A WinForms timer ticks on the UI thread. A modal message box pumps messages, so ticks
        ' still fire while the screen is blocked waiting for the answer.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   ' Matches by type name, so only the platform's message box
                                   ' forms are answered. Other dialogs the screen opens are left
                                   ' to the test.
                                   If f.GetType().Name.Contains("MessageBox") AndAlso f.Visible Then
                                       Dim text As String = BoxText(f)
                                       seen.Add(text)
                                       ' Setting DialogResult on a modal form closes it. The
                                       ' handler's caller then sees this result as if the user had
                                       ' clicked it.
                                       f.DialogResult = answer(text)
                                       ' Only one box per 200 ms tick. A box that opens another
                                       ' box gets the second one answered on a later tick.
                                       Exit For
                                   End If
                               Next
                           End Sub
        ' Started before the action, because the first box may appear before the action returns.
        t.Start()
        Try
            action()
        Finally
            ' Stopped in Finally, so boxes shown after the action (for example by the next
            ' Answering call or by Close) are not answered by this handler.
            t.Stop()
            t.Dispose()
        End Try
        ' An empty list means the action showed no box at all. Several tests assert exactly that.
        Return seen
    End Function

    ''' <summary>The message of a message box form (Mono keeps it in a private field).</summary>
    Friend Shared Function BoxText(ByVal f As Form) As String
        ' Searches the box's non-public instance string fields whose name contains "text", in any
        ' case. The first non-null one is taken as the message.
        For Each fi As Reflection.FieldInfo In f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If fi.FieldType Is GetType(String) AndAlso fi.Name.ToLower().Contains("text") Then
                Dim v As Object = fi.GetValue(f)
                If v IsNot Nothing Then Return CStr(v)
            End If
        Next
        ' If no such field holds a value, the form's caption is returned instead. Assertions on
        ' message text would then compare against the caption.
        Return f.Text
    End Function

    ''' <summary>Calls a screen's own (private) handler or routine.</summary>
    Friend Shared Sub Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object)
        ' IgnoreCase lets handler names be written in any case. Public is included so public
        ' routines can be called the same way.
        Dim m As Reflection.MethodInfo = target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
        ' A renamed or removed handler fails here with a null method, instead of failing later
        ' with a null reference.
        Assert.NotNull(m)
        Try
            m.Invoke(target, args)
        Catch ex As Reflection.TargetInvocationException
            ' Reflection wraps whatever the handler throws. Rethrowing the inner exception with
            ' its captured stack makes assertion failures and screen errors surface as themselves.
            System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ''' <summary>
    ''' Simulates a key press by calling a KeyDown handler directly with the given sender. Modifiers
    ''' are not set, so Shift arrives as its own ShiftKey press.
    ''' </summary>
    Friend Shared Sub Key(ByVal target As Object, ByVal handler As String, ByVal sender As Object, ByVal k As Keys)
        Invoke(target, handler, sender, New KeyEventArgs(k))
    End Sub

    ''' <summary>A product with one sub-product of metal GOLD, both active, in MAIN.</summary>
    Friend Shared Sub NewProduct(ByVal code As Integer, ByVal name As String)
        ' The product and its sub-product share one code. The tests therefore build combo texts as
        ' "name`code" and "name SUB`code" from the same number.
        Exec(conset.MAINDB, "insert into Product (Procode,ProName,Metal,Active) values (@c,@n,'GOLD','Y')", P("@c", code), P("@n", name))
        Exec(conset.MAINDB, "insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,@c,@n,'Y')", P("@c", code), P("@n", name & " SUB"))
    End Sub

    ' ---- frmLot: lot creation ----

    <Fact>
    Public Sub LotMadeTaggedAndClosedPutsItsTagsInTheStockReport()
        ' Opens the main window behind the licence check. Every test does this first, even when it
        ' does not use main afterwards.
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "LOTTEST" & code)
        ' MnuLotCreation_Click
        main.Picture1.Visible = False
        ' The project's default instance. Closing it here lets the next test use of Forms.frmLot
        ' get a fresh one.
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        ' Shows the screen, or restores a visible one, the way the lot-creation menu handler does.
        If Forms.frmLot.Visible = False Then
            Forms.frmLot.Show()
        Else
            Forms.frmLot.WindowState = FormWindowState.Normal
            Forms.frmLot.BringToFront()
        End If
        Dim f As frmLot = Forms.frmLot
        Try
            Invoke(f, "CmdAdd_Click", f.CmdAdd, EventArgs.Empty)
            ' The lot's smith must be one.
            f.CboDesiner.Text = "NOBODY`" & code
            Assert.Equal({"Desiner does not Exist"}, Answering(Function(t) DialogResult.OK, Sub() Key(f, "CboDesiner_KeyDown", f.CboDesiner, Keys.Enter)).ToArray())
            f.CboProName.Text = "LOTTEST" & code & "`" & code
            f.CboSubProName.Text = "LOTTEST" & code & " SUB`" & code
            f.CboBranch.Text = "MAIN BRANCH`1"
            f.CboDesiner.Text = "SUPPLIER`" & code
            f.CboTypeLot.Text = "PIECE"
            f.TxtPieces.Text = "3"
            f.TxtGrossWt.Text = "12.5"
            f.TxtNetWt.Text = "12.25"
            ' Enter on the pieces box adds the filled line to the list.
            Key(f, "TxtPc_KeyDown", f.TxtPc, Keys.Enter)
            ' One row and the TOTAL row.
            Assert.Equal(2, f.LstAdd.Items.Count)
            ' Escape on the designer box leads to the save prompt. Only that prompt gets Yes, and
            ' every other box (such as a print offer) gets No.
            Dim texts As List(Of String) = Answering(Function(t) If(t.Contains("Do You Want Save"), DialogResult.Yes, DialogResult.No),
                                                     Sub() Key(f, "CboDesiner_KeyDown", f.CboDesiner, Keys.Escape))
            ' The lot number is read back as the highest lot for this product's code. That is this
            ' lot, because the code is new.
            Dim lotNo As Integer = CInt(Scalar(conset.TRANDB, "select max(LotNo) from Lot where ProCode=@c", P("@c", code)))
            Assert.Contains(texts, Function(t) t.Contains("Saved LotNo : " & lotNo))
            ' The control row's lot counter must now equal the lot just saved.
            Assert.Equal(CDbl(lotNo), CDbl(Scalar(conset.TRANDB, "select LotNo from Bcontrol")))
            Assert.Equal(1, CInt(Scalar(conset.TRANDB, "select count(*) from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal(3D, CDec(Scalar(conset.TRANDB, "select Piece from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal(12.5D, CDec(Scalar(conset.TRANDB, "select GrsWeight from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal(12.25D, CDec(Scalar(conset.TRANDB, "select NetWeight from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal(CDbl(code), CDbl(Scalar(conset.TRANDB, "select Maker from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal("GOLD", CStr(Scalar(conset.TRANDB, "select MetalCode from Lot where LotNo=@l", P("@l", lotNo))))
            f.Close()
            ' MnuLotClosing_Click: a lot whose pieces are not all tagged stays open.
            Dim c As FrmLotClosing = Global.OBVITO.My.MyProject.Forms.FrmLotClosing
            OpenAsMenu(main, c)
            ' Refreshes the closing list, selects this lot's row, then saves. It returns the
            ' messages the save shows, so the same steps can be repeated before and after tagging.
            Dim CloseLot = Function() As List(Of String)
                               c.CmdView.PerformClick()
                               For r As Integer = 1 To c.Msf.Rows.Count - 1
                                   ' Val turns a blank cell into 0, so rows without a lot number
                                   ' never match. If several rows match, the last one is selected.
                                   If Val(c.Msf.Item(r, "LotNo") & "") = lotNo Then c.Msf.Row = r
                               Next
                               Using a As New Answers("Yes", "OK")
                                   c.CmdSave.PerformClick()
                                   Return a.Shown
                               End Using
                           End Function
            ' No piece of the 3 is tagged yet, so closing is refused with the full balance.
            Assert.Equal({"Lot Not Tagged Fully, Balance Pieces 3"}, CloseLot().ToArray())
            ' MnuBarcodeGeneration_Click: the three pieces tagged as one tag.
            Exec(conset.MAINDB, "update Product set TagPre=@p where ProCode=@c", P("@p", "L" & code & "-"), P("@c", code))
            Exec(conset.MAINDB, "update SubProduct set Taged='Y' where SubCode=@c", P("@c", code))
            Exec(conset.MAINDB, "insert into SizeMaster (SizeCode,SizeName,active) values (@c,@n,'Y')", P("@c", code), P("@n", "SZ" & code))
            Dim tagging As frmTaged = OpenBarcodeGeneration(main)
            ' All 3 pieces become one tag of 12.3 g gross, out of the lot's 12.5 g.
            TagFromLot(tagging, lotNo, code, "3", "12.3")
            tagging.Close()
            ' With no pieces left, closing asks first and then confirms the closing.
            Assert.Equal({"Do You Want Close Lot No : " & lotNo, "Lot Closed : " & lotNo}, CloseLot().ToArray())
            c.Close()
            Assert.Equal("Y", CStr(Scalar(conset.TRANDB, "select Completed from Lot where LotNo=@l", P("@l", lotNo))))
            ' The 0.2 g left untagged goes to LotTrans.
            Assert.Equal(0.2D, CDec(Scalar(conset.TRANDB, "select GrsWeight from LotTrans where LotNo=@l and BType='LOTCLOSE'", P("@l", lotNo))))
            ' MnuStockDetail_Click: the tag in the branch's stock.
            Dim rep As FrmTagedReport = Global.OBVITO.My.MyProject.Forms.FrmTagedReport
            OpenAsMenu(main, rep)
            For Each it As ListViewItem In rep.CboBranch.Items
                ' Only branch 1 is ticked. Its list entries end in "`1".
                it.Checked = it.Text.EndsWith("`1")
            Next
            ' The end date is set two years ahead so that the tag's date is surely inside the
            ' range.
            rep.DtpToDate.Value = DateTime.Today.AddYears(2)
            Using New Answers("OK")
                rep.CmdView.PerformClick()
            End Using
            Dim listed As New List(Of String)
            ' Row 0 is the header, so data rows start at 1.
            For r As Integer = 1 To rep.Msf.Rows.Count - 1
                listed.Add(CStr(rep.Msf.Item(r, "TagId") & ""))
            Next
            rep.Close()
            ' The first tag from a prefix is numbered 100001, so the id is the prefix "L<code>-"
            ' followed by 100001.
            Assert.Contains("L" & code & "-100001", listed)
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmTagedScan: stock check by scanning tags into trays ----

    ''' <summary>An unsold tag of branch 1 in TRAN.</summary>
    Friend Shared Sub NewTag(ByVal tag As String, ByVal code As Integer, ByVal grs As Decimal, ByVal net As Decimal)
        ' One piece in branch 1 on lot 1, marked De 'N'. LessWeight is computed in the query as
        ' gross minus net, so 6.5 and 6.1 give 0.4.
        Exec(conset.TRANDB, "insert into Taged (TagId,Procode,SubCode,Pieces,GrsWeight,NetWeight,LessWeight,Branch,RDate,De,LotNo) values (@t,@c,@c,1,@g,@n,@g-@n,1,@d,'N',1)",
             P("@t", tag), P("@c", code), P("@g", grs), P("@n", net), P("@d", New Date(2026, 5, 2)))
    End Sub

    <Fact>
    Public Sub StockCheckScanPutsTheTagInTheTrayAndRefusesASecondScan()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "SCANTEST" & code)
        Dim tag As String = "SC" & code
        NewTag(tag, code, 6.5D, 6.1D)
        ' The tray number is derived from the code and falls in 1 to 1000000, so a tray used by
        ' another run is unlikely.
        Dim tray As Integer = code Mod 1000000 + 1
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        Forms.FrmTagedScan.Show()
        Dim f As FrmTagedScan = Forms.FrmTagedScan
        Try
            f.TxtTrayNo.Text = CStr(tray)
            f.TxtTagNo.Text = tag
            ' A first scan of an unsold tag must pass silently.
            Dim seen As List(Of String) = Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter))
            Assert.Empty(seen)
            ' The scan writes the tray number into the tag's own row in TRAN.
            Assert.Equal(CDec(tray), CDec(Scalar(conset.TRANDB, "select TrayNo from Taged where TagId=@t", P("@t", tag))))
            ' Two rows: the header and the scanned tag.
            Assert.Equal(2, f.MsfAdd.Rows.Count)
            Assert.Equal(tag, CStr(f.MsfAdd.Item(1, 1)))
            ' Column 3 holds the gross weight (6.5), and column 9 holds the sub-product name.
            Assert.Equal(6.5, Val(f.MsfAdd.Item(1, 3)))
            Assert.Equal("SCANTEST" & code & " SUB", CStr(f.MsfAdd.Item(1, 9)))
            ' The tray's totals.
            Key(f, "TxtTrayNo_KeyDown", f.TxtTrayNo, Keys.Enter)
            ' Enter on the tray box totals the tray. Its net total is the single tag's 6.1.
            Assert.Equal(6.1, Val(f.TxtTrayTotNetWt.Text))
            ' A tag already in a tray is refused with the tray it is in.
            f.CmdDelete.PerformClick()
            f.TxtTagNo.Text = tag
            ' The tag's row still carries the tray number, so this scan is refused.
            seen = Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter))
            Assert.Single(seen)
            Assert.Contains("Already Scaned", seen(0))
            Assert.Contains("TrayNo " & tray, seen(0))
            ' After the delete and the refused scan, only the header row is left.
            Assert.Equal(1, f.MsfAdd.Rows.Count)
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmTagedStockClear: tags issued between two dates ----

    <Fact>
    Public Sub StockRefreshListsTheTagsIssuedBetweenTheDates()
        ' The tag is given issue details directly in TRAN: issue date, issuing branch 1, reference
        ' numbers, type 'SA' and a year code. These make it an issued tag for the screen.
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "CLRTEST" & code)
        Dim tag As String = "CL" & code
        NewTag(tag, code, 9.25D, 9D)
        Dim issued As New Date(2026, 7, 20)
        Exec(conset.TRANDB, "update Taged set IDate=@d,IBranch=1,IRefNo=5,RecIssNo=7,IType='SA',IYearControl='2627',IUpTime=@d where TagId=@t", P("@d", issued), P("@t", tag))
        ' MnuStockUpDate_Click
        main.Picture1.Visible = False
        ' Opened the same way the stock-update menu handler opens it.
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Forms.FrmTagedStockClear.Visible = False Then
            Forms.FrmTagedStockClear.Show()
        Else
            Forms.FrmTagedStockClear.WindowState = FormWindowState.Normal
            Forms.FrmTagedStockClear.BringToFront()
        End If
        Dim f As FrmTagedStockClear = Forms.FrmTagedStockClear
        Try
            ' The range runs from the day before the issue to the issue day itself.
            f.DtpFrDate.Value = issued.AddDays(-1)
            f.DtpToDate.Value = issued
            f.TxtTagID.Text = tag
            ' Without an issuing branch the screen asks for one.
            Dim seen As List(Of String) = Answering(Function(t) DialogResult.OK, Sub() Invoke(f, "CmdView_Click", f.CmdView, EventArgs.Empty))
            ' With no issuing branch ticked, the screen shows this single message instead of
            ' listing anything.
            Assert.Equal({"Branch Name Empty"}, seen.ToArray())
            For Each it As ListViewItem In f.CboIBranch.Items
                ' Branch 1 is ticked on top of any entries already ticked.
                If it.Text.EndsWith("`1") Then it.Checked = True
            Next
            seen = Answering(Function(t) DialogResult.OK, Sub() Invoke(f, "CmdView_Click", f.CmdView, EventArgs.Empty))
            Assert.Empty(seen)
            Dim row As Integer = -1
            For r As Integer = 1 To f.Msf.Rows.Count - 1
                ' Only the row of this tag whose Sno is 10 is taken. If several match, the last
                ' one wins.
                If CStr(f.Msf.Item(r, "TagId") & "") = tag AndAlso Val(f.Msf.Item(r, "Sno")) = 10 Then row = r
            Next
            ' row stays -1 when nothing matched, so this assertion catches a missing tag.
            Assert.True(row > 0)
            Assert.Equal(9.25, Val(f.Msf.Item(row, "GrsWeight")))
            Assert.Equal("CLRTEST" & code & " SUB", CStr(f.Msf.Item(row, "SubProName")))
            ' A day after the issue the tag is not listed.
            f.DtpFrDate.Value = issued.AddDays(1)
            f.DtpToDate.Value = issued.AddDays(1)
            Invoke(f, "CmdView_Click", f.CmdView, EventArgs.Empty)
            For r As Integer = 1 To f.Msf.Rows.Count - 1
                Assert.NotEqual(tag, CStr(f.Msf.Item(r, "TagId") & ""))
            Next
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmJewelleryBranchReceiptsTaged: branch receipts ----

    <Fact>
    Public Sub BranchReceiptsViewAsksForTheReceiptTypeAndTheSendingBranch()
        ' Both this test and the receipt part of the branch test open the receipts screen through
        ' the menu's own checks.
        Dim main As MainForm = StartTests.MainWindow()
        ' MnuBranchReceipt_Click
        If conset.VersionCheck(conset.compcode) = False Then Exit Sub
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Forms.FrmJewelleryBranchReceiptsTaged.Visible = False Then Forms.FrmJewelleryBranchReceiptsTaged.Show() Else Forms.FrmJewelleryBranchReceiptsTaged.WindowState = FormWindowState.Normal
        Dim f As FrmJewelleryBranchReceiptsTaged = Forms.FrmJewelleryBranchReceiptsTaged
        Try
            ' A blank receipt type is the first thing the view refuses.
            f.cboOnlineType.Text = ""
            Dim seen As List(Of String) = Answering(Function(t) DialogResult.OK, Sub() f.CmdView.PerformClick())
            Assert.Equal({"Invalid Receipt Type"}, seen.ToArray())
            f.cboOnlineType.Text = "INWARD"
            ' The view also needs a cash counter. A placeholder entry is added when the list is
            ' empty, so the test does not depend on seeded counters.
            If f.CboCashCounter.Items.Count = 0 Then f.CboCashCounter.Items.Add("COUNTER`C1")
            f.CboCashCounter.SelectedIndex = 0
            ' A branch text that is not in "name`code" form is refused.
            f.CboBranch.Text = "NO BRANCH"
            seen = Answering(Function(t) DialogResult.OK, Sub() f.CmdView.PerformClick())
            Assert.Equal({"Invalid Branch Selection"}, seen.ToArray())
            ' A valid sending branch (branch 1, on this server) with no receiving branch chosen.
            Dim server As Object = Scalar(conset.MAINDB, "select ServerName from Branch where BranchCode=1")
            Exec(conset.MAINDB, "update Branch set ServerName=@s where BranchCode=1", P("@s", conset.server))
            Try
                f.CboBranch.Text = "MAIN BRANCH`1"
                f.CboToBranch.Text = ""
                seen = Answering(Function(t) DialogResult.OK, Sub() f.CmdView.PerformClick())
                ' A valid sending branch with a blank receiving branch gives the same message as
                ' an invalid sending branch.
                Assert.Equal({"Invalid Branch Selection"}, seen.ToArray())
            Finally
                Exec(conset.MAINDB, "update Branch set ServerName=@s where BranchCode=1", P("@s", server))
            End Try
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmTagInternalTransfer: a tag moved to another sub-product ----

    <Fact>
    Public Sub InternalTransferMovesTheTagToTheOtherSubProduct()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "ITFROM" & code)
        ' A second, newer code for the sub-product the tag is moved to.
        Dim target As Integer = NewCode()
        NewProduct(target, "ITTO" & target)
        Dim tag As String = "IT" & code
        NewTag(tag, code, 7.5D, 7.25D)
        ' These tags are given lot number 0, where NewTag gives lot 1.
        Exec(conset.TRANDB, "update Taged set LotNo=0 where TagId=@t", P("@t", tag))
        ' MnuBarcodeInternalTransfer_Click
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Not Forms.FrmTagInternalTransfer.Visible Then Forms.FrmTagInternalTransfer.Show() Else Forms.FrmTagInternalTransfer.WindowState = FormWindowState.Normal
        Dim f As FrmTagInternalTransfer = Forms.FrmTagInternalTransfer
        ' The add rights are loaded the way the menu handler loads them, before Add is pressed.
        f.AddCnt = Val(conset.SKAllowCnt("MnuBarcodeInternalTransfer", Val(main.lblUserCode.Text), "AddCnt"))
        Try
            f.CmdAdd.PerformClick()
            f.TxtTagNo.Text = tag
            ' Enter on the tag number loads the tag. Any box shown is answered OK and not checked.
            Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter))
            Assert.Equal(7.5, Val(f.TxtGrsWt.Text))
            f.CboSubProductTo.Text = "ITTO" & target & " SUB`" & target
            ' Enter on the target sub-product puts the loaded tag on the transfer list.
            Key(f, "CboSubProductTo_KeyDown", f.CboSubProductTo, Keys.Enter)
            Assert.Equal(2, f.MsfTransfer.Rows.Count)
            Assert.Equal(tag, CStr(f.MsfTransfer.Item(1, 1)))
            ' The total is shown with three decimals.
            Assert.Equal("7.500", f.TxtGrsWtTot.Text)
            ' Escape saves; the label print is declined.
            Dim seen As List(Of String) = Answering(Function(t) If(t.Contains("Do You Want Save"), DialogResult.Yes, DialogResult.No),
                                                    Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Escape))
            Assert.Contains(seen, Function(t) t.Contains("Internal Transfer Success"))
            ' The old tag row is issued as an internal transfer, and the tag stands again in stock
            ' under the new sub-product.
            Assert.Equal("ISI", CStr(Scalar(conset.TRANDB, "select IType from Taged where TagId=@t and SubCode=@c", P("@t", tag), P("@c", code))))
            ' The new row under the target sub-product is in stock: it has no issue date and is
            ' not marked deleted.
            Assert.Equal(1, CInt(Scalar(conset.TRANDB, "select count(*) from Taged where TagId=@t and SubCode=@s and IDate is null and isnull(De,'')<>'Y'", P("@t", tag), P("@s", target))))
            ' The new row carries over the tag's weight and takes the target product's code.
            Assert.Equal(7.5D, CDec(Scalar(conset.TRANDB, "select GrsWeight from Taged where TagId=@t and SubCode=@s", P("@t", tag), P("@s", target))))
            Assert.Equal(CDec(target), CDec(Scalar(conset.TRANDB, "select ProCode from Taged where TagId=@t and SubCode=@s", P("@t", tag), P("@s", target))))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub InternalTransferRefusesATagWithoutATargetSubProduct()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "ITNONE" & code)
        Dim tag As String = "IN" & code
        NewTag(tag, code, 3D, 3D)
        Exec(conset.TRANDB, "update Taged set LotNo=0 where TagId=@t", P("@t", tag))
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Not Forms.FrmTagInternalTransfer.Visible Then Forms.FrmTagInternalTransfer.Show() Else Forms.FrmTagInternalTransfer.WindowState = FormWindowState.Normal
        Dim f As FrmTagInternalTransfer = Forms.FrmTagInternalTransfer
        Try
            f.CmdAdd.PerformClick()
            f.TxtTagNo.Text = tag
            Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter))
            f.CboSubProductTo.Text = "NOTHING"
            ' A sub-product text without "`code" is refused.
            Dim seen As List(Of String) = Answering(Function(t) DialogResult.OK, Sub() Key(f, "CboSubProductTo_KeyDown", f.CboSubProductTo, Keys.Enter))
            Assert.Equal({"Invalid SubProduct Name To"}, seen.ToArray())
            ' Only the header row is left, so nothing was added.
            Assert.Equal(1, f.MsfTransfer.Rows.Count)
            ' With nothing on the list, Escape saves nothing.
            seen = Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Escape))
            ' Escape with an empty list shows this message and saves nothing.
            Assert.Equal({"No Record Found"}, seen.ToArray())
            ' No row for the tag gets an issue date, so the tag is untouched.
            Assert.Equal(0, CInt(Scalar(conset.TRANDB, "select count(*) from Taged where TagId=@t and IDate is not null", P("@t", tag))))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub InternalTransferTakesTheTagsPickedInTheBulkBarcodeList()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "BKFROM" & code)
        Dim target As Integer = NewCode()
        NewProduct(target, "BKTO" & target)
        Dim tags As String() = {"BA" & code, "BB" & code}
        ' Both tags are 2 g gross and net, on lot 0, under the source code.
        For Each t As String In tags
            NewTag(t, code, 2D, 2D)
            Exec(conset.TRANDB, "update Taged set LotNo=0 where TagId=@t", P("@t", t))
        Next
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Not Forms.FrmTagInternalTransfer.Visible Then Forms.FrmTagInternalTransfer.Show() Else Forms.FrmTagInternalTransfer.WindowState = FormWindowState.Normal
        Dim f As FrmTagInternalTransfer = Forms.FrmTagInternalTransfer
        ' The operator scans both tags and a tag that is not in stock into the bulk list, then Ok.
        Dim scanner As New Timer With {.Interval = 200}
        AddHandler scanner.Tick, Sub()
                                     Dim bulk As FrmBarcodeBulk = Nothing
                                     For Each o As Form In Application.OpenForms
                                         ' The bulk form is found by type among visible open
                                         ' forms. Until it shows, the tick does nothing.
                                         If TypeOf o Is FrmBarcodeBulk AndAlso o.Visible Then bulk = CType(o, FrmBarcodeBulk)
                                     Next
                                     If bulk Is Nothing Then Exit Sub
                                     ' The timer is stopped before any work, because the key
                                     ' handlers below can show boxes whose loops would fire this
                                     ' tick again.
                                     scanner.Stop()
                                     ' A tag that is not in stock is scanned between the two real
                                     ' ones, so both the refusal and the kept order can be
                                     ' checked.
                                     For Each t As String In {tags(0), "NOSUCH" & code, tags(1)}
                                         bulk.TxtTagNo.Text = t
                                         Key(bulk, "TxtTagNo_KeyDown", bulk.TxtTagNo, Keys.Enter)
                                     Next
                                     bulk.CmdOk.PerformClick()
                                 End Sub
        Try
            f.CmdAdd.PerformClick()
            f.CboSubProductTo.Text = "BKTO" & target & " SUB`" & target
            scanner.Start()
            ' The message about several barcodes gets Yes, and every other box gets OK. Both
            ' timers answer on the same UI thread.
            Dim seen As List(Of String) = Answering(Function(t) If(t.Contains("Multy Barcode"), DialogResult.Yes, DialogResult.OK), Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.F3))
            ' Exactly one box reads "Invalid TagNo", from the unknown tag. Other boxes may appear
            ' without failing the test.
            Assert.Single(seen, Function(t) t = "Invalid TagNo")
            ' Three rows: the header and the two real tags, in the order they were scanned.
            Assert.Equal(3, f.MsfTransfer.Rows.Count)
            Assert.Equal(tags(0), CStr(f.MsfTransfer.Item(1, 1)))
            Assert.Equal(tags(1), CStr(f.MsfTransfer.Item(2, 1)))
            ' Column 12 of a transferred row holds the target sub-product's code.
            Assert.Equal(CDbl(target), Val(f.MsfTransfer.Item(2, 12)))
        Finally
            scanner.Dispose()
            f.Close()
        End Try
    End Sub

    ' ---- frmTaged: barcode generation from a lot ----

    <Fact>
    Public Sub BarcodeGenerationListsTheLotsThatStillHavePiecesToTag()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "TAGLOT" & code)
        ' Two lot numbers derived from the code. For code 123456789, open is 23456789 and done is
        ' 23456790.
        Dim open As Integer = code Mod 100000000, done As Integer = open + 1
        Dim day As New Date(2026, 9, 3)
        ' Lot open has 4 pieces with 1 already tagged (CPiece), 10 g with 2.5 g tagged.
        Exec(conset.TRANDB, "insert into Lot (LotNo,intlineset,ProCode,SubCode,Piece,CPiece,GrsWeight,CGrsWeight,IDate,Branch,de) values (@l,1,@c,@c,4,1,10,2.5,@d,1,'N')", P("@l", open), P("@c", code), P("@d", day))
        ' Lot done has both of its 2 pieces and all 5 g tagged.
        Exec(conset.TRANDB, "insert into Lot (LotNo,intlineset,ProCode,SubCode,Piece,CPiece,GrsWeight,CGrsWeight,IDate,Branch,de) values (@l,1,@c,@c,2,2,5,5,@d,1,'N')", P("@l", done), P("@c", code), P("@d", day))
        ' MnuBarcodeGeneration_Click
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Forms.frmTaged.Visible = False Then Forms.frmTaged.Show() Else Forms.frmTaged.WindowState = FormWindowState.Normal
        Dim f As frmTaged = Forms.frmTaged
        f.AddCnt = Val(conset.SKAllowCnt("MnuBarcodeGeneration", Val(main.lblUserCode.Text), "AddCnt"))
        Try
            ' The lot button shows the grid of lots still holding untagged pieces.
            f.cmdLot.PerformClick()
            Assert.True(f.DataProduct.Visible)
            Dim lots As New List(Of Integer)
            For Each r As DataGridViewRow In f.DataProduct.Rows
                ' Only rows of this test's product are counted. The grid holds other runs' lots as
                ' well.
                If Not r.IsNewRow AndAlso CStr(r.Cells("Proname").Value & "") = "TAGLOT" & code Then lots.Add(CInt(r.Cells("LotNo").Value))
            Next
            ' Only the partly tagged lot is listed. The fully tagged one is left out.
            Assert.Equal({open}, lots.ToArray())
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>A tagged sub-product with a tag prefix of its own, a size and a lot line of 3 pieces, 12 g.</summary>
    Friend Shared Function NewLotToTag(ByVal code As Integer, ByVal name As String) As Integer
        NewProduct(code, name)
        ' The prefix "T<code>-" makes the first tag id "T<code>-100001".
        Exec(conset.MAINDB, "update Product set TagPre=@p where ProCode=@c", P("@p", "T" & code & "-"), P("@c", code))
        Exec(conset.MAINDB, "update SubProduct set Taged='Y' where SubCode=@c", P("@c", code))
        Exec(conset.MAINDB, "insert into SizeMaster (SizeCode,SizeName,active) values (@c,@n,'Y')", P("@c", code), P("@n", "SZ" & code))
        ' The lot number is the code's last eight digits. It is one line of 3 pieces, 12 g gross
        ' and 11.5 g net, with nothing tagged yet.
        Dim lot As Integer = code Mod 100000000
        Exec(conset.TRANDB, "insert into Lot (LotNo,intlineset,ProCode,SubCode,Piece,GrsWeight,NetWeight,IDate,Branch,Maker,MetalCode,de) values (@l,1,@c,@c,3,12,11.5,@d,1,@c,'GOLD','N')",
             P("@l", lot), P("@c", code), P("@d", New Date(2026, 9, 3)))
        Return lot
    End Function

    ''' <summary>Barcode generation opened as MnuBarcodeGeneration opens it, with its rights.</summary>
    Friend Shared Function OpenBarcodeGeneration(ByVal main As MainForm) As frmTaged
        ' Returns the default instance, opened through the menu path, with the operator's add and
        ' edit rights loaded.
        Dim f As frmTaged = Global.OBVITO.My.MyProject.Forms.frmTaged
        OpenAsMenu(main, f)
        ' Operator 1 is given add and edit rights on the screen. This must happen before the
        ' rights are read back just below.
        Exec(conset.MAINDB, "update SecurityMast set AddCnt=1,EditCnt=1 where Oper_Code=1 and controlcode='MnuBarcodeGeneration'")
        f.AddCnt = Val(conset.SKAllowCnt("MnuBarcodeGeneration", Val(main.lblUserCode.Text), "AddCnt"))
        f.EditCnt = Val(conset.SKAllowCnt("MnuBarcodeGeneration", Val(main.lblUserCode.Text), "EditCnt"))
        Return f
    End Function

    ''' <summary>Picks the lot's first line in the open lot list, as Enter on it does.</summary>
    Friend Shared Sub PickLot(ByVal f As frmTaged, ByVal lot As Integer)
        For Each r As DataGridViewRow In f.DataProduct.Rows
            ' Makes the matching row current. If nothing matches, the current cell stays where it
            ' was and the assertion below fails.
            If Not r.IsNewRow AndAlso Val(r.Cells("LotNo").Value & "") = lot Then f.DataProduct.CurrentCell = r.Cells(0)
        Next
        ' Enter on the grid loads the lot into the form, as picking it by hand does.
        Key(f, "DataProduct_KeyDown", f.DataProduct, Keys.Enter)
        Assert.Equal({CStr(lot), "1"}, {f.CboLot.Text, f.lblRno.Text})
    End Sub

    ''' <summary>Picks the lot line in the lot list, fills the pieces and weight and saves them as a tag.</summary>
    Friend Shared Sub TagFromLot(ByVal f As frmTaged, ByVal lot As Integer, ByVal code As Integer, ByVal pcs As String, ByVal grs As String)
        ' The lot grid must be showing before PickLot can find the row.
        f.cmdLot.PerformClick()
        PickLot(f, lot)
        f.CboBranch.Text = "MAIN BRANCH`1"
        f.CboSize.Text = "SZ" & code
        f.TxtPcs.Text = pcs
        f.TxtGrsWt.Text = grs
        ' A fixed 0.25 g less weight, so the net is gross minus 0.25. For example, 4.5 gives 4.25
        ' and 12.3 gives 12.05.
        f.TxtLessWt.Text = "0.25"
        Using a As New Answers("Yes", "OK")
            ' Save answers Yes to its prompt and must report the saved tag number.
            f.CmdSave.PerformClick()
            Assert.Contains(a.Shown, Function(t) t.StartsWith("Saved TagNo"))
        End Using
    End Sub

    <Fact>
    Public Sub BarcodeGenerationSavesTheTagAndAddsItToTheLotLine()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        Dim lot As Integer = NewLotToTag(code, "TAGSAVE" & code)
        Dim f As frmTaged = OpenBarcodeGeneration(main)
        Try
            TagFromLot(f, lot, code, "1", "4.5")
            ' The one live tag of the lot, ignoring rows marked deleted.
            Dim tag As DataRow = Rows(conset.TRANDB, "select * from Taged where LotNo=@l and isnull(de,'')<>'Y'", P("@l", lot)).Rows(0)
            Assert.Equal("T" & code & "-100001", tag("TagId"))
            ' 4.5 g gross minus the 0.25 g less weight gives 4.25 g net.
            Assert.Equal(4.25D, CDec(tag("NetWeight")))
            Assert.Equal(CDec(code), CDec(tag("SizeCode")))
            ' The product's last tag number moves to the number just used.
            Assert.Equal(100001D, CDec(Scalar(conset.MAINDB, "select TagNo from Product where ProCode=@c", P("@c", code))))
            Dim l As DataRow = Rows(conset.TRANDB, "select CPiece,CGrsWeight,CNetWeight from Lot where LotNo=@l", P("@l", lot)).Rows(0)
            ' The lot's tagged totals grow by the tag: 1 piece, 4.5 g gross, 4.25 g net.
            Assert.Equal({1D, 4.5D, 4.25D}, {CDec(l(0)), CDec(l(1)), CDec(l(2))})
            ' The lot is loaded again, with the tag in its list and 2 pieces left.
            Assert.Equal("2", f.TxtBalPcs.Text)
            Assert.Equal("T" & code & "-100001", CStr(f.MsfTaged.Item(1, "TagID")))
            ' A tag without pieces is refused.
            f.CboLot.Text = CStr(lot) : f.lblRno.Text = "1"
            Using a As New Answers("OK")
                f.CmdSave.PerformClick()
                Assert.Equal({"Invalid Pieces"}, a.Shown.ToArray())
            End Using
            ' The refused save wrote nothing: there is still one tag for the lot.
            Assert.Equal(1, CInt(Scalar(conset.TRANDB, "select count(*) from Taged where LotNo=@l", P("@l", lot))))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LotBoxListAndPartLotListPickTheLotLine()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        Dim lot As Integer = NewLotToTag(code, "TAGPICK" & code)
        ' A second lot line numbered lot + 1 with BType 'Part': 1 piece of 5 g.
        Exec(conset.TRANDB, "insert into Lot (LotNo,intlineset,ProCode,SubCode,Piece,GrsWeight,NetWeight,IDate,Branch,Maker,MetalCode,BType,de) values (@l,1,@c,@c,1,5,5,@d,1,@c,'GOLD','Part','N')",
             P("@l", lot + 1), P("@c", code), P("@d", New Date(2026, 9, 3)))
        Dim f As frmTaged = OpenBarcodeGeneration(main)
        Try
            ' F1 on the lot box lists every open lot; Button2 the melted and part lots.
            Key(f, "CboLot_KeyDown", f.CboLot, Keys.F1)
            PickLot(f, lot)
            ' Button2 fills the grid with the part lots, so the second line can be picked from it.
            f.Button2.PerformClick()
            PickLot(f, lot + 1)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BarcodeGenerationTakesAPasswordTypedWithShiftAndCorrectedWithBackspace()
        Dim main As MainForm = StartTests.MainWindow()
        Dim f As frmTaged = OpenBarcodeGeneration(main)
        Try
            Using a As New Answers("OK")
                ' Shift arrives as a key of its own, and Back removes the X typed before it. The
                ' letters that reach the box are therefore ADMIN, and Enter submits them.
                For Each k As Keys In {Keys.ShiftKey, Keys.A, Keys.D, Keys.M, Keys.X, Keys.Back, Keys.I, Keys.N, Keys.Enter}
                    Key(f, "TxtOper_Pass_KeyDown", f.TxtOper_Pass, k)
                Next
                Assert.Empty(a.Shown)
            End Using
            ' The accepted password shows its operator's name. No box was shown along the way.
            Assert.Equal("ADMIN", f.lblUserName.Text)
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- frmTagSplit: one tag split in two ----

    <Fact>
    Public Sub TagSplitReplacesTheTagByTheNewTagsOfTheSameLot()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        Dim lot As Integer = NewLotToTag(code, "SPLIT" & code)
        Dim tag As String = "SPL" & code
        ' An existing tag of 2 pieces on the lot's line: 10 g gross, 0.5 g less and 9.5 g net.
        Exec(conset.TRANDB, "insert into Taged (TagId,LotNo,Lotintlineset,Procode,SubCode,SizeCode,Pieces,GrsWeight,LessWeight,NetWeight,Branch,RDate,Flag,de) values (@t,@l,1,@c,@c,@c,2,10,0.5,9.5,1,@d,'RE','N')",
             P("@t", tag), P("@l", lot), P("@c", code), P("@d", New Date(2026, 9, 3)))
        ' The lot's tagged totals are set to match this tag, so the split can be checked to leave
        ' them unchanged.
        Exec(conset.TRANDB, "update Lot set CPiece=2,CGrsWeight=10,CNetWeight=9.5 where LotNo=@l", P("@l", lot))
        ' MnuBarcodeSplit_Click
        Dim f As frmTagSplit = Global.OBVITO.My.MyProject.Forms.frmTagSplit
        OpenAsMenu(main, f)
        Try
            f.TxtTagNo.Text = tag
            Using New Answers("OK")
                Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter)
            End Using
            ' Enter on the tag number loads its gross weight.
            Assert.Equal(10.0, Val(f.TxtGrsWt.Text))
            Dim g = f.MsfSplitWeight
            ' Part 1 is 1 piece, 6 g gross and 0.5 g less weight. The grid's columns 1 to 3 are
            ' pieces, gross and less.
            g.Item(1, 1) = 1 : g.Item(1, 2) = 6 : g.Item(1, 3) = 0.5
            ' The parts must weigh what the tag weighs.
            Using a As New Answers("OK")
                f.CmdSave.PerformClick()
                ' 6 g of parts against a 10 g tag does not add up, so the save is refused with
                ' both weights to three decimals.
                Assert.Equal({"Split Grs Weight 6.000 Grs Weight 10.000 Not Tally"}, a.Shown.ToArray())
            End Using
            ' Part 2 is 1 piece of 4 g with no less weight, so the parts total 10 g.
            g.Item(2, 1) = 1 : g.Item(2, 2) = 4
            Using New Answers("Yes", "OK")
                f.CmdSave.PerformClick()
            End Using
            ' The old tag is kept, marked deleted with reason SPLIT.
            Assert.Equal("SPLIT", CStr(Scalar(conset.TRANDB, "select DelReason from Taged where TagId=@t and de='Y'", P("@t", tag))))
            ' The new tags are numbered from the product's prefix. The lot has no tags from it
            ' yet, so they start at 100001.
            Dim parts As DataTable = Rows(conset.TRANDB, "select TagId,Pieces,GrsWeight,NetWeight from Taged where LotNo=@l and isnull(de,'')<>'Y' order by TagId", P("@l", lot))
            Assert.Equal({"T" & code & "-100001", "T" & code & "-100002"}, {parts.Rows(0)(0), parts.Rows(1)(0)})
            ' 6 g minus 0.5 g gives 5.5 g net, and 4 g minus nothing gives 4 g.
            Assert.Equal({5.5D, 4D}, {CDec(parts.Rows(0)("NetWeight")), CDec(parts.Rows(1)("NetWeight"))})
            Dim l As DataRow = Rows(conset.TRANDB, "select CPiece,CGrsWeight,CNetWeight from Lot where LotNo=@l", P("@l", lot)).Rows(0)
            ' The lot's totals stay 2 pieces, 10 g and 9.5 g, because the parts replace the tag
            ' like for like.
            Assert.Equal({2D, 10D, 9.5D}, {CDec(l(0)), CDec(l(1)), CDec(l(2))})
            ' The screen lists the new tag ids, separated by commas.
            Assert.Equal("T" & code & "-100001,T" & code & "-100002", f.TxtSplitTagID.Text)
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmJewelleryBranchIssueT and FrmJewelleryBranchSendTaged: tags marked and sent to a branch ----

    <Fact>
    Public Sub TagsMarkedForABranchAreSentThereForItsReceipt()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewLotToTag(code, "BRMARK" & code)
        Dim tag As String = "BM" & code
        ' A live tag of branch 1 under this run's company code, 8.5 g gross and 8 g net.
        Exec(conset.TRANDB, "insert into Taged (TagId,TagNo,Procode,SubCode,Pieces,GrsWeight,NetWeight,Branch,RDate,CompCode,de) values (@t,1,@c,@c,1,8.5,8,1,@d,@k,'N')",
             P("@t", tag), P("@c", code), P("@d", New Date(2026, 9, 3)), P("@k", conset.compcode))
        ' The branch of another company (its own databases), as the branches a company sends to are.
        Exec(conset.MAINDB, "insert into Branch (BranchCode,Branch,compcode,active) values (@c,@n,@k,'Y')", P("@c", code), P("@n", "BR" & code), P("@k", "TR" & code))
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        ' The TRAN database name, connection string and connection are saved, along with whether
        ' ESTIMATECODE is added and branch 1's server name. The Finally block puts them back.
        Dim senderTran As String = conset.TRANDB, senderStr As String = conset.TranStr, senderCon As SqlConnection = conset.TranCon, estimate As Boolean, server As Object = DBNull.Value
        Try
            ' MnuBranchMark_Click
            Dim m As FrmJewelleryBranchIssueT = Forms.FrmJewelleryBranchIssueT
            OpenAsMenu(main, m)
            ' An unknown tag must be refused before the real one is marked.
            m.TxtTagNo.Text = "NOSUCH" & code
            Using a As New Answers("OK")
                Key(m, "TxtTagNo_KeyDown", m.TxtTagNo, Keys.Enter)
                Assert.Equal({"Invalid TagNo"}, a.Shown.ToArray())
            End Using
            m.TxtTagNo.Text = tag
            Key(m, "TxtTagNo_KeyDown", m.TxtTagNo, Keys.Enter)
            ' The receiving branch is picked by its list text.
            m.CboToBranch.SelectedIndex = m.CboToBranch.FindString("BR" & code)
            m.TxtLRNO.Text = "LR" & code
            Using a As New Answers("OK")
                m.cmdSave.PerformClick()
                ' The save reports the number of tags marked and the branch they are for.
                Assert.Equal({"Marked 1 Tags for BR" & code}, a.Shown.ToArray())
            End Using
            m.Close()
            ' Marking writes the receiving branch's code onto the tag.
            Assert.Equal(CDbl(code), CDbl(Scalar(conset.TRANDB, "select TransBranch from Taged where TagId=@t", P("@t", tag))))
            ' MnuBranchIssue_Click
            Dim s As FrmJewelleryBranchSendTaged = Forms.FrmJewelleryBranchSendTaged
            OpenAsMenu(main, s)
            s.CboBranch.Text = "MAIN BRANCH`1"
            Using a As New Answers("OK")
                s.CmdView.PerformClick()
                ' With no receiving branch chosen, the view is refused.
                Assert.Equal({"Invalid Branch"}, a.Shown.ToArray())
            End Using
            s.CboToBranch.Text = "BR" & code & "`" & code
            s.CmdView.PerformClick()
            ' The marked tag is listed for sending to that branch.
            Assert.Equal(tag, CStr(s.Msf.Item(1, "TagId")))
            Using a As New Answers("Yes", "OK")
                s.CmdSave.PerformClick()
                Assert.Contains(a.Shown, Function(t) t.StartsWith("Issue No : "))
            End Using
            s.Close()
            Dim issued As DataRow = Rows(conset.TRANDB, "select IType,RecIssNo,SendRefNo from Taged where TagId=@t", P("@t", tag)).Rows(0)
            Assert.Equal("BI", issued("IType"))
            ' The issue number on the tag is the control row's latest branch issue number.
            Assert.Equal(CDbl(issued("RecIssNo")), CDbl(Scalar(conset.TRANDB, "select BranchIssueNo from BControl")))
            ' What the receiving branch's screen reads: sent, not received, a branch issue between the two companies.
            Dim sent As DataRow = Rows(conset.TRANDB, "select * from TagedBranch where TAGID=@t", P("@t", tag)).Rows(0)
            ' The copy of the tag for the receiver records type BI, the LR number, and both the
            ' sending and the receiving company codes.
            Assert.Equal({"BI", "LR" & code, conset.compcode, "TR" & code}, {sent("Itype"), sent("LRNo"), sent("CompCode"), sent("TransCompCode")})
            Assert.Equal(CDbl(issued("SendRefNo")), CDbl(sent("SendRefNo")))
            ' No receipt reference yet: the tag is sent but not received.
            Assert.True(IsDBNull(sent("BRecdRefNo")))
            ' MnuBranchReceipt_Click at the receiving branch, with a transaction database of its own
            ' of the same year (the tables its receipt uses); the sending branch 1 is on this server.
            Dim receiver As String = "DDDDR" & Mid(senderTran, 6)
            ' The receiver's database is created only once. Later runs reuse it.
            If Scalar("master", "select count(*) from sysdatabases where name=@n", P("@n", receiver)) = 0 Then
                Exec("master", "create database " & receiver)
                For Each t In {"AcHeadMaster", "DateSession", "BControl"}
                    ' Selecting into a new table with a false condition copies the columns but no
                    ' rows.
                    Exec(receiver, "select * into " & t & " from " & senderTran & ".dbo." & t & " where 1=2")
                Next
            End If
            server = Scalar(conset.MAINDB, "select ServerName from Branch where BranchCode=1")
            ' Branch 1 points at this server, and a customer with the test's code is added as the
            ' receiving party.
            Exec(conset.MAINDB, "update Branch set ServerName=@s where BranchCode=1; insert into Customer (CusCode,CusName,de) values (@c,@n,'N')", P("@s", conset.server), P("@c", code), P("@n", "BR PARTY " & code))
            estimate = Scalar(conset.MAINDB, "select count(*) from ParamControl where ParamCode='ESTIMATECODE'") = 0
            ' ESTIMATECODE is inserted only when absent, and the flag makes the Finally block
            ' delete only a row this test added.
            If estimate Then Exec(conset.MAINDB, "insert into ParamControl (ParamCode,ParamText) values ('ESTIMATECODE','')")
            ' The party's account row and, when missing, a date-session row for project 4 on the
            ' day of the issue.
            Exec(receiver, "insert into AcHeadMaster (CusCode,DealerSeal,de) values (@c,@s,'N'); if not exists (select * from DateSession where ProjectCode=4) insert into DateSession (ProjectCode,CurDate) values (4,@d)", P("@c", code), P("@s", "BI" & code & "-1"), P("@d", sent("IDate")))
            ' The TRAN globals are switched to the receiver: the database name is swapped inside
            ' the connection string and a new connection is opened. From here on, screens read the
            ' receiver's tables.
            conset.TRANDB = receiver : conset.TranStr = Replace(senderStr, senderTran, receiver) : conset.TranCon = New SqlConnection(conset.TranStr) : conset.TranCon.Open()
            Dim r As FrmJewelleryBranchReceiptsTaged = Forms.FrmJewelleryBranchReceiptsTaged
            OpenAsMenu(main, r)
            r.cboOnlineType.Text = "INWARD"
            r.CboToBranch.Text = "BR" & code & "`" & code
            r.CboBranch.Text = "MAIN BRANCH`1"
            ' The date range covers only the issue day.
            r.DtpFrDate.Value = CDate(sent("IDate")) : r.DtpToDate.Value = CDate(sent("IDate"))
            r.CmdView.PerformClick()
            ' The receiving screen lists the sent tag.
            Assert.Equal(tag, CStr(r.Msf.Item(1, "TagId")))
            ' Enter on the party audits the received tags.
            Using a As New Answers("Yes", "OK")
                Key(r, "CmbPartyP_KeyDown", r.CmbPartyP, Keys.Enter)
                ' Several boxes may appear, and the audit must end with this one.
                Assert.Equal("Audit Over", a.Shown.Last())
            End Using
            r.Close()
            ' The audit is written to the sender's TagedBranch row, read here by the sender's
            ' database name.
            Dim audited As DataRow = Rows(senderTran, "select AuditDate,AuditStaff from TagedBranch where TAGID=@t", P("@t", tag)).Rows(0)
            ' The audit date is the receiver's latest session date for project 4.
            Assert.Equal(CDate(Scalar(receiver, "select max(CurDate) from DateSession where ProjectCode=4")), CDate(audited("AuditDate")))
            Assert.Equal(CDbl(main.lblusercode.Text), CDbl(audited("AuditStaff")))
        Finally
            If estimate Then Exec(conset.MAINDB, "delete from ParamControl where ParamCode='ESTIMATECODE'")
            ' Only the connection this test opened is closed. If the switch never happened, the
            ' sender's connection is left open.
            If conset.TranCon IsNot senderCon Then conset.TranCon.Close()
            conset.TRANDB = senderTran : conset.TranStr = senderStr : conset.TranCon = senderCon
            ' The added branch is made inactive instead of deleted, and branch 1's server name is
            ' put back.
            Exec(conset.MAINDB, "update Branch set active='N' where BranchCode=@c; update Branch set ServerName=@s where BranchCode=1", P("@c", code), P("@s", server))
        End Try
    End Sub

    <Fact>
    Public Sub InternalTransferLoadsATagWhoseProductIsNoLongerActive()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "ITOLD" & code)
        Dim tag As String = "IO" & code
        NewTag(tag, code, 4.5D, 4.25D)
        Exec(conset.TRANDB, "update Taged set LotNo=0 where TagId=@t", P("@t", tag))
        ' The product is deactivated after the tag exists, so the transfer must still load the
        ' tag.
        Exec(conset.MAINDB, "update Product set Active='N' where Procode=@c", P("@c", code))
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Not Forms.FrmTagInternalTransfer.Visible Then Forms.FrmTagInternalTransfer.Show() Else Forms.FrmTagInternalTransfer.WindowState = FormWindowState.Normal
        Dim f As FrmTagInternalTransfer = Forms.FrmTagInternalTransfer
        Try
            f.CmdAdd.PerformClick()
            f.TxtTagNo.Text = tag
            Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter))
            Assert.Equal(4.5, Val(f.TxtGrsWt.Text))
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmTagPCUpdate: tag purchase cost ----

    <Fact>
    Public Sub TagPurchaseCostDeleteOnTheEmptyGridKeepsItsHeader()
        Dim main As MainForm = StartTests.MainWindow()
        ' The menu handler is called directly, so the screen opens with whatever the handler sets
        ' up.
        main.MnuTagPurchaseCost_Click(main.MnuTagPurchaseCost, EventArgs.Empty)
        Dim f As FrmTagPCUpdate = Global.OBVITO.My.MyProject.Forms.FrmTagPCUpdate
        Try
            Assert.True(f.Visible)
            ' Delete on a grid that holds only its header row.
            Key(f, "MsfTaged_KeyDown", f.MsfTaged, Keys.Delete)
            Assert.Equal(1, f.MsfTaged.Rows.Count)
            ' The header row survives, with TagID still in column 10.
            Assert.Equal("TagID", CStr(f.MsfTaged.Item(0, 10)))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockCheckStockGroupEnterListsTheProductGroupsOfTheChosenMetal()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        ' A stock type on metal code 1, with a stock group and a product group under it, all with
        ' the same new code.
        Exec(conset.MAINDB, "insert into StockType (StockTypeCode,Metal_Code,StockType,Active) values (@c,1,@n,'Y')", P("@c", code), P("@n", "STSCAN" & code))
        Exec(conset.MAINDB, "insert into StockGroup (StockGroupCode,StockTypeCode,StockGroup,Active) values (@c,@c,@n,'Y')", P("@c", code), P("@n", "SGSCAN" & code))
        Exec(conset.MAINDB, "insert into ProductGroup (Productgroupcode,StockGroupCode,ProductGroup,Active) values (@c,@c,@n,'Y')", P("@c", code), P("@n", "PGSCAN" & code))
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        Forms.FrmTagedScan.Show()
        Dim f As FrmTagedScan = Forms.FrmTagedScan
        Try
            ' GOLD as its list offers it (name`code), and no stock group.
            f.cboMetal.Text = LSet("GOLD", 100) & "`G"
            f.CboStockGroup.Text = ""
            Key(f, "CboStockGroup_KeyDown", f.CboStockGroup, Keys.Enter)
            Dim listed As New List(Of String)
            For Each it As Object In f.CboProductGroup.Items
                ' Each entry's name is the part before the backtick, with padding trimmed.
                listed.Add(Trim(Split(CStr(it), "`")(0)))
            Next
            Assert.Contains("PGSCAN" & code, listed)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockCheckStoneWeightEnterRefusesATagNotInStock()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        Forms.FrmTagedScan.Show()
        Dim f As FrmTagedScan = Forms.FrmTagedScan
        Try
            ' The number of rows before the attempt. A refusal must leave it unchanged.
            Dim rows As Integer = f.MsfAdd.Rows.Count
            f.TxtTrayNo.Text = CStr(code Mod 1000000 + 1)
            f.TxtTagNo.Text = "SN" & code
            ' Product texts that point at no stock row. The tag number "SN<code>" exists nowhere.
            f.CboProduct.Text = "SCANTEST SUB`" & code
            f.CboProductSubGroup.Text = "SCANTEST`" & code
            ' Enter in the stone weight box with a tag that no stock row holds.
            Dim seen As List(Of String) = Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtStWt_KeyDown", f.TxtStWt, Keys.Enter))
            Assert.Equal({"Invalid TagNo"}, seen.ToArray())
            Assert.Equal(rows, f.MsfAdd.Rows.Count)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LotSlipPrintsACompanyNameLongerThanItsHeading()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "LOTPRN" & code)
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        Forms.frmLot.Show()
        Dim f As frmLot = Forms.frmLot
        ' The company name global is saved and restored in Finally, so a longer name can be
        ' printed just for this test.
        Dim com As String = conset.COM
        ' A name longer than the slip's heading, as the test name says.
        conset.COM = "SRI LAKSHMI NARAYANA JEWELLERS"
        Try
            Invoke(f, "CmdAdd_Click", f.CmdAdd, EventArgs.Empty)
            f.CboProName.Text = "LOTPRN" & code & "`" & code
            f.CboSubProName.Text = "LOTPRN" & code & " SUB`" & code
            f.CboBranch.Text = "MAIN BRANCH`1"
            f.CboDesiner.Text = "SUPPLIER`" & code
            f.CboTypeLot.Text = "PIECE"
            ' A 2-piece, 4.5 g line, added by Enter on the pieces box below.
            f.TxtPieces.Text = "2" : f.TxtGrossWt.Text = "4.5" : f.TxtNetWt.Text = "4.5"
            Key(f, "TxtPc_KeyDown", f.TxtPc, Keys.Enter)
            ' Any old print file is deleted, so the check below reads only what this save printed.
            IO.File.Delete(conset.SKCurDir & "/EstPrint.txt")
            ' Both the save prompt and the print offer get Yes, and every other box gets No.
            Dim texts As List(Of String) = Answering(Function(t) If(t.Contains("Do You Want Save") Or t.Contains("Want Print"), DialogResult.Yes, DialogResult.No),
                                                     Sub() Key(f, "CboDesiner_KeyDown", f.CboDesiner, Keys.Escape))
            Assert.Contains(texts, Function(t) t.Contains("Saved LotNo"))
            ' The whole company name must appear in the printed slip.
            Assert.Contains("SRI LAKSHMI NARAYANA JEWELLERS", IO.File.ReadAllText(conset.SKCurDir & "/EstPrint.txt"))
        Finally
            conset.COM = com
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BarcodeDeleteTakesATagWhoseSubProductIsNoLongerActive()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        Dim lot As Integer = NewLotToTag(code, "TAGDEL" & code)
        Dim f As frmTaged = OpenBarcodeGeneration(main)
        Try
            TagFromLot(f, lot, code, "1", "4.5")
            ' The sub-product is deactivated after its tag exists. The delete must still find the
            ' tag.
            Exec(conset.MAINDB, "update SubProduct set Active='N' where SubCode=@c", P("@c", code))
            ' The branches other tests add have no BR<n> column in these databases: only branch 1 is flagged.
            GetType(frmTaged).GetField("StrBranchDataTransfer11", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, "BR1='',")
            ' The delete's password dialog (FrmMsgBox), answered as Enter in it does.
            f.TxtTagNo.Text = "T" & code & "-100001"
            ' The save-style prompt is answered, and a second timer types the password into the
            ' delete's own password dialog.
            Using a As New Answers("Yes", "OK"), pass As Timer = Password("123*")
                f.CmdDelete.PerformClick()
                ' The only message box is the delete prompt. The password dialog does not count as
                ' one.
                Assert.Equal({"Do You Want Delete Record"}, a.Shown.ToArray())
            End Using
            ' The deleted tag is marked deleted, not removed.
            Assert.Equal("Y", CStr(Scalar(conset.TRANDB, "select de from Taged where LotNo=@l", P("@l", lot))))
            ' The lot's tagged piece count goes back from 1 to 0.
            Assert.Equal(0D, CDec(Scalar(conset.TRANDB, "select CPiece from Lot where LotNo=@l", P("@l", lot))))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockCheckScanTakesATagWhoseSubProductHasNoRow()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        ' The product alone: no SubProduct row has the tag's sub-product code.
        Exec(conset.MAINDB, "insert into Product (Procode,ProName,Metal,Active) values (@c,@n,'GOLD','Y')", P("@c", code), P("@n", "SCANNOSUB" & code))
        Dim tag As String = "SX" & code
        NewTag(tag, code, 2.5D, 2.25D)
        Dim tray As Integer = code Mod 1000000 + 1
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        Forms.FrmTagedScan.Show()
        Dim f As FrmTagedScan = Forms.FrmTagedScan
        Try
            f.TxtTrayNo.Text = CStr(tray)
            f.TxtTagNo.Text = tag
            ' The scan must still pass silently.
            Dim seen As List(Of String) = Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter))
            Assert.Empty(seen)
            ' The scan writes the tray number even without a sub-product row.
            Assert.Equal(CDec(tray), CDec(Scalar(conset.TRANDB, "select TrayNo from Taged where TagId=@t", P("@t", tag))))
        Finally
            f.Close()
        End Try
    End Sub
End Class
