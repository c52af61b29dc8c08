Imports System.Data.SqlClient
Imports OBVITO

' Area T (tagging, stock movement and branch transfer): the screens opened as their menu
' handlers open them, behind the licence check (StartTests.MainWindow), against the shared
' databases. Each test makes its own products, tags and lots with codes of its own.
Public Class TaggingTests

    Friend Const Master As String = "Data Source=127.0.0.1,14330;User ID=sa;Password=obvito;Initial Catalog="

    Friend Shared Function Scalar(ByVal db As String, ByVal sql As String, ParamArray params() As SqlParameter) As Object
        Using con As New SqlConnection(Master & db)
            con.Open()
            Dim cmd As New SqlCommand(sql, con)
            cmd.Parameters.AddRange(params)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Friend Shared Sub Exec(ByVal db As String, ByVal sql As String, ParamArray params() As SqlParameter)
        Using con As New SqlConnection(Master & db)
            con.Open()
            Dim cmd As New SqlCommand(sql, con)
            cmd.Parameters.AddRange(params)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Friend Shared Function P(ByVal name As String, ByVal value As Object) As SqlParameter
        Return New SqlParameter(name, value)
    End Function

    ''' <summary>A code no other test run has used: product, sub-product and customer codes.</summary>
    Friend Shared Function NewCode() As Integer
        Static last As Integer = 0
        Dim c As Integer = CInt((DateTime.UtcNow.Ticks \ 10000) Mod 800000000) + 100000000
        If c <= last Then c = last + 1
        last = c
        Return c
    End Function

    ''' <summary>
    ''' Answers the message boxes the screen shows while <paramref name="action"/> runs: each box's
    ''' text goes to <paramref name="answer"/>, whose result closes it. Returns the texts seen.
    ''' </summary>
    Friend Shared Function Answering(ByVal answer As Func(Of String, DialogResult), ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name.Contains("MessageBox") AndAlso f.Visible Then
                                       Dim text As String = BoxText(f)
                                       seen.Add(text)
                                       f.DialogResult = answer(text)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>The message of a message box form (Mono keeps it in a private field).</summary>
    Private Shared Function BoxText(ByVal f As Form) As String
        For Each fi As Reflection.FieldInfo In f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If fi.FieldType Is GetType(String) AndAlso fi.Name.ToLower().Contains("text") Then
                Dim v As Object = fi.GetValue(f)
                If v IsNot Nothing Then Return CStr(v)
            End If
        Next
        Return f.Text
    End Function

    ''' <summary>
    ''' The screens load their default photo as SKCurDir &amp; "\sksun.jpg". Mono maps backslashes for
    ''' managed file access (MONO_IOMAP), but the picture itself is opened by native GDI+, which
    ''' takes the name as it is; on Linux that names a file "net48\sksun.jpg" in the folder above.
    ''' The blank placeholders are copied under those names too.
    ''' </summary>
    Friend Shared Sub PhotosForNativeGdi()
        Dim dir As String = conset.SKCurDir.TrimEnd("/"c)
        For Each name As String In {"sksun.jpg", "lantalor.jpg"}
            Dim target As String = IO.Path.GetDirectoryName(dir) & "/" & IO.Path.GetFileName(dir) & "\" & name
            ' cp, as managed file access would map the backslash back to a folder separator.
            Using cp As Process = Process.Start(New ProcessStartInfo("cp", "-n '" & dir & "/" & name & "' '" & target & "'") With {.UseShellExecute = False})
                cp.WaitForExit()
            End Using
        Next
    End Sub

    ''' <summary>Calls a screen's own (private) handler or routine.</summary>
    Friend Shared Sub Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object)
        Dim m As Reflection.MethodInfo = target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
        Assert.NotNull(m)
        Try
            m.Invoke(target, args)
        Catch ex As Reflection.TargetInvocationException
            System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    Friend Shared Sub Key(ByVal target As Object, ByVal handler As String, ByVal sender As Object, ByVal k As Keys)
        Invoke(target, handler, sender, New KeyEventArgs(k))
    End Sub

    ''' <summary>A product with one sub-product of metal GOLD, both active, in MAIN.</summary>
    Friend Shared Sub NewProduct(ByVal code As Integer, ByVal name As String)
        Exec(conset.MAINDB, "insert into Product (Procode,ProName,Metal,Active) values (@c,@n,'GOLD','Y')", P("@c", code), P("@n", name))
        Exec(conset.MAINDB, "insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,@c,@n,'Y')", P("@c", code), P("@n", name & " SUB"))
    End Sub

    ' ---- frmLot: lot creation ----

    <Fact>
    Public Sub LotCreationSavesTheListedRowsAsOneNewLot()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "LOTTEST" & code)
        ' MnuLotCreation_Click
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Forms.frmLot.Visible = False Then
            Forms.frmLot.Show()
        Else
            Forms.frmLot.WindowState = FormWindowState.Normal
            Forms.frmLot.BringToFront()
        End If
        Dim f As frmLot = Forms.frmLot
        Try
            Invoke(f, "CmdAdd_Click", f.CmdAdd, EventArgs.Empty)
            f.CboProName.Text = "LOTTEST" & code & "`" & code
            f.CboSubProName.Text = "LOTTEST" & code & " SUB`" & code
            f.CboBranch.Text = "MAIN BRANCH`1"
            f.CboDesiner.Text = "SUPPLIER`" & code
            f.CboTypeLot.Text = "PIECE"
            f.TxtPieces.Text = "3"
            f.TxtGrossWt.Text = "12.5"
            f.TxtNetWt.Text = "12.25"
            Key(f, "TxtPc_KeyDown", f.TxtPc, Keys.Enter)
            ' One row and the TOTAL row.
            Assert.Equal(2, f.LstAdd.Items.Count)
            Dim texts As List(Of String) = Answering(Function(t) If(t.Contains("Do You Want Save"), DialogResult.Yes, DialogResult.No),
                                                     Sub() Key(f, "CboDesiner_KeyDown", f.CboDesiner, Keys.Escape))
            Dim lotNo As Integer = CInt(Scalar(conset.TRANDB, "select max(LotNo) from Lot where ProCode=@c", P("@c", code)))
            Assert.Contains(texts, Function(t) t.Contains("Saved LotNo : " & lotNo))
            Assert.Equal(CDbl(lotNo), CDbl(Scalar(conset.TRANDB, "select LotNo from Bcontrol")))
            Assert.Equal(1, CInt(Scalar(conset.TRANDB, "select count(*) from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal(3D, CDec(Scalar(conset.TRANDB, "select Piece from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal(12.5D, CDec(Scalar(conset.TRANDB, "select GrsWeight from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal(12.25D, CDec(Scalar(conset.TRANDB, "select NetWeight from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal(CDbl(code), CDbl(Scalar(conset.TRANDB, "select Maker from Lot where LotNo=@l", P("@l", lotNo))))
            Assert.Equal("GOLD", CStr(Scalar(conset.TRANDB, "select MetalCode from Lot where LotNo=@l", P("@l", lotNo))))
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmPurSalesCompareReport: purchase against sales per supplier ----

    <Fact>
    Public Sub PurchaseSalesCompareShowsTheSuppliersPurchasesAgainstItsSales()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "PSCTEST" & code)
        Exec(conset.MAINDB, "insert into Customer (CusCode,CusName,Category) values (@c,@n,'VENDOR')", P("@c", code), P("@n", "VENDOR" & code))
        Dim day As New Date(2026, 6, 15)
        ' Received 5 pieces, 20 g; returned (PR) 1 piece, 2 g; sold 2 pieces, 7.5 g.
        Exec(conset.TRANDB, "insert into DPurchase (CusCode,SubCode,RecIss,Trantype,flag,Pieces,Weight,RDate,Branch) values (@c,@c,'R','PU','D',5,20,@d,1)", P("@c", code), P("@d", day))
        Exec(conset.TRANDB, "insert into DPurchase (CusCode,SubCode,RecIss,Trantype,flag,Pieces,Weight,RDate,Branch) values (@c,@c,'I','PR','D',1,2,@d,1)", P("@c", code), P("@d", day))
        Exec(conset.TRANDB, "insert into Sales (maker,SubCode,RecIss,BillType,Pieces,Weight,RDate,Branch) values (@c,@c,'I','SA',2,7.5,@d,1)", P("@c", code), P("@d", day))
        ' MnuPurSalCompareReport_Click
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Forms.FrmPurSalesCompareReport.Visible = False Then Forms.FrmPurSalesCompareReport.Show() Else Forms.FrmPurSalesCompareReport.WindowState = FormWindowState.Normal
        Dim f As FrmPurSalesCompareReport = Forms.FrmPurSalesCompareReport
        Try
            f.DtpFrDate.Value = day
            f.DtpToDate.Value = day
            f.CmbParty.Text = "VENDOR" & code & "`" & code
            Invoke(f, "CmdView_Click", f.CmdView, EventArgs.Empty)
            Dim m = f.Msf
            Dim item As Integer = -1
            For r As Integer = 1 To m.Rows.Count - 1
                If Val(m.Item(r, 0)) = 1 Then item = r
            Next
            Assert.True(item > 0)
            Assert.Equal("PSCTEST" & code & " SUB", CStr(m.Item(item, 3)))
            Assert.Equal(4.0, Val(m.Item(item, 6)))
            Assert.Equal(2.0, Val(m.Item(item, 7)))
            Assert.Equal(18.0, Val(m.Item(item, 9)))
            Assert.Equal(7.5, Val(m.Item(item, 10)))
            ' C: the supplier comparison in the stock report viewer.
            Key(f, "Msf_KeyDown", m, Keys.C)
            Dim rep As RepStockReport = Forms.RepStockReport
            Assert.True(rep.Visible)
            Assert.Equal("PURCHASE SALES COMPARE VENDOR WISE", rep.LblReportName.Text)
            Dim row As Integer = -1
            For r As Integer = 1 To rep.Msf.Rows.Count - 1
                If CStr(rep.Msf.Item(r, "VendorName") & "") = "VENDOR" & code Then row = r
            Next
            Assert.True(row > 0)
            Assert.Equal(4.0, Val(rep.Msf.Item(row, "PurQty")))
            Assert.Equal(2.0, Val(rep.Msf.Item(row, "SalQty")))
            rep.Close()
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmTagedScan: stock check by scanning tags into trays ----

    ''' <summary>An unsold tag of branch 1 in TRAN.</summary>
    Friend Shared Sub NewTag(ByVal tag As String, ByVal code As Integer, ByVal grs As Decimal, ByVal net As Decimal)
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
        Dim tray As Integer = code Mod 1000000 + 1
        PhotosForNativeGdi()
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        Forms.FrmTagedScan.Show()
        Dim f As FrmTagedScan = Forms.FrmTagedScan
        Try
            f.TxtTrayNo.Text = CStr(tray)
            f.TxtTagNo.Text = tag
            Dim seen As List(Of String) = Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter))
            Assert.Empty(seen)
            Assert.Equal(CDec(tray), CDec(Scalar(conset.TRANDB, "select TrayNo from Taged where TagId=@t", P("@t", tag))))
            Assert.Equal(2, f.MsfAdd.Rows.Count)
            Assert.Equal(tag, CStr(f.MsfAdd.Item(1, 1)))
            Assert.Equal(6.5, Val(f.MsfAdd.Item(1, 3)))
            Assert.Equal("SCANTEST" & code & " SUB", CStr(f.MsfAdd.Item(1, 9)))
            ' The tray's totals.
            Key(f, "TxtTrayNo_KeyDown", f.TxtTrayNo, Keys.Enter)
            Assert.Equal(6.1, Val(f.TxtTrayTotNetWt.Text))
            ' A tag already in a tray is refused with the tray it is in.
            f.CmdDelete.PerformClick()
            f.TxtTagNo.Text = tag
            seen = Answering(Function(t) DialogResult.OK, Sub() Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter))
            Assert.Single(seen)
            Assert.Contains("Already Scaned", seen(0))
            Assert.Contains("TrayNo " & tray, seen(0))
            Assert.Equal(1, f.MsfAdd.Rows.Count)
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmTagedStockClear: tags issued between two dates ----

    <Fact>
    Public Sub StockRefreshListsTheTagsIssuedBetweenTheDates()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = NewCode()
        NewProduct(code, "CLRTEST" & code)
        Dim tag As String = "CL" & code
        NewTag(tag, code, 9.25D, 9D)
        Dim issued As New Date(2026, 7, 20)
        Exec(conset.TRANDB, "update Taged set IDate=@d,IBranch=1,IRefNo=5,RecIssNo=7,IType='SA',IYearControl='2627',IUpTime=@d where TagId=@t", P("@d", issued), P("@t", tag))
        ' MnuStockUpDate_Click
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Forms.FrmTagedStockClear.Visible = False Then
            Forms.FrmTagedStockClear.Show()
        Else
            Forms.FrmTagedStockClear.WindowState = FormWindowState.Normal
            Forms.FrmTagedStockClear.BringToFront()
        End If
        Dim f As FrmTagedStockClear = Forms.FrmTagedStockClear
        Try
            f.DtpFrDate.Value = issued.AddDays(-1)
            f.DtpToDate.Value = issued
            f.TxtTagID.Text = tag
            ' Without an issuing branch the screen asks for one.
            Dim seen As List(Of String) = Answering(Function(t) DialogResult.OK, Sub() Invoke(f, "CmdView_Click", f.CmdView, EventArgs.Empty))
            Assert.Equal({"Branch Name Empty"}, seen.ToArray())
            For Each it As ListViewItem In f.CboIBranch.Items
                If it.Text.EndsWith("`1") Then it.Checked = True
            Next
            seen = Answering(Function(t) DialogResult.OK, Sub() Invoke(f, "CmdView_Click", f.CmdView, EventArgs.Empty))
            Assert.Empty(seen)
            Dim row As Integer = -1
            For r As Integer = 1 To f.Msf.Rows.Count - 1
                If CStr(f.Msf.Item(r, "TagId") & "") = tag AndAlso Val(f.Msf.Item(r, "Sno")) = 10 Then row = r
            Next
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
        Dim main As MainForm = StartTests.MainWindow()
        ' MnuBranchReceipt_Click
        If conset.VersionCheck(conset.compcode) = False Then Exit Sub
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Forms.FrmJewelleryBranchReceiptsTaged.Visible = False Then Forms.FrmJewelleryBranchReceiptsTaged.Show() Else Forms.FrmJewelleryBranchReceiptsTaged.WindowState = FormWindowState.Normal
        Dim f As FrmJewelleryBranchReceiptsTaged = Forms.FrmJewelleryBranchReceiptsTaged
        Try
            f.cboOnlineType.Text = ""
            Dim seen As List(Of String) = Answering(Function(t) DialogResult.OK, Sub() f.CmdView.PerformClick())
            Assert.Equal({"Invalid Receipt Type"}, seen.ToArray())
            f.cboOnlineType.Text = "INWARD"
            If f.CboCashCounter.Items.Count = 0 Then f.CboCashCounter.Items.Add("COUNTER`C1")
            f.CboCashCounter.SelectedIndex = 0
            f.CboBranch.Text = "NO BRANCH"
            seen = Answering(Function(t) DialogResult.OK, Sub() f.CmdView.PerformClick())
            Assert.Equal({"Invalid Branch Selection"}, seen.ToArray())
        Finally
            f.Close()
        End Try
    End Sub

End Class
