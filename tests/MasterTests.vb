' Drives the master screens end to end. Each test seeds rows keyed on a value from Unique into the
' two databases, opens the form the way its menu item does, sets controls and runs the named
' handlers, then reads the tables back to check what was written, retired or refused. The shared
' helpers pick list entries by the code after a backtick (CheckOnly), find grid rows by a column
' value (FindRow), fire click handlers by name (Click), and walk the inventory tree (Choose,
' AddUnder). Each step that raises message boxes runs inside an Answers scope, whose Shown list is
' compared with the expected texts. Every test that seeds or saves rows deletes them in a Finally
' block keyed on the same code or name, so a failed assertion still leaves the databases as it
' found them.
Imports System.Data.SqlClient
Imports System.Linq
Imports OBVITO

' The masters: discount, staff incentive and diamond/stone wastage rates, each opened from its
' menu item behind the licence check and saved through its own keys; the plain masters, which
' share conset's MasterSave (tested once, through FrmMetal), each with what is its own.
Public Class MasterTests

    ''' <summary>
    ''' Checks exactly the items whose text carries the given code after a backtick, unchecks every
    ''' other item, and reports whether any matched. For "GOLD`12" and code 12, InStr finds the
    ''' backtick at 5, Mid from 6 gives "12", Val gives 12, and the item is checked. Without a
    ''' backtick InStr is 0, so Mid returns the whole text; for an "ALL" entry, Val("ALL") is 0,
    ''' which would match code 0, and only the InStr &gt; 0 term keeps it unchecked.
    ''' </summary>
    Private Shared Function CheckOnly(ByVal lst As ListView, ByVal code As Integer) As Boolean
        Dim found As Boolean = False
        For Each it As ListViewItem In lst.Items
            ' Both operands are always evaluated here, but the result is the same as in the
            ' overload below, because a missing backtick forces the whole condition to False.
            it.Checked = Val(Mid(it.Text, InStr(it.Text, "`") + 1)) = code And InStr(it.Text, "`") > 0
            ' Accumulates across all items rather than stopping early, so that every non-matching
            ' item is still unchecked.
            found = found Or it.Checked
        Next
        Return found
    End Function

    ''' <summary>
    ''' Applies the same backtick rule to a CheckedListBox, whose check state is set through
    ''' SetItemChecked by index rather than on the item itself. Returns False when no item carries
    ''' the code, which the callers assert against.
    ''' </summary>
    Private Shared Function CheckOnly(ByVal lst As CheckedListBox, ByVal code As Integer) As Boolean
        Dim found As Boolean = False
        For i As Integer = 0 To lst.Items.Count - 1
            ' AndAlso skips the Val parse when an item has no backtick, so entries such as "ALL"
            ' or "ALL PARTY" never count as code 0.
            Dim hit As Boolean = InStr(lst.Items(i), "`") > 0 AndAlso Val(Mid(lst.Items(i), InStr(lst.Items(i), "`") + 1)) = code
            lst.SetItemChecked(i, hit)
            found = found Or hit
        Next
        Return found
    End Function

    <Fact>
    Public Sub DiscountMasterSavesASlabAndRetiresTheOldOne()
        Dim f As MainForm = StartTests.MainWindow()
        ' One unique value serves as SubCode, RangeCode and the cleanup key, so this test's rows
        ' never collide with real data or with other tests.
        Dim code As Integer = Unique()
        Dim range As String = "T" & code
        ' Seeds a sub-product under product 1 and a live range named "T" plus the code. The range
        ' name typed on screen is what the save must resolve back to RangeCode, so the saved
        ' Ranges column can be checked against the code.
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,1,@n,'Y'); insert into RangeMaster (Active,RangeCode,RangeName,FromWeight,ToWeight,RangeValue) values ('Y',@c,@r,0,100,1)",
             P("@c", code), P("@n", "DISC TEST " & code), P("@r", range))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmDiscountMaster)
            Dim screen As FrmDiscountMaster = Global.OBVITO.My.MyProject.Forms.FrmDiscountMaster
            Assert.True(screen.Visible)
            ' Narrows the sub-product list to the seeded code, so the save writes slabs for this
            ' test's sub-product and not for whatever the screen loaded.
            screen.LstSubProduct = conset.FillListView(screen.LstSubProduct, 550, "select SubProName Name,SubCode Code from SubProduct where SubCode=" & code, conset.MainCon, "ALL")
            Assert.True(CheckOnly(screen.LstSubProduct, code))
            ' Branch 1 is the branch every later assertion on the Branch column expects.
            Assert.True(CheckOnly(screen.LstBranch, 1))
            screen.TxtRange.Text = range
            screen.TxtFrWt.Text = "1" : screen.TxtToWt.Text = "5"
            ' The value typed into TxtMaxPcs is stored as the discount amount, and CboDisc becomes
            ' DiscFlag. Here "%" with 4 must come back as DiscFlag "%" and Discount 4.
            screen.CboDisc.Text = "%"
            screen.TxtMaxPcs.Text = "4"
            ' "Yes" answers the save confirmation that Enter on the last entry box raises.
            Using New Answers("Yes")
                Run(screen, "TxtMaxPcs_KeyDown", screen.TxtMaxPcs, Enter())
            End Using
            ' Rows marked de = 'Y' are retired, so only the live slab is counted.
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from DiscMaster where SubCode=@c and isnull(de,'')<>'Y'", P("@c", code))
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal(1, CInt(t.Rows(0)("Branch")))
            ' RangeCode equals the code, so the Ranges column shows that the typed range name "T"
            ' plus the code was resolved to its code.
            Assert.Equal(code, CInt(t.Rows(0)("Ranges")))
            Assert.Equal(4D, CDec(t.Rows(0)("Discount")))
            Assert.Equal("%", CStr(t.Rows(0)("DiscFlag")))
            Assert.Equal(5D, CDec(t.Rows(0)("ToWeight")))
            ' The grid is emptied first so that the row found after View can only come from the
            ' View query and not from earlier contents.
            screen.Msf.DataSource = Nothing
            ' The product group list is filled from Product with ProCode 1, the product the seeded
            ' sub-product sits under, so the view's filter reaches it.
            screen.LstProductGroup = conset.FillListView(screen.LstProductGroup, 550, "select ProName Name,ProCode Code from Product where ProCode=1", conset.MainCon, "ALL")
            screen.LstProductGroup.Items(0).Checked = True
            Click(screen, "CmdView")
            Assert.NotEqual(-1, FindRow(screen.Msf, "SubCode", code))

            ' The same range again replaces the slab: the first is marked deleted.
            screen.TxtFrWt.Text = "1" : screen.TxtToWt.Text = "6"
            screen.CboDisc.Text = "GM"
            screen.TxtMaxPcs.Text = "150"
            Using New Answers("Yes")
                Run(screen, "TxtMaxPcs_KeyDown", screen.TxtMaxPcs, Enter())
            End Using
            ' Ordered by rno, so the first row is the slab saved first and the second is its
            ' replacement.
            t = Rows("DDDDDMAIN", "select * from DiscMaster where SubCode=@c order by rno", P("@c", code))
            Assert.Equal(2, t.Rows.Count)
            ' The earlier slab is kept but flagged de = 'Y', and the new one is saved with de =
            ' 'N'. A same-range save retires rather than overwrites.
            Assert.Equal("Y", CStr(t.Rows(0)("de")))
            Assert.Equal("N", CStr(t.Rows(1)("de")))
            Assert.Equal(150D, CDec(t.Rows(1)("Discount")))
            Assert.Equal("GM", CStr(t.Rows(1)("DiscFlag")))
            screen.Close()
        Finally
            ' One statement removes the slabs, the sub-product and the range, all keyed on the
            ' same code.
            Exec("DDDDDMAIN", "delete from DiscMaster where SubCode=@c; delete from SubProduct where SubCode=@c; delete from RangeMaster where RangeCode=@c", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub DiscountMasterRefusesAnUnknownRange()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmDiscountMaster)
        Dim screen As FrmDiscountMaster = Global.OBVITO.My.MyProject.Forms.FrmDiscountMaster
        ' No RangeMaster row has this name, so the range lookup on save must fail.
        screen.TxtRange.Text = "NO SUCH RANGE " & code
        screen.TxtMaxPcs.Text = "4"
        ' The Answers object is created outside the Using block so that its Shown list can still
        ' be read after the scope ends.
        Dim box As New Answers("OK")
        Using box
            Run(screen, "TxtMaxPcs_KeyDown", screen.TxtMaxPcs, Enter())
        End Using
        ' Exactly one message is expected, which shows the refusal happens before any save
        ' confirmation is asked.
        Assert.Equal({"Range Master Invalid"}, box.Shown.ToArray())
        ' No slab may carry the unique code in Ranges after the refusal.
        Assert.Equal(0, CInt(Scalar("DDDDDMAIN", "select count(*) from DiscMaster where isnull(Ranges,0)=@c", P("@c", code))))
        screen.Close()
    End Sub

    <Fact>
    Public Sub IncentiveMasterSavesTheIncentiveOfEachChosenSubProduct()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' Seeds two sub-products, code and code + 1, with the same name under product 1. They are
        ' the only two rows in the list filled below.
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,1,@n,'Y'),(@c+1,1,@n,'Y')", P("@c", code), P("@n", "INC TEST " & code))
        Try
            ' Opening this screen raises a message box, which "OK" answers.
            Using New Answers("OK")
                OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmIncentiveMasterS)
            End Using
            Dim screen As FrmIncentiveMasterS = Global.OBVITO.My.MyProject.Forms.FrmIncentiveMasterS
            Assert.True(screen.Visible)
            ' Turning off the product-based mode makes the save work per sub-product, which is
            ' what the assertions read.
            screen.chkProductBaseIncentive.Checked = False
            screen.LstSubProduct = conset.FillListView(screen.LstSubProduct, 220, "select SubProName Name,SubCode Code from SubProduct where SubCode in(" & code & "," & code + 1 & ")", conset.MainCon, "ALL")
            ' Only the first entry is checked, yet the assertions below require a row for each of
            ' the two seeded sub-products, so this entry stands for every listed sub-product.
            screen.LstSubProduct.Items(0).Checked = True
            Assert.True(CheckOnly(screen.LstBranch, 1))
            screen.CboType.Text = "GM"
            screen.TxtValue.Text = "12.5"
            ' "Yes" answers the confirmation raised by Enter in the value box.
            Using New Answers("Yes")
                Run(screen, "TxtValue_KeyDown", screen.TxtValue, Enter())
            End Using
            ' Live rows only, ordered by SubCode, so row 0 is code and row 1 is code + 1.
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from IncentiveMaster where SubCode in(@c,@c+1) and isnull(de,'')<>'Y' order by SubCode", P("@c", code))
            Assert.Equal(2, t.Rows.Count)
            For Each r As DataRow In t.Rows
                Assert.Equal(12.5D, CDec(r("Amount")))
                Assert.Equal("GM", CStr(r("IncType")))
                Assert.Equal(1, CInt(r("Branch")))
            Next
            ' Both rows written by one save share one RefNo, which groups them as one entry.
            Assert.Equal(CInt(t.Rows(0)("RefNo")), CInt(t.Rows(1)("RefNo")))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from IncentiveMaster where SubCode in(@c,@c+1); delete from SubProduct where SubCode in(@c,@c+1)", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub DiamondStoneRateMasterSavesTheRateAndRetiresAnOverlappingOne()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' Seeds a sub-product, a customer and a tag type on the same code. The customer becomes
        ' the party of the rate, and the tag type its tag type column.
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,1,@n,'Y'); insert into Customer (CusCode,CusName) values (@c,'FIXWASTAGE'); insert into TagType (TagTypeCode,Type,Active) values (@c,@n,'Y')",
             P("@c", code), P("@n", "DSR TEST " & code))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.frmDiamondStoneRateMaster)
            Dim screen As frmDiamondStoneRateMaster = Global.OBVITO.My.MyProject.Forms.frmDiamondStoneRateMaster
            Assert.True(screen.Visible)
            ' Each list is refilled with just the seeded entry so the save is limited to this
            ' party, sub-product, size and tag type.
            screen.LstParty = conset.FillCheckedListBox(screen.LstParty, "select CusName Name,CusCode Code from Customer where CusCode=" & code, conset.MainCon, "ALL PARTY")
            screen.LstSubProduct = conset.FillCheckedListBox(screen.LstSubProduct, "select SubProName Name,SubCode Code from SubProduct where SubCode=" & code, conset.MainCon, "ALL")
            ' The size list holds a single "NONE" row with code 0. CheckOnly relies on the
            ' backtick guard so that an "ALL" entry is not taken for code 0.
            screen.LstSize = conset.FillCheckedListBox(screen.LstSize, "select 'NONE' Name,0 Code", conset.MainCon, "ALL")
            screen.LstTagType = conset.FillCheckedListBox(screen.LstTagType, "select Type Name,TagTypeCode Code from TagType where TagTypeCode=" & code, conset.MainCon, "")
            Assert.True(CheckOnly(screen.LstParty, code))
            Assert.True(CheckOnly(screen.LstSubProduct, code))
            Assert.True(CheckOnly(screen.LstSize, 0))
            Assert.True(CheckOnly(screen.LstBranch, 1))
            Assert.True(CheckOnly(screen.LstTagType, code))
            screen.TxtFrWt.Text = "0.5" : screen.TxtToWt.Text = "2"
            screen.TxtWasPer.Text = "8" : screen.TxtMCgm.Text = "150" : screen.TxtRate.Text = "0"
            ' Stock update is left off for these saves; the assertions read only HMMCWastage.
            screen.ChkStockUpDate.Checked = False
            ' "Yes" confirms the save and "OK" dismisses the notice that follows it.
            Using New Answers("Yes", "OK")
                ' The save fires from Enter on the stock-update checkbox, the last control of the
                ' entry order.
                Run(screen, "ChkStockUpDate_KeyDown", screen.ChkStockUpDate, Enter())
            End Using
            ' A second rate from 1.5 overlaps the first, which is retired.
            screen.TxtFrWt.Text = "1.5" : screen.TxtToWt.Text = "3"
            screen.TxtWasPer.Text = "9"
            Using New Answers("Yes", "OK")
                Run(screen, "ChkStockUpDate_KeyDown", screen.ChkStockUpDate, Enter())
            End Using
            ' Ordered by rno, so row 0 is the first band and row 1 the second.
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from HMMCWastage where SubCode=@c order by rno", P("@c", code))
            Assert.Equal(2, t.Rows.Count)
            Assert.Equal("Y", CStr(t.Rows(0)("de")))
            Assert.Equal("N", CStr(t.Rows(1)("de")))
            Assert.Equal(9D, CDec(t.Rows(1)("WasPer")))
            Assert.Equal(150D, CDec(t.Rows(1)("Mcgm")))
            ' The party, tag type and product columns come from the seeded rows. Procode 1 is the
            ' seeded sub-product's product, which was never chosen on screen.
            Assert.Equal(code, CInt(t.Rows(1)("cuscode")))
            Assert.Equal(code, CInt(t.Rows(1)("tagtype")))
            Assert.Equal(1, CInt(t.Rows(1)("Procode")))
            screen.Close()
        Finally
            ' Removes every row seeded or saved under the code.
            Exec("DDDDDMAIN", "delete from HMMCWastage where SubCode=@c; delete from SubProduct where SubCode=@c; delete from Customer where CusCode=@c; delete from TagType where TagTypeCode=@c", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub IncentiveMasterReportListsEachIncentiveWithTheStockOfItsBranch()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' A product based incentive, as the screen opens: the stock of the product's sub-products.
        Exec("DDDDDMAIN", "insert into Product (ProCode,ProName,Active) values (@c,@n,'Y'); insert into IncentiveMaster (ProCode,SubCode,Branch,Amount,IncType,RefNo,de) values (@c,0,1,7,'PCS',@c,'N')",
             P("@c", code), P("@n", "INC REP " & code))
        ' Two tags held at the end of May; one sold in May and one of another branch do not count.
        For Each t As Object() In {New Object() {1, Nothing, 4.5}, New Object() {1, Nothing, 6}, New Object() {1, #5/10/2026#, 9}, New Object() {2, Nothing, 20}}
            ' Of the four tags, two are at branch 1 with no issue date and weights 4.5 and 6; one
            ' at branch 1 has an issue date; one is at branch 2. The report must show 2 pieces and
            ' 4.5 + 6 = 10.5 gross weight. Each TagId takes the weight as a suffix so the four ids
            ' differ, and a missing issue date becomes DBNull.
            Exec("DDDDD2627", "insert into Taged (TagId,Branch,SubCode,Procode,RDate,IDate,Pieces,GrsWeight,NetWeight,de) values (@t,@b,@c,@c,@r,@i,1,@g,@g,'')",
                 P("@t", "INC" & code & "-" & t(2)), P("@b", t(0)), P("@c", code), P("@r", #5/5/2026#), P("@i", If(t(1), DBNull.Value)), P("@g", t(2)))
        Next
        Try
            Using New Answers("OK")
                OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmIncentiveMasterS)
            End Using
            Dim screen As FrmIncentiveMasterS = Global.OBVITO.My.MyProject.Forms.FrmIncentiveMasterS
            ' Enter on the product group list loads the product list, whose first entry is then
            ' checked.
            Run(screen, "LstProductGroup_KeyDown", screen.LstProductGroup, Enter())
            screen.LstProduct.Items(0).Checked = True
            Run(screen, "LstSize_KeyDown", screen.LstSize, New KeyEventArgs(Keys.F1))
            ' The end date falls after the seeded issue date, so the issued tag is outside the
            ' stock held at that date.
            screen.DtpToDate.Value = #5/31/2026#
            Click(screen, "CmdReport")
            Assert.True(screen.MsfReport.Visible)
            Dim r As Integer = FindRow(screen.MsfReport, "SubProductName", "INC REP " & code)
            Assert.NotEqual(-1, r)
            Assert.Equal("PCS", CStr(screen.MsfReport.Item(r, "IncType")))
            ' Two pieces and 10.5 grams, the two branch-1 tags still held. The issued tag and the
            ' branch-2 tag add nothing.
            Assert.Equal(2.0, CDbl(screen.MsfReport.Item(r, "Pieces")))
            Assert.Equal(10.5, CDbl(screen.MsfReport.Item(r, "GrsWeight")), 3)
            screen.Close()
        Finally
            ' The incentive and product live in one database and the tags in the other, so each is
            ' cleaned with its own call.
            Exec("DDDDDMAIN", "delete from IncentiveMaster where ProCode=@c; delete from Product where ProCode=@c", P("@c", code))
            Exec("DDDDD2627", "delete from Taged where SubCode=@c", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub SectionIncentiveMasterRefusesAPeriodThatEnclosesALiveMasterOfTheGroup()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' The product group is seeded in one database, and an existing live section master
        ' covering it, for branch 1 over a ten-day period, in the other.
        Exec("DDDDDMAIN", "insert into ProductGroup (StockGroupCode,Productgroupcode,Active,ProductGroup) values (@c,@c,'Y',@n)", P("@c", code), P("@n", "SIM PG " & code))
        Exec("DDDDD2627", "insert into IncSecMaster (Code,Branch,SectionName,FromDate,ToDate,de) values (@c,1,@n,'2026-05-10','2026-05-20','N'); insert into IncSecMastPG (Code,ProductGroupCode,de) values (@c,@c,'N')", P("@c", code), P("@n", "SIM " & code))
        Try
            Using New Answers("OK")
                OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmIncentiveMaster)
            End Using
            Dim screen As FrmIncentiveMaster = Global.OBVITO.My.MyProject.Forms.FrmIncentiveMaster
            ' Add mode clears the entry for a new section master.
            Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            ' The chosen period covers the whole month and so encloses the seeded ten-day period.
            screen.DtpFrDate.Value = #5/1/2026# : screen.DtpToDate.Value = #5/31/2026#
            ' Branch text follows the name, backtick, code form, here branch 1, the branch of the
            ' seeded master.
            screen.CboBranch.Text = "MAIN`1"
            Dim r As Integer = FindRow(screen.MsfProductGroup, "Code", code)
            ' Marking the group's Sele cell and making its row current is what the Escape handler
            ' reads.
            screen.MsfProductGroup.Item(r, "Sele") = "Y"
            screen.MsfProductGroup.Row = r
            Using a As New Answers("OK")
                ' Escape on the group grid runs the overlap check for the current row.
                Run(screen, "MsfProductGroup_KeyDown", screen.MsfProductGroup, New KeyEventArgs(Keys.Escape))
                ' The refusal names the group, so the text is built from the seeded group name.
                Assert.Equal({"This Product Group ( SIM PG " & code & " )" & vbCrLf & "Already Found Another Incentive Master. Kindly Check"}, a.Shown.ToArray())
            End Using
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from ProductGroup where Productgroupcode=@c", P("@c", code))
            Exec("DDDDD2627", "delete from IncSecMaster where Code=@c; delete from IncSecMastPG where Code=@c", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub DiamondStoneRateMasterPlusRaisesTheChargesOfTheRateAndTheStockBehindItsPassword()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' Seeds a rate band from 1 to 3 with wastage 8, making charge 100 and hallmark 0, for the
        ' seeded party, sub-product and tag type at branch 1.
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,1,@n,'Y'); insert into Customer (CusCode,CusName) values (@c,@n); insert into TagType (TagTypeCode,Type,Active) values (@c,@n,'Y');" &
             " insert into HMMCWastage (CusCode,SubCode,Procode,Branch,SizeCode,TagType,FromWeight,ToWeight,WasPer,Mcgm,HMPer,de) values (@c,@c,1,1,0,@c,1,3,8,100,0,'N')", P("@c", code), P("@n", "DSP TEST " & code))
        ' One tag of weight 2, inside the band, at wastage 8 and making charge 0, in the stock
        ' table of the other database.
        Exec("DDDDD2627", "insert into Taged (TagId,Branch,SubCode,Procode,TagType,RDate,Pieces,GrsWeight,NetWeight,WasPer,MCGm) values (@t,1,@c,1,@c,@r,1,2,2,8,0)", P("@t", "DSP" & code), P("@c", code), P("@r", Now.Date))
        ' The password is the setting RATEPLUSPASSWORD: a new word is taken and the old one refused.
        Dim word As Object = Scalar("DDDDDMAIN", "select ParamText from ParamControl where ParamCode='RATEPLUSPASSWORD'")
        ' The setting is replaced so the test knows which word is accepted.
        Exec("DDDDDMAIN", "update ParamControl set ParamText='NEWPLUS' where ParamCode='RATEPLUSPASSWORD'")
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.frmDiamondStoneRateMaster)
            Dim screen As frmDiamondStoneRateMaster = Global.OBVITO.My.MyProject.Forms.frmDiamondStoneRateMaster
            screen.LstParty = conset.FillCheckedListBox(screen.LstParty, "select CusName Name,CusCode Code from Customer where CusCode=" & code, conset.MainCon, "ALL PARTY")
            screen.LstSubProduct = conset.FillCheckedListBox(screen.LstSubProduct, "select SubProName Name,SubCode Code from SubProduct where SubCode=" & code, conset.MainCon, "ALL")
            screen.LstSize = conset.FillCheckedListBox(screen.LstSize, "select 'NONE' Name,0 Code", conset.MainCon, "ALL")
            screen.LstTagType = conset.FillCheckedListBox(screen.LstTagType, "select Type Name,TagTypeCode Code from TagType where TagTypeCode=" & code, conset.MainCon, "")
            For Each l As CheckedListBox In {screen.LstParty, screen.LstSubProduct, screen.LstTagType}
                Assert.True(CheckOnly(l, code))
            Next
            Assert.True(CheckOnly(screen.LstSize, 0))
            Assert.True(CheckOnly(screen.LstBranch, 1))
            screen.TxtFrWt.Text = "1" : screen.TxtToWt.Text = "3"
            ' The additions apply to the rate's own figures: wastage "%" 1.5 on 8 gives 8 + 1.5 =
            ' 9.5 and not 8 × 1.015, and making charge "GM" 20 on 100 gives 120.
            screen.CboWasPlus.Text = "%" : screen.TxtWasPlus.Text = "1.5"
            screen.CboMCPlus.Text = "GM" : screen.TxtMCPlus.Text = "20"
            screen.CboHMPlus.Text = "%" : screen.TxtHMPlus.Text = "5"
            ' Both targets are ticked, so the rate and the tag in stock are raised in one pass.
            screen.ChkMaster.Checked = True : screen.ChkStock.Checked = True
            ' The Answers object is disposed by hand once the wrong-word attempt is done, and only
            ' then is Shown read.
            Dim box As New Answers("OK")
            ' Password supplies a word that does not match the setting, so the click must stop at
            ' the check.
            Using pass As Timer = Password("wasplu")
                Click(screen, "CmdPlus")
            End Using
            box.Dispose()
            Assert.Equal({"Invalid Password"}, box.Shown.ToArray())
            ' The accepted word is typed in lower case while the setting holds upper case, so the
            ' check ignores case. "Yes" confirms and "OK" dismisses the notice.
            Using yes As New Answers("Yes", "OK"), pass As Timer = Password("newplus")
                Click(screen, "CmdPlus")
            End Using
            ' The hallmark charge, 0 in the rate, stays 0; so does the tag's making charge.
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from HMMCWastage where SubCode=@c", P("@c", code))
            ' Wastage 9.5 and making charge 120, as traced above.
            Assert.Equal({9.5D, 120D, 0D}, {CDec(t.Rows(0)("WasPer")), CDec(t.Rows(0)("Mcgm")), CDec(t.Rows(0)("HMPer"))})
            t = Rows("DDDDD2627", "select * from Taged where SubCode=@c", P("@c", code))
            Assert.Equal({9.5D, 0D}, {CDec(t.Rows(0)("WasPer")), CDec(t.Rows(0)("MCGm"))})
            ' Edi = 'Y' marks the tag as changed by the raise.
            Assert.Equal("Y", CStr(t.Rows(0)("Edi")))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from HMMCWastage where SubCode=@c; delete from SubProduct where SubCode=@c; delete from Customer where CusCode=@c; delete from TagType where TagTypeCode=@c", P("@c", code))
            Exec("DDDDD2627", "delete from Taged where SubCode=@c", P("@c", code))
            ' Restores the original password setting even when an assertion above fails.
            Exec("DDDDDMAIN", "update ParamControl set ParamText=@w where ParamCode='RATEPLUSPASSWORD'", P("@w", word))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first data row whose cell in the named column equals the value when both are
    ''' compared as strings, or -1 if none does. Scanning starts at row 1, skipping the heading row
    ''' 0. Appending "" turns Nothing or DBNull into "" and lets an Integer code such as 42 match a
    ''' cell holding "42".
    ''' </summary>
    Private Shared Function FindRow(ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As String, ByVal value As Object) As Integer
        For i As Integer = 1 To Msf.Rows.Count - 1
            If Msf.Item(i, col) & "" = value & "" Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Runs the handler named button plus "_Click" with a Nothing sender, so a handler that reads
    ''' its sender would not work through this helper.
    ''' </summary>
    Private Shared Sub Click(ByVal screen As Object, ByVal button As String)
        Run(screen, button & "_Click", Nothing, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub MetalMasterAddsEditsAndDeletesAMetalAndRefusesOneWithoutAName()
        Dim f As MainForm = StartTests.MainWindow()
        Dim name As String = "METAL " & Unique()
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmMetal)
            Dim screen As FrmMetal = Global.OBVITO.My.MyProject.Forms.FrmMetal
            ' Add appends a blank row at the bottom of the grid. The save below runs with its name
            ' still empty.
            Click(screen, "cmdAdd")
            Dim box As New Answers("OK")
            Using box
                Click(screen, "cmdSave")
            End Using
            ' The refusal names the blank row by its grid index, Rows.Count - 1, the row just
            ' added.
            Assert.Equal({"Enter The MetalName in Line " & screen.Msf.Rows.Count - 1}, box.Shown.ToArray())
            ' The name is typed in lower case and the code as "q". The assertions show the code
            ' stored as "Q".
            screen.Msf.Item(screen.Msf.Rows.Count - 1, "MetalName") = name.ToLower()
            screen.Msf.Item(screen.Msf.Rows.Count - 1, "MetalCode") = "q"
            Click(screen, "cmdSave")
            ' A prefix match on the name finds the row even after the rename below adds " X".
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from Metal where MetalName like @n", P("@n", name & "%"))
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("Q", CStr(t.Rows(0)("MetalCode")))
            Assert.Equal("Y", CStr(t.Rows(0)("Active")))
            Dim code As Integer = CInt(t.Rows(0)("Metal_Code"))

            ' The grid row is found by the code read from the table, so the edit lands on the
            ' saved metal.
            screen.Msf.Item(FindRow(screen.Msf, "Code", code), "MetalName") = name & " X"
            Click(screen, "cmdSave")
            Assert.Equal(name & " X", CStr(Scalar("DDDDDMAIN", "select MetalName from Metal where Metal_Code=@c", P("@c", code))))

            ' Delete acts on the current row, so the row is made current first.
            screen.Msf.Row = FindRow(screen.Msf, "Code", code)
            Click(screen, "cmdDelete")
            Click(screen, "cmdSave")
            ' A deleted metal keeps its row with Active = 'N', and the grid no longer lists it.
            Assert.Equal("N", CStr(Scalar("DDDDDMAIN", "select Active from Metal where Metal_Code=@c", P("@c", code))))
            Assert.Equal(-1, FindRow(screen.Msf, "Code", code))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from Metal where MetalName like @n", P("@n", name & "%"))
        End Try
    End Sub

    <Fact>
    Public Sub SizeMasterRefusesTwoNewSizesOfOneName()
        Dim f As MainForm = StartTests.MainWindow()
        Dim name As String = "SIZE " & Unique()
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmSize)
            Dim screen As FrmSize = Global.OBVITO.My.MyProject.Forms.FrmSize
            Click(screen, "cmdAdd")
            ' Two new rows carry the same name, so the duplicate check must compare new rows with
            ' each other and not only with saved ones.
            screen.Msf.Item(screen.Msf.Rows.Count - 1, "SizeName") = name
            Click(screen, "cmdAdd")
            screen.Msf.Item(screen.Msf.Rows.Count - 1, "SizeName") = name
            ' "OK" answers the duplicate message. "No" is left for the prompt raised when the
            ' screen is closed inside this scope.
            Using box As New Answers("OK", "No")
                Click(screen, "cmdSave")
                Assert.Equal({"This SizeName [" & name & "] Already Exist"}, box.Shown.ToArray())
                screen.Close()
            End Using
            ' Neither row is saved: the duplicate refuses the whole save, not just the second row.
            Assert.Equal(0, CInt(Scalar("DDDDDMAIN", "select count(*) from SizeMaster where SizeName=@n", P("@n", name))))
        Finally
            Exec("DDDDDMAIN", "delete from SizeMaster where SizeName=@n", P("@n", name))
        End Try
    End Sub

    <Fact>
    Public Sub BankMasterAddsRenamesAndDeletesABank()
        Dim f As MainForm = StartTests.MainWindow()
        Dim name As String = "CITY UNION " & Unique()
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmBankMaster)
            Dim screen As FrmBankMaster = Global.OBVITO.My.MyProject.Forms.FrmBankMaster
            Click(screen, "cmdAdd")
            ' The name is typed in lower case and the flag as "ch". The assertions show the flag
            ' stored as "CH" and Active as "Y".
            screen.Msf.Item(screen.Msf.Rows.Count - 1, "BankName") = name.ToLower()
            screen.Msf.Item(screen.Msf.Rows.Count - 1, "flag") = "ch"
            Dim box As New Answers("OK")
            Using box
                Click(screen, "cmdSave")
            End Using
            ' A clean save raises no message at all.
            Assert.Empty(box.Shown)
            ' The bank's code goes in its own column, Code.
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from BankMaster where BankName like @n", P("@n", name & "%"))
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal({"CH", "Y"}, {CStr(t.Rows(0)("flag")), CStr(t.Rows(0)("Active"))})
            Dim code As Integer = CInt(t.Rows(0)("Code"))
            ' A new bank gets a positive code in its Code column, which the edit and delete steps
            ' look up.
            Assert.True(code > 0)

            screen.Msf.Item(FindRow(screen.Msf, "Code", code), "BankName") = name & " X"
            Click(screen, "cmdSave")
            Assert.Equal(name & " X", CStr(Scalar("DDDDDMAIN", "select BankName from BankMaster where Code=@c", P("@c", code))))

            screen.Msf.Row = FindRow(screen.Msf, "Code", code)
            Click(screen, "cmdDelete")
            Click(screen, "cmdSave")
            ' As with metals, a deleted bank stays in the table with Active = 'N' and leaves the
            ' grid.
            Assert.Equal("N", CStr(Scalar("DDDDDMAIN", "select Active from BankMaster where Code=@c", P("@c", code))))
            Assert.Equal(-1, FindRow(screen.Msf, "Code", code))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from BankMaster where BankName like @n", P("@n", name & "%"))
        End Try
    End Sub

    <Fact>
    Public Sub SubProductMasterSavesASubProductAndListsItAgain()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim name As String = "ZZ SUB " & n
        ' The product carries Metal and Category 'G'. The saved sub-product must take Category 'G'
        ' from it.
        Exec("DDDDDMAIN", "insert into Product (Procode,Active,Metal,ProName,Category) values (@n,'Y','G',@p,'G')", P("@n", n), P("@p", "ZZ PRO " & n))
        ' The save clears a flag column BR(code) of every branch in SubProduct and Product.
        BranchFlagColumns("SubProduct")
        BranchFlagColumns("Product")
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmProduct)
            Dim screen As FrmProduct = Global.OBVITO.My.MyProject.Forms.FrmProduct
            ' The product chosen first lists its sub-products alone (none yet).
            screen.CboProductv.Text = "ZZ PRO " & n
            ' The KeyDown handler is public, so it is called directly rather than through Run.
            screen.CboProductv_KeyDown(screen.CboProductv, Enter())
            ' A count of 1 is the heading row alone: the new product has no sub-products yet.
            Assert.Equal(1, screen.Msf.Rows.Count)
            Click(screen, "cmdAdd")
            With screen.Msf
                Dim r As Integer = .Rows.Count - 1
                ' The row is filled with the short code, description, parent product, tagged flag
                ' and type; the description is the name searched for afterwards.
                .Item(r, "SubProduct") = "ZS" & n : .Item(r, "Description") = name : .Item(r, "Product") = "ZZ PRO " & n
                .Item(r, "Taged") = "Y" : .Item(r, "Types") = "ORNAMENT"
            End With
            ' At the head office (its databases are this installation's own) the save writes once.
            Assert.True(conset.HeadOffice)
            Dim box As New Answers("OK")
            Using box
                Click(screen, "cmdSave")
            End Using
            ' The head-office save reports success with this exact text.
            Assert.Equal({"UpDate Sucess"}, box.Shown.ToArray())
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from SubProduct where SubProName=@s", P("@s", name))
            Assert.Equal(1, t.Rows.Count)
            ' Procode is the seeded product, Category comes from it, and Active is set on save.
            Assert.Equal({CStr(n), "G", "Y"}, {CStr(t.Rows(0)("Procode")), CStr(t.Rows(0)("Category")), CStr(t.Rows(0)("Active"))})
            Dim row As Integer = FindRow(screen.Msf, "Description", name)
            Assert.True(row > 0)
            ' After the save the grid row shows the SubCode the table assigned.
            Assert.Equal(CStr(t.Rows(0)("SubCode")), CStr(screen.Msf.Item(row, "Code")))
            ' Closing this screen asks a question, which "No" answers.
            Using New Answers("No")
                screen.Close()
            End Using
        Finally
            Exec("DDDDDMAIN", "delete from SubProduct where SubProName=@s; delete from Product where Procode=@n", P("@s", name), P("@n", n))
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the inventory tree and selects the node at the given level whose Tag holds the
    ''' code, failing the test if there is none. The search walks every level, and a later match
    ''' overrides an earlier one.
    ''' </summary>
    Private Shared Sub Choose(ByVal inv As FrmListOfInventory, ByVal level As String, ByVal code As Integer)
        Click(inv, "cmdRefresh")
        Dim found As TreeNode = Nothing
        ' The lambda is declared first as Nothing so that its own body can call it for child
        ' nodes.
        Dim look As Action(Of TreeNodeCollection) = Nothing
        look = Sub(nodes)
                   For Each n As TreeNode In nodes
                       ' Name holds the level, such as "METAL", and Tag the code. Val makes a Tag
                       ' of "42" match 42 and a missing Tag 0.
                       If n.Name = level AndAlso Val(n.Tag & "") = code Then found = n
                       look(n.Nodes)
                   Next
               End Sub
        look(inv.ProductList.Nodes)
        Assert.NotNull(found)
        inv.ProductList.SelectedNode = found
    End Sub

    ''' <summary>Add on the chosen node of the list, as its menu item opens the next level's master.</summary>
    Private Shared Function AddUnder(ByVal f As MainForm, ByVal inv As FrmListOfInventory, ByVal level As String, ByVal code As Integer,
                                     ByVal screen As Form, ByVal msf As C1.Win.C1FlexGrid.C1FlexGrid, ByVal table As String, ByVal codeCol As String, ByVal name As String) As Integer
        ' The node is chosen before the master opens, so the master can take its parent from the
        ' selection.
        Choose(inv, level, code)
        OpenAsMenu(f, screen)
        ' Add is clicked on the inventory form, yet the new row appears in the master's grid. The
        ' name goes into the column named like the table.
        Click(inv, "cmdAdd")
        msf.Item(msf.Rows.Count - 1, table) = name
        Click(screen, "cmdSave")
        screen.Close()
        ' Reads the new code back by name, so the name must be unique in that table, which the
        ' unique code in it provides.
        Return CInt(Scalar("DDDDDMAIN", "select " & codeCol & " from " & table & " where " & table & "=@n", P("@n", name)))
    End Function

    <Fact>
    Public Sub ListOfInventoryAddsEachLevelUnderTheChosenOneAndModifiesAProduct()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Dim name As String = "INV " & code
        ' The metal is seeded with the code as Metal_Code and 'Q' as MetalCode. The product saved
        ' at the end must carry both.
        Exec("DDDDDMAIN", "insert into Metal (MetalCode,MetalName,Metal_Code,Active) values ('Q',@n,@c,'Y')", P("@n", name), P("@c", code))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmListOfInventory)
            Dim inv As FrmListOfInventory = Global.OBVITO.My.MyProject.Forms.FrmListOfInventory
            With Global.OBVITO.My.MyProject.Forms
                ' Each level is added under the one before it, and the code it returns is the
                ' parent for the next. Every assertion checks that the new row's parent column
                ' holds the parent's code.
                Dim st As Integer = AddUnder(f, inv, "METAL", code, .FrmStockType, .FrmStockType.Msf, "StockType", "StockTypeCode", name)
                Assert.Equal(code, CInt(Scalar("DDDDDMAIN", "select Metal_Code from StockType where StockTypeCode=@c", P("@c", st))))
                Dim sg As Integer = AddUnder(f, inv, "STOCKTYPE", st, .FrmStockGroup, .FrmStockGroup.Msf, "StockGroup", "StockGroupCode", name)
                Assert.Equal(st, CInt(Scalar("DDDDDMAIN", "select StockTypeCode from StockGroup where StockGroupCode=@c", P("@c", sg))))
                Dim pg As Integer = AddUnder(f, inv, "STOCKGROUP", sg, .FrmProductGroup, .FrmProductGroup.Msf, "ProductGroup", "ProductGroupCode", name)
                Assert.Equal(sg, CInt(Scalar("DDDDDMAIN", "select StockGroupCode from ProductGroup where ProductGroupCode=@c", P("@c", pg))))

                ' A product under the product group: its stock group and metal follow the group.
                Choose(inv, "PRODUCTGROUP", pg)
                ' Selecting the product group before opening the product screen prefills its
                ' group, as the next assertion shows.
                OpenAsMenu(f, .FrmProductSubGroup)
                Dim pro As FrmProductSubGroup = .FrmProductSubGroup
                Click(inv, "cmdAdd")
                Assert.Equal(name, pro.CboProductGroup.Text)
                ' The tag prefix is typed as "iv" and stored as "IV".
                pro.TxtProduct.Text = name : pro.CboCategory.Text = "G" : pro.TxtTagPre.Text = "iv"
                Click(pro, "cmdSave")
                Dim t As DataTable = Rows("DDDDDMAIN", "select * from Product where ProName=@n", P("@n", name))
                Assert.Equal(1, t.Rows.Count)
                ' The group, its stock group and the metal code all follow from the chosen product
                ' group, and none was typed on the product screen.
                Assert.Equal({pg, sg, code}, {CInt(t.Rows(0)("ProductGroupCode")), CInt(t.Rows(0)("StockGroupCode")), CInt(t.Rows(0)("metal_Code"))})
                Assert.Equal({"Q", "G", "IV", "Y"}, {CStr(t.Rows(0)("Metal")), CStr(t.Rows(0)("Category")), CStr(t.Rows(0)("tagpre")), CStr(t.Rows(0)("Active"))})
                Dim procode As Integer = CInt(t.Rows(0)("Procode"))

                ' Modify brings the product into the entry through the screen's list.
                Choose(inv, "PRODUCTSUBGROUP", procode)
                ' Modify loads the chosen product into the open product screen.
                Click(inv, "cmdModify")
                Assert.Equal(name, pro.TxtProduct.Text)
                pro.TxtShName.Text = "IVS"
                Click(pro, "cmdSave")
                Assert.Equal("IVS", CStr(Scalar("DDDDDMAIN", "select ShName from Product where Procode=@c", P("@c", procode))))
                ' Modify reloads the product so that Delete acts on it. The delete sets Active to
                ' 'N' rather than removing the row.
                Click(inv, "cmdModify")
                Click(pro, "cmdDelete")
                Assert.Equal("N", CStr(Scalar("DDDDDMAIN", "select Active from Product where Procode=@c", P("@c", procode))))
                pro.Close()
            End With
            inv.Close()
        Finally
            ' Every level was named with the same name, so one parameter cleans all five tables.
            Exec("DDDDDMAIN", "delete from Product where ProName=@n; delete from ProductGroup where ProductGroup=@n; delete from StockGroup where StockGroup=@n; delete from StockType where StockType=@n; delete from Metal where MetalName=@n", P("@n", name))
        End Try
    End Sub

    <Fact>
    Public Sub AreaMasterRemovesADeletedAreaOutright()
        Dim f As MainForm = StartTests.MainWindow()
        Dim name As String = "AREA " & Unique()
        ' The area's code and name are both the name, so FindRow on Code finds it by name.
        Exec("DDDDDMAIN", "insert into AreaMaster (AreaCode,AreaName) values (@n,@n)", P("@n", name))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmAreaLineMaster)
            Dim screen As FrmAreaLineMaster = Global.OBVITO.My.MyProject.Forms.FrmAreaLineMaster
            screen.Msf.Row = FindRow(screen.Msf, "Code", name)
            Click(screen, "cmdDelete")
            Click(screen, "cmdSave")
            ' Unlike the masters that flag Active = 'N', a deleted area is removed from the table.
            Assert.Equal(0, CInt(Scalar("DDDDDMAIN", "select count(*) from AreaMaster where AreaName=@n", P("@n", name))))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from AreaMaster where AreaName=@n", P("@n", name))
        End Try
    End Sub

    <Fact>
    Public Sub GiftVoucherMasterIssuesAVoucherByItsIdUntilItsLastDay()
        Dim f As MainForm = StartTests.MainWindow()
        Dim id As String = "GV" & Unique()
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmGiftVoucherMaster)
            Dim screen As FrmGiftVoucherMaster = Global.OBVITO.My.MyProject.Forms.FrmGiftVoucherMaster
            Click(screen, "cmdAdd")
            Dim r As Integer = screen.Msf.Rows.Count - 1
            ' The customer code is typed as text "12" and the last day as text. The assertions
            ' read them back as the number 12 and a date.
            screen.Msf.Item(r, "VoucherID") = id : screen.Msf.Item(r, "CusCode") = "12" : screen.Msf.Item(r, "TODATE") = "31/Dec/2026"
            Click(screen, "cmdSave")
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from GiftVoucher where VoucherID=@n", P("@n", id))
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal(12D, CDec(t.Rows(0)("CusCode")))
            Assert.Equal(New Date(2026, 12, 31), CDate(t.Rows(0)("TODATE")))
            screen.Msf.Row = FindRow(screen.Msf, "Code", id)
            Click(screen, "cmdDelete")
            Click(screen, "cmdSave")
            ' A deleted voucher keeps its row with de = 'Y'.
            Assert.Equal("Y", CStr(Scalar("DDDDDMAIN", "select de from GiftVoucher where VoucherID=@n", P("@n", id))))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from GiftVoucher where VoucherID=@n", P("@n", id))
        End Try
    End Sub

    <Fact>
    Public Sub CustomerMenuAddsALedgerWithItsPartyAndTheLedgerIsEditedAndDeleted()
        Dim f As MainForm = StartTests.MainWindow()
        Dim name As String = "LEDGER " & Unique()
        Try
            ' As MnuCustomerMaster_Click opens the ledger master.
            conset.StrProduct = "CUSTOMERMASTER"
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmAcHeadMaster)
            Dim screen As FrmAcHeadMaster = Global.OBVITO.My.MyProject.Forms.FrmAcHeadMaster
            screen.CmdAdd_Click(screen.CmdAdd, EventArgs.Empty)
            screen.CboGroup.Text = "ASSETS"
            ' Each group combo is confirmed with its KeyDown, so the sub-group list depends on the
            ' chosen group.
            screen.CboGroup_KeyDown(screen.CboGroup, conset.E1)
            screen.CboSubGroup.Text = "SUNDRY DEBTORS"
            screen.CboSubGroup_KeyDown(screen.CboSubGroup, conset.E1)
            screen.ChkGroupFilter.Checked = True

            ' The city is typed in lower case. The assertions show it stored upper-cased.
            screen.TxtName.Text = name : screen.TxtCity.Text = "madurai"
            Click(screen, "CmdSave")
            Dim code As Decimal = CDec(Scalar("DDDDDMAIN", "select cuscode from Customer where CusName=@n", P("@n", name)))
            ' A ledger under the chosen sub-group is saved as a customer with Category
            ' "CUSTOMERS".
            Assert.Equal({"CUSTOMERS", "MADURAI"}, {CStr(Scalar("DDDDDMAIN", "select Category from Customer where cuscode=@c", P("@c", code))), CStr(Scalar("DDDDDMAIN", "select City from Customer where cuscode=@c", P("@c", code)))})
            ' The same save writes the ledger into AcHeadMaster in the other database, under the
            ' chosen sub-group.
            Assert.Equal(name, CStr(Scalar("DDDDD2627", "select cusname from AcHeadMaster where cuscode=@c and AcSubGroup='SUNDRY DEBTORS'", P("@c", code))))
            ' The new code does not exceed the counter held in the Code table.
            Assert.True(code <= CDec(Scalar("DDDDDMAIN", "select cuscode from Code")))

            screen.MsfView.Row = FindRow(screen.MsfView, "Code", code)
            ' Enter on the view grid loads the current row into the entry for editing.
            Run(screen, "MsfView_KeyDown", screen.MsfView, Enter())
            screen.TxtCity.Text = "TRICHY"
            Click(screen, "CmdSave")
            Assert.Equal("TRICHY", CStr(Scalar("DDDDDMAIN", "select City from Customer where cuscode=@c", P("@c", code))))

            screen.MsfView.Row = FindRow(screen.MsfView, "Code", code)
            Run(screen, "MsfView_KeyDown", screen.MsfView, Enter())
            ' Delete flags the row in both tables with de = 'Y' and removes neither.
            Click(screen, "CmdDelete")
            Assert.Equal("Y", CStr(Scalar("DDDDD2627", "select de from AcHeadMaster where cuscode=@c", P("@c", code))))
            Assert.Equal("Y", CStr(Scalar("DDDDDMAIN", "select de from Customer where cuscode=@c", P("@c", code))))
            screen.Close()
        Finally
            ' The ledger and customer live in different databases, so they are cleaned separately
            ' by name.
            Exec("DDDDD2627", "delete from AcHeadMaster where cusname=@n", P("@n", name))
            Exec("DDDDDMAIN", "delete from Customer where CusName=@n", P("@n", name))
        End Try
    End Sub

    <Fact>
    Public Sub LabMasterKeepsToItsLabs()
        Dim f As MainForm = StartTests.MainWindow()
        Dim name As String = "LAB " & Unique()
        ' A vendor named with a " V" suffix and its ledger are seeded so the test can check that
        ' the lab list leaves out parties that are not labs.
        Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category) values (@c,@n,'VENDOR')", P("@c", Unique()), P("@n", name & " V"))
        Exec("DDDDD2627", "insert into AcHeadMaster (cuscode,cusname) select cuscode,CusName from DDDDDMAIN.dbo.Customer where CusName=@n", P("@n", name & " V"))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmLabMaster)
            Dim screen As FrmLabMaster = Global.OBVITO.My.MyProject.Forms.FrmLabMaster
            screen.CmdAdd.PerformClick()
            screen.TxtName.Text = name : screen.TxtShName.Text = "LB"
            screen.CmdSave.PerformClick()
            ' A lab is saved as a customer with Category "LAB" and its short name in Oper_ShName.
            Assert.Equal("LAB", CStr(Scalar("DDDDDMAIN", "select Category from Customer where CusName=@n and Oper_ShName='LB'", P("@n", name))))
            Assert.NotEqual(-1, FindRow(screen.MsfView, "Name", name))
            ' The vendor shares the name's prefix but must not appear in the lab view.
            Assert.Equal(-1, FindRow(screen.MsfView, "Name", name & " V"))
            screen.Close()
        Finally
            Exec("DDDDD2627", "delete from AcHeadMaster where cusname like @n", P("@n", name & "%"))
            Exec("DDDDDMAIN", "delete from Customer where CusName like @n", P("@n", name & "%"))
        End Try
    End Sub

    <Fact>
    Public Sub AUserMadeWithOperatorGivenRightsWithSecuritySignsInAndSeesOnlyThoseItems()
        Dim f As MainForm = StartTests.MainWindow()
        Dim name As String = "USER " & Unique()
        Dim password As String = "pw" & Unique()
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.frmOperator)
            Dim op As frmOperator = Global.OBVITO.My.MyProject.Forms.frmOperator
            ' The branch is chosen by name, and the assertion below reads it back as branch 1.
            op.TxtOperName.Text = name : op.TxtPassword.Text = password : op.CboBranch.Text = "MAIN BRANCH"
            Click(op, "CmdSave")
            Dim code As Integer = CInt(Scalar("DDDDDMAIN", "select Oper_Code from Operator where OperName=@n", P("@n", name)))
            Assert.Equal(1, CInt(Scalar("DDDDDMAIN", "select Branch from OperDepartMent where Oper_Code=@c", P("@c", code))))
            ' The same password again is refused: the login finds a user by it.
            op.TxtOperName.Text = name & " 2" : op.TxtPassword.Text = password
            Dim box As New Answers("OK")
            Using box
                Click(op, "CmdSave")
            End Using
            Assert.Equal({"This Password Already Exist"}, box.Shown.ToArray())
            op.Close()

            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmSecurity)
            Dim sec As FrmSecurity = Global.OBVITO.My.MyProject.Forms.FrmSecurity
            sec.CboOperator.Text = name
            Run(sec, "CboOperator_KeyDown", sec.CboOperator, Enter())
            ' The menu items, and a right that the code checks by its code (SK7, savings closing).
            For Each item As String In {"MnuTransaction", "MnuSales", "SK7"}
                ' Visible is typed in lower case. The login below still shows these menus, so the
                ' value is read without regard to case.
                sec.Msf.Item(FindRow(sec.Msf, "Code", item), "Visible") = "y"
                sec.Msf.Item(FindRow(sec.Msf, "Code", item), "Access") = "Y"
            Next
            ' AddCnt on the sales item must come back as 3 from SKAllowCnt.
            sec.Msf.Item(FindRow(sec.Msf, "Code", "MnuSales"), "AddCnt") = "3"
            Click(sec, "CmdSave")
            sec.Close()

            ' Login takes only the password, which is why passwords must be unique.
            Assert.True(conset.SKLogin(password))
            Assert.Equal(CDbl(code), conset.UserCode)
            ' Applies the signed-in user's rights to the main window's menus.
            conset.MenuVisible(conset.UserCode)
            Assert.True(f.MnuTransaction.Visible And f.MnuSales.Visible)
            ' Items given no rights stay hidden.
            Assert.False(f.MnuEstimate.Visible Or f.MnuTools.Visible)
            Assert.Equal(3.0, conset.SKAllowCnt("MnuSales", code, "AddCnt"))
            Assert.True(conset.SKAccess("SK7", code))
            ' A right that was not granted reads as False.
            Assert.False(conset.SKAccess("SK8", code))
        Finally
            ' Signs the admin back in, so later tests do not run as the restricted user.
            conset.SKLogin("admin")
            Exec("DDDDDMAIN", "delete from SecurityMast where Oper_Code in (select Oper_Code from Operator where OperName=@n); delete from OperDepartMent where Oper_Code in (select Oper_Code from Operator where OperName=@n); delete from Operator where OperName like @l", P("@n", name), P("@l", name & "%"))
        End Try
    End Sub

    <Fact>
    Public Sub ASettingChangedWithParamControlIsWhatTheProgramReads()
        Dim f As MainForm = StartTests.MainWindow()
        ' A fresh parameter code per run, so the first save inserts.
        Dim code As String = "I17TEST" & Unique()
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmParamControl)
            Dim screen As FrmParamControl = Global.OBVITO.My.MyProject.Forms.FrmParamControl
            ' The text holds a backslash and mixed case. The read-back must match exactly, so the
            ' save keeps both.
            screen.CboParamCode.Text = code : screen.TxtParamText.Text = "Path\Mixed Case" : screen.TxtParamLong.Text = "7"
            Click(screen, "CmdSave")
            Assert.Equal("Path\Mixed Case", conset.SKPARAMCONTROL(code, "ParamText"))
            screen.CboParamCode.Text = code
            ' Enter on the code loads the saved values back into the entry boxes.
            Run(screen, "CboParamCode_KeyDown", screen.CboParamCode, Enter())
            Assert.Equal("7", screen.TxtParamLong.Text)
            screen.TxtParamLong.Text = "9"
            Click(screen, "CmdSave")
            Assert.Equal("9", conset.SKPARAMCONTROL(code, "ParamLong"))
            ' The second save updated the row rather than adding another.
            Assert.Equal(1, CInt(Scalar("DDDDDMAIN", "select count(*) from ParamControl where paramcode=@c", P("@c", code))))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from ParamControl where paramcode=@c", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub WastageMasterOpensWithItsChargeBasesAndViewListsTheSavedSlabs()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' Seeds a product, its sub-product and one saved wastage band from 2 to 4 at 11 for branch
        ' 1.
        Exec("DDDDDMAIN", "insert into Product (ProCode,ProName,Active) values (@c,@n,'Y'); insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,@c,@n,'Y'); insert into HMMCWastage (SubCode,Procode,Branch,FromWeight,ToWeight,WasPer,de) values (@c,@c,1,2,4,11,'N')",
             P("@c", code), P("@n", "HMC TEST " & code))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.frmHmcharges)
            Dim screen As frmHmcharges = Global.OBVITO.My.MyProject.Forms.frmHmcharges
            ' The wastage basis list must offer exactly these five entries, in this order.
            Assert.Equal({"%", "GM", "FIX", "PCS", "NO"}, screen.CboWas.Items.Cast(Of String).ToArray())
            Assert.True(screen.LstMetal.Items.Count > 1)
            Click(screen, "CmdView")
            Dim r As Integer = FindRow(screen.Msf, "SubCode", code)
            Assert.NotEqual(-1, r)
            ' The grid's Wastage column shows the saved WasPer of 11.
            Assert.Equal(11D, CDec(screen.Msf.Item(r, "Wastage")))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from HMMCWastage where SubCode=@c; delete from SubProduct where SubCode=@c; delete from Product where ProCode=@c", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub WastageMasterWritesNothingWhenABranchLosesItsCompanyCodeBeforeTheStockSave()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' The company code is kept so the Finally block can restore it.
        Dim comp As String = conset.compcode
        ' The branch is listed with its server and company code; the code is gone by the save.
        Exec("DDDDDMAIN", "insert into Product (ProCode,ProName,Active) values (@c,@n,'Y'); insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,@c,@n,'Y'); insert into Customer (CusCode,CusName) values (@c,@n); insert into TagType (TagTypeCode,Type,Active) values (@c,@n,'Y');" &
             " insert into Branch (BranchCode,Branch,compcode,active,ServerName) values (@c,@n,'ZZ','Y',@s)", P("@c", code), P("@n", "HMB TEST " & code), P("@s", conset.server))
        ' The save clears the flag column BR(code) of every branch.
        BranchFlagColumns("HMMCWastage")
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.frmHmcharges)
            Dim screen As frmHmcharges = Global.OBVITO.My.MyProject.Forms.frmHmcharges
            screen.LstParty = conset.FillCheckedListBox(screen.LstParty, "select CusName Name,CusCode Code from Customer where CusCode=" & code, conset.MainCon, "ALL PARTY")
            screen.LstProduct = conset.FillCheckedListBox(screen.LstProduct, "select ProName Name,ProCode Code from Product where ProCode=" & code, conset.MainCon, "ALL")
            screen.LstSubProduct = conset.FillListViewMulty(screen.LstSubProduct, 415, "select SubProName Name,SubCode Code,ProCode Code1 from SubProduct where SubCode=" & code, conset.MainCon, "ALL", "0", 0)
            screen.LstSize = conset.FillCheckedListBox(screen.LstSize, "select 'NONE' Name,0 Code", conset.MainCon, "ALL")
            screen.LstTagType = conset.FillCheckedListBox(screen.LstTagType, "select Type Name,TagTypeCode Code from TagType where TagTypeCode=" & code, conset.MainCon, "")
            ' F1 on the branch list loads the branches. The seeded branch must be among them for
            ' the check below to pass.
            Run(screen, "LstBranch_KeyDown", screen.LstBranch, New KeyEventArgs(Keys.F1))
            For Each l As CheckedListBox In {screen.LstParty, screen.LstProduct, screen.LstTagType}
                Assert.True(CheckOnly(l, code))
            Next
            Assert.True(CheckOnly(screen.LstSubProduct, code))
            Assert.True(CheckOnly(screen.LstSize, 0))
            Assert.True(CheckOnly(screen.LstBranch, code))
            ' The branch loses its company code after it has been listed but before the save.
            Exec("DDDDDMAIN", "update Branch set compcode='' where BranchCode=@c", P("@c", code))
            ' Only the company SRRH0 reprices the stock of its other branches.
            conset.compcode = "SRRH0"
            screen.ChkStockUpDate.Checked = True
            screen.TxtFrWt.Text = "1" : screen.TxtToWt.Text = "3" : screen.TxtWasPer.Text = "8"
            ' "Yes" answers the save question, and "OK" the branch error that follows it.
            Dim box As New Answers("Yes", "OK")
            Using box
                Click(screen, "CmdSave")
            End Using
            ' Both messages, in order, show the save began and then stopped at the branch.
            Assert.Equal({"Do You Want Save", "Branch Office Not Exist"}, box.Shown.ToArray())
            ' The rate written ahead of the branch is undone, not left in an open transaction.
            Assert.Equal(0, CInt(Scalar("DDDDDMAIN", "select count(*) from HMMCWastage where SubCode=@c", P("@c", code))))
            screen.Close()
        Finally
            conset.compcode = comp
            ' Drops the flag column named after the seeded branch's code, which the table gains
            ' for this test.
            Exec("DDDDDMAIN", "ALTER TABLE HMMCWastage DROP COLUMN BR" & code)
            ' Removes all seeded rows, and any wastage rate, keyed on the code.
            Exec("DDDDDMAIN", "delete from HMMCWastage where SubCode=@c; delete from Branch where BranchCode=@c; delete from TagType where TagTypeCode=@c; delete from Customer where CusCode=@c; delete from SubProduct where SubCode=@c; delete from Product where ProCode=@c", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub TagTypeMasterSavesANewTypeAndThenItsEditInOneSitting()
        Dim f As MainForm = StartTests.MainWindow()
        Dim name As String = "TAGTYPE " & Unique()
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmTagType)
            Dim screen As FrmTagType = Global.OBVITO.My.MyProject.Forms.FrmTagType
            Click(screen, "cmdAdd")
            Dim r As Integer = screen.Msf.Rows.Count - 1
            ' Only the type name is entered before the first save.
            screen.Msf.Item(r, "TagType") = name
            Using box As New Answers("OK", "No")
                Click(screen, "cmdSave")
                ' The saved row now carries its code, so the second save updates it.
                screen.Msf.Item(r, "AscBy") = 5
                Click(screen, "cmdSave")
                ' Neither save raises a message, including a duplicate warning on the second.
                Assert.Empty(box.Shown)
                screen.Close()
            End Using
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from TagType where Type=@n", P("@n", name))
            ' One row, so the second save did not insert a copy.
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal(5, CInt(t.Rows(0)("TagTypeOrder")))
        Finally
            Exec("DDDDDMAIN", "delete from TagType where Type=@n", P("@n", name))
        End Try
    End Sub

    <Fact>
    Public Sub SizeMasterSavesANewSizeAndThenItsEditInOneSitting()
        Dim f As MainForm = StartTests.MainWindow()
        Dim name As String = "SIZE " & Unique()
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmSize)
            Dim screen As FrmSize = Global.OBVITO.My.MyProject.Forms.FrmSize
            Click(screen, "cmdAdd")
            Dim r As Integer = screen.Msf.Rows.Count - 1
            ' Only the size name is entered before the first save.
            screen.Msf.Item(r, "SizeName") = name
            Using box As New Answers("OK", "No")
                Click(screen, "cmdSave")
                ' The saved row now carries its code, so the second save updates it.
                screen.Msf.Item(r, "AscBy") = 5
                Click(screen, "cmdSave")
                ' No duplicate message on the second save, as it updates the row the first one
                ' made.
                Assert.Empty(box.Shown)
                screen.Close()
            End Using
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from SizeMaster where SizeName=@n", P("@n", name))
            ' One row, so the second save updated and did not insert.
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal(5, CInt(t.Rows(0)("SizeValue")))
        Finally
            Exec("DDDDDMAIN", "delete from SizeMaster where SizeName=@n", P("@n", name))
        End Try
    End Sub
    <Fact>
    Public Sub WastageMasterListsTheSizesOfEveryCheckedProduct()
        Dim f As MainForm = StartTests.MainWindow()
        Dim c1 As Integer = Unique()
        Dim c2 As Integer = c1 + 1
        ' Each of the two products gets its own sub-product and its own size, linked through
        ' LinkSize. The size list must then hold sizes from both products.
        Exec("DDDDDMAIN", "insert into Product (ProCode,ProName,Active) values (@a,@n,'Y'),(@b,@m,'Y'); insert into SubProduct (SubCode,Procode,SubProName,Active) values (@a,@a,@n,'Y'),(@b,@b,@m,'Y'); insert into SizeMaster (SizeCode,SizeName,active) values (@a,@n,'Y'),(@b,@m,'Y'); insert into LinkSize (ProCode,SizeCode,Active) values (@a,@a,'Y'),(@b,@b,'Y')",
             P("@a", c1), P("@b", c2), P("@n", "HMSZ A " & c1), P("@m", "HMSZ B " & c1))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.frmHmcharges)
            Dim screen As frmHmcharges = Global.OBVITO.My.MyProject.Forms.frmHmcharges
            screen.LstProduct = conset.FillCheckedListBox(screen.LstProduct, "select ProName Name,ProCode Code from Product where ProCode in (" & c1 & "," & c2 & ")", conset.MainCon, "ALL")
            ' Starts at 1, skipping the first entry, and checks each product one by one.
            For i As Integer = 1 To screen.LstProduct.Items.Count - 1
                screen.LstProduct.SetItemChecked(i, True)
            Next
            screen.LstSubProduct = conset.FillListView(screen.LstSubProduct, 410, "select SubProName Name,SubCode Code from SubProduct where SubCode in (" & c1 & "," & c2 & ")", conset.MainCon, "ALL")
            ' Only the first sub-product entry is checked, so the sizes listed below come from the
            ' checked products.
            screen.LstSubProduct.Items(0).Checked = True
            ' With ChkSize off, the size list is built from the products' linked sizes.
            screen.ChkSize.Checked = False
            Using New Answers("OK")
                ' Enter on the sub-product list builds the size list. "OK" answers the message it
                ' raises.
                Run(screen, "LstSubProduct_KeyDown", screen.LstSubProduct, Enter())
            End Using
            Dim sizes As String() = screen.LstSize.Items.Cast(Of String).ToArray()
            ' Each size entry ends with a backtick and its code, so the two codes show that both
            ' products' sizes are listed.
            Assert.Contains(sizes, Function(t) t.EndsWith("`" & c1))
            Assert.Contains(sizes, Function(t) t.EndsWith("`" & c2))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from LinkSize where SizeCode in (@a,@b); delete from SizeMaster where SizeCode in (@a,@b); delete from SubProduct where SubCode in (@a,@b); delete from Product where ProCode in (@a,@b)", P("@a", c1), P("@b", c2))
        End Try
    End Sub
    <Fact>
    Public Sub ReOrderLevelSavesTheChosenDesignerSizeAndTagType()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' The customer is seeded with Category 'SMITH' so it appears in the designer list. The
        ' size, tag type and product group share the code.
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,1,@n,'Y'); insert into Customer (CusCode,CusName,Category) values (@c,@n,'SMITH'); insert into SizeMaster (SizeCode,SizeName,active) values (@c,@n,'Y'); insert into TagType (TagTypeCode,Type,Active) values (@c,@n,'Y'); insert into ProductGroup (Productgroupcode,Active,ProductGroup) values (@c,'Y',@n)",
             P("@c", code), P("@n", "REORD TEST " & code))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmReOrderLevelS)
            Dim screen As FrmReOrderLevelS = Global.OBVITO.My.MyProject.Forms.FrmReOrderLevelS
            screen.LstSubProduct = conset.FillListView(screen.LstSubProduct, 550, "select SubProName Name,SubCode Code from SubProduct where SubCode=" & code, conset.MainCon, "ALL")
            Assert.True(CheckOnly(screen.LstSubProduct, code))
            Assert.True(CheckOnly(screen.LstBranch, 1))
            screen.LstProductGroup = conset.FillListView(screen.LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup where ProductGroupCode=" & code, conset.MainCon, "ALL")
            Assert.True(CheckOnly(screen.LstProductGroup, code))
            ' The designer, size and tag type lists are filled when the screen opens, so the
            ' seeded entries must already be there.
            For Each l As CheckedListBox In {screen.LstDesigner, screen.LstSize, screen.LstTagType}
                Assert.True(CheckOnly(l, code))
            Next
            screen.TxtFrWt.Text = "1" : screen.TxtToWt.Text = "5"
            screen.TxtMinPcs.Text = "2" : screen.TxtMaxPcs.Text = "6"
            ' The save fires from Enter in the range box, the last field.
            screen.TxtRange.Text = "7"
            Dim box As New Answers("Yes", "OK")
            Using box
                Run(screen, "TxtRange_KeyDown", screen.TxtRange, Enter())
            End Using
            ' Confirmation first, then the saved notice.
            Assert.Equal({"Do You Want Save", "Saved"}, box.Shown.ToArray())
            Dim t As DataTable = Rows("DDDDDMAIN", "select * from ReOrder where SubCode=@c and isnull(de,'')<>'Y'", P("@c", code))
            Assert.Equal(1, t.Rows.Count)
            ' The designer is stored in CRDRCode, next to SizeCode and TagType.
            Assert.Equal(code, CInt(t.Rows(0)("CRDRCode")))
            Assert.Equal(code, CInt(t.Rows(0)("SizeCode")))
            Assert.Equal(code, CInt(t.Rows(0)("TagType")))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from ReOrder where SubCode=@c; delete from TagType where TagTypeCode=@c; delete from SizeMaster where SizeCode=@c; delete from Customer where CusCode=@c; delete from SubProduct where SubCode=@c; delete from ProductGroup where ProductGroupCode=@c", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub DiscountMasterReportAddsTheLimitsOfEveryWeightBandOfARange()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Dim name As String = "DISC REP " & code
        ' One range of the sub-product in two weight bands, each with its own limits.
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,1,@n,'Y'); insert into DiscMaster (SubCode,Branch,SizeCode,Ranges,FromWeight,ToWeight,MinPcs,MaxPcs,de) values (@c,1,0,@c,1,2,2,5,'N'),(@c,1,0,@c,3,4,3,4,'N')",
             P("@c", code), P("@n", name))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmDiscountMaster)
            Dim screen As FrmDiscountMaster = Global.OBVITO.My.MyProject.Forms.FrmDiscountMaster
            ' The stock group and product group lists both start with one checked entry, which
            ' lets the report reach product 1.
            screen.LstStockGroup.Items(0).Checked = True
            screen.LstProductGroup = conset.FillListView(screen.LstProductGroup, 550, "select ProName Name,ProCode Code from Product where ProCode=1", conset.MainCon, "ALL")
            screen.LstProductGroup.Items(0).Checked = True
            screen.LstSubProduct = conset.FillListView(screen.LstSubProduct, 550, "select SubProName Name,SubCode Code from SubProduct where SubCode=" & code, conset.MainCon, "ALL")
            Assert.True(CheckOnly(screen.LstSubProduct, code))
            Assert.True(CheckOnly(screen.LstBranch, 1))
            ' Both limit columns are turned on, so each range block shows min and max.
            screen.ChkMinPcs.Checked = True : screen.ChkMaxPcs.Checked = True
            Click(screen, "CmdReport")
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MsfReport
            Dim c As Integer = -1
            ' Each range takes a block of three columns starting at column 3. The range code sits
            ' in the heading row at the block's first column.
            For i As Integer = 3 To g.Cols.Count - 1 Step 3
                If Val(g.Item(0, i) & "") = code Then c = i
            Next
            Assert.NotEqual(-1, c)
            Dim r As Integer = -1
            For i As Integer = 1 To g.Rows.Count - 1
                ' The figures are on the row after the sub-product's name row, hence i + 1.
                If Trim(g.Item(i, 1) & "") = name Then r = i + 1
            Next
            ' The size row under the sub-product carries the figures.
            Assert.NotEqual(-1, r)
            ' Min in the block's second column: 2 + 3 = 5. Max in the third: 5 + 4 = 9.
            Assert.Equal(5D, CDec(Val(g.Item(r, c + 1) & "")))
            Assert.Equal(9D, CDec(Val(g.Item(r, c + 2) & "")))
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from DiscMaster where SubCode=@c; delete from SubProduct where SubCode=@c", P("@c", code))
        End Try
    End Sub

    <Fact>
    Public Sub ReOrderLevelReportCountsATagOnlyAgainstTheLevelOfItsBranch()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Dim name As String = "REORD REP " & code
        ' One level saved for two branches, and one tag in stock at branch 1.
        Exec("DDDDDMAIN", "insert into ProductGroup (Productgroupcode,Active,ProductGroup) values (@c,'Y',@n); insert into Product (ProCode,ProName,ProductGroupCode,Active) values (@c,@n,@c,'Y'); insert into SubProduct (SubCode,Procode,SubProName,Active) values (@c,@c,@n,'Y');" &
             " insert into ReOrder (SubCode,ProCode,Branch,Ranges,FromWeight,ToWeight,MinPcs,MaxPcs,de) values (@c,@c,1,@c,1,5,2,6,'N'),(@c,@c,@c,@c,1,5,2,6,'N')",
             P("@c", code), P("@n", name))
        Exec("DDDDD2627", "insert into Taged (TagId,Branch,SubCode,Procode,RDate,Pieces,GrsWeight,NetWeight,de) values (@t,1,@c,@c,@r,1,3,3,'')", P("@t", "ROR" & code), P("@c", code), P("@r", Now.Date))
        Try
            OpenAsMenu(f, Global.OBVITO.My.MyProject.Forms.FrmReOrderLevelS)
            Dim screen As FrmReOrderLevelS = Global.OBVITO.My.MyProject.Forms.FrmReOrderLevelS
            ' The first entry of the product group list is checked to include the seeded group.
            screen.LstProductGroup.Items(0).Checked = True
            screen.LstSubProduct = conset.FillListView(screen.LstSubProduct, 550, "select SubProName Name,SubCode Code from SubProduct where SubCode=" & code, conset.MainCon, "ALL")
            Assert.True(CheckOnly(screen.LstSubProduct, code))
            ' The first branch entry is checked, so both seeded levels are in scope.
            screen.LstBranch.Items(0).Checked = True
            Click(screen, "CmdReport")
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MsfReport
            Dim r As Integer = -1
            For i As Integer = 0 To g.Rows.Count - 1
                ' Rows marked "*" in column 0 are skipped, and the last remaining row with the
                ' name is taken.
                If Trim(g.Item(i, 1) & "") = name AndAlso Trim(g.Item(i, 0) & "") <> "*" Then r = i
            Next
            Assert.NotEqual(-1, r)
            ' The range's block on the group row above: stock, then min and max.
            Dim c As Integer = -1
            ' The range code for each three-column block sits on the row above the found row.
            For i As Integer = 3 To g.Cols.Count - 1 Step 3
                If Val(g.Item(r - 1, i) & "") = code Then c = i
            Next
            Assert.NotEqual(-1, c)
            ' The stock column shows 1: the tag counts against the branch 1 level only, not again
            ' against the second branch.
            Assert.Equal(1D, CDec(Val(g.Item(r, c) & "")))
            screen.Close()
        Finally
            ' The tag is removed by its id and the master rows by the code, each in its own
            ' database.
            Exec("DDDDD2627", "delete from Taged where TagId=@t", P("@t", "ROR" & code))
            Exec("DDDDDMAIN", "delete from ReOrder where SubCode=@c; delete from SubProduct where SubCode=@c; delete from Product where ProCode=@c; delete from ProductGroup where ProductGroupCode=@c", P("@c", code))
        End Try
    End Sub
End Class
