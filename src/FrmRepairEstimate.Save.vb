' Saves a repair delivery estimate from the grid MsfSA into JewelRepairSmithEst and marks the
' matching order lines in JewelOrderEst and JewelOrderEstStone as delivered, all in one SQL
' transaction on its own connection. It first checks the user, branch, customer, date session and
' two ParamControl codes, then takes the next reference and estimate numbers from BControl. A new
' estimate copies the order's undelivered lines into the estimate tables and reserves a fresh
' number. A modify clears its earlier delivery marks and deletes its old lines so the grid loop
' can write them again. On success it commits, may print, and resets the form.
Imports System.Data.SqlClient
Partial Public Class FrmRepairEstimate
    Inherits Form

    Private Sub save()
        Dim ProCode As Double
        Dim StrStr As String
        ' TRefNo becomes BControl's RefNo plus one, or 1 when BControl has no row or a null RefNo.
        Dim TRefNo As Double = 0
        Dim DateRs As SqlDataReader
        Dim CmdDate As SqlCommand
        Dim TrnFlag As SqlTransaction
        Dim DateCon As SqlConnection
        ' i records whether the transaction has begun: it is 0 before BeginTransaction and 1
        ' after, and the error handler rolls back only when it is 1.
        Dim i As Integer

        Dim StrQuery As String

        Dim strGpo As String
        Dim strSto As String

        Dim CrRow As Integer = 0
        Dim CashCode As Double
        ' VYearControl comes from BControl.YearControl and goes into every written row and into
        ' the delivery bill number.
        Dim VYearControl As String = ""

        ' A zero or non-numeric user code on the main form stops the save, since Val returns 0 for
        ' text that does not start with a number.
        If Val(MainForm.lblUserCode.Text) = 0 Then
            MsgBox("Invalid User Please Login In Estimate Menu", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' The branch combo text holds a label and a code separated by a backtick, and the code is
        ' the part after it. For "Main`3", InStr gives 5, Mid starts at 6, and Val yields 3. With
        ' no backtick, InStr is 0 and the whole text goes to Val.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Branch", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' The first test rejects a blank customer ID with no code, and the second rejects any
        ' non-positive code, so a positive customer code is needed in every case.
        If Trim(TxtCusID.Text) = "" And Val(TxtCusCode.Text) <= 0 Then
            MsgBox("Invalid Customer", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        If Val(TxtCusCode.Text) <= 0 Then
            MsgBox("Invalid Customer", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' Only new estimates take their date from the session: the latest CurDate for project 4
        ' becomes the bill date. A missing or null date closes the form without saving. A modify
        ' keeps the date already on the picker.
        If RadioNew.Checked = True Then
            DateRs = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
            If DateRs.Read Then
                If Trim("" & DateRs("Dates")) <> "" Then
                    DtpBillDate.Value = Format(DateRs("Dates"), "dd/MMM/yyyy")
                    DateValid = True
                Else
                    MsgBox("Date Session Failed", MsgBoxStyle.OkOnly)
                    DateValid = False
                    Close()
                    Exit Sub
                End If
            Else
                MsgBox("Date Session Failed", MsgBoxStyle.OkOnly)
                Close()
                Exit Sub
            End If
        End If

        StrQuery = ""

        strGpo = ""
        strSto = ""
        ' strGpo and strSto are used below as column lists for the insert-select copies, so one
        ' list names both the target and the source columns.
        strGpo = conset.FetchCol("JewelOrder", "", conset.TranCon, 1)
        strSto = conset.FetchCol("JewelOrderStone", "", conset.TranCon, 1)

        StrQuery = ""
        ' Both ParamControl values must be nonzero numbers. A zero or missing one shows the
        ' message form and stops the save before anything is written.
        StrQuery = conset.SKPARAMCONTROL("REPAIRCHARGESCODE", "ParamLong")
        If Val(StrQuery) = 0 Then
            conset.MsgMessage = "Please Set REPAIRCHARGESCODE in ParamControl"
            conset.MsgTitle = "R.Admin"
            conset.MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        End If
        ProCode = Val(StrQuery)
        StrQuery = conset.SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(StrQuery) = 0 Then
            conset.MsgMessage = "Please Set CASHCODE in ParamControl"
            conset.MsgTitle = "R.Admin"
            conset.MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        End If
        CashCode = Val(StrQuery)

        cuscode = 0
        cuscode = Val(TxtCusCode.Text)

        ' EntMode is 1 for a new estimate and 2 for a modify. A modify needs the BillNos of the
        ' row selected in MsfView, and that value becomes the bill number the rewritten lines
        ' keep.
        EntMode = 1
        StrStr = ""
        If RadioModify.Checked = True Then
            EntMode = 2
            StrStr = MsfView.Item(MsfView.Row, "BillNos") & ""
            If Trim(StrStr) = "" Then
                MsgBox("Invalid Order No", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        End If

        ' Passing the picker value through a "dd/MMM/yyyy" string drops its time part, so every
        ' date written below is the bare day.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If EntMode = 1 Then
            SkCon = MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.ADMIN")
        End If
        If EntMode = 2 Then
            SkCon = MsgBox("Do You Want Edit", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "R.ADMIN")
        End If

        ' Any answer but Yes skips the whole write block and leaves the database unchanged.
        If SkCon = vbYes Then

            With MsfSA
                ' From here any runtime error jumps to SaveError. Writes only start after
                ' BeginTransaction, so an error before that point has nothing to undo.
                On Error GoTo SaveError

                '*************************************** BCONTROL START *****************************************
                DateRs = conset.SKDATA("Select * from BControl", conset.TranCon)
                TxtRecIssNo.Text = 0
                TRefNo = 1
                If DateRs.Read Then
                    If Not IsDBNull(DateRs("RefNo")) Then TRefNo = Val(DateRs("RefNo")) + 1
                    If Not IsDBNull(DateRs("RepairDeliveryEstNo")) Then TxtRecIssNo.Text = Val(DateRs("RepairDeliveryEstNo"))
                End If
                If Not DateRs.IsClosed Then DateRs.Close()

                VYearControl = ""
                ' A separate connection built from conset.TranStr carries the transaction. The
                ' reader on it is closed before BeginTransaction because CmdDate and DateCon are
                ' reused for every write that follows.
                DateCon = New SqlConnection(conset.TranStr)
                DateCon.Open()
                CmdDate = New SqlCommand("select * from Bcontrol", DateCon)
                DateRs = CmdDate.ExecuteReader
                If DateRs.Read Then
                    VYearControl = IIf(DateRs("YearControl") & "" = "", "", DateRs("YearControl"))
                End If

                i = 0
                If Not DateRs.IsClosed Then DateRs.Close()

                TrnFlag = DateCon.BeginTransaction

                i = 1
                ' Every later statement goes through this one command object with only its
                ' CommandText swapped, so attaching TrnFlag here puts all of them inside the
                ' transaction.
                CmdDate.Transaction = TrnFlag

                ' Modify takes a new RefNo and clears the delivery marks this bill set earlier,
                ' matched on bill number, ref number, delivery number, year control and date. That
                ' lets the same lines match the delivery updates below again. The bill's old
                ' estimate lines are removed, as the loop below writes them again.
                If RadioModify.Checked = True Then
                    CmdDate.CommandText = "Update Bcontrol set RefNo=" & TRefNo
                    CmdDate.ExecuteNonQuery()
                    CmdDate.CommandText = "Update JewelOrderEst set Transfered='',DeliveryBillNo=Null,DeliveryRefNo=Null,DeliveryDate=Null,DeliveryNo=Null where DeliveryBillNo='" & Replace(Trim(StrStr), "'", "''") & "' and DeliveryRefNo=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and DeliveryNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and DeliveryYearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and DeliveryDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
                    CmdDate.ExecuteNonQuery()

                    CmdDate.CommandText = "Update JewelOrderEstStone set Transfered='',DeliveryBillNo=Null,DeliveryRefNo=Null,DeliveryDate=Null,DeliveryNo=Null where DeliveryBillNo='" & Replace(Trim(StrStr), "'", "''") & "' and DeliveryRefNo=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and DeliveryNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and DeliveryYearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and DeliveryDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
                    CmdDate.ExecuteNonQuery()

                    ' These parameters stay on CmdDate. @CashCounterCode and @DeliveryBillNo are
                    ' later added to the same collection, so a new parameter name must not repeat
                    ' one already added.
                    CmdDate.CommandText = "Delete from JewelRepairSmithEst where BillNo=@OldBillNo and RefNo=@OldRefNo and RecIssNo=@OldRecIssNo and YearControl=@OldYearControl"
                    CmdDate.Parameters.AddWithValue("@OldBillNo", Trim(StrStr))
                    CmdDate.Parameters.AddWithValue("@OldRefNo", Val(MsfView.Item(MsfView.Row, "RefNo") & ""))
                    CmdDate.Parameters.AddWithValue("@OldRecIssNo", Val(MsfView.Item(MsfView.Row, "BillNo") & ""))
                    CmdDate.Parameters.AddWithValue("@OldYearControl", Trim(MsfView.Item(MsfView.Row, "YearControl") & ""))
                    CmdDate.ExecuteNonQuery()

                    ' Reusing the selected row's BillNo as RecIssNo keeps the rewritten lines
                    ' under their original estimate number instead of drawing a new one.
                    TxtRecIssNo.Text = Val(MsfView.Item(MsfView.Row, "BillNo") & "")
                Else

                    ' For a new estimate, the order named in grid row 1, column 14, is copied from
                    ' JewelOrder into JewelOrderEst. Only lines not marked deleted and not yet
                    ' delivered are copied. The updates in the loop then find these lines by order
                    ' number and stone line.
                    CmdDate.CommandText = "insert into JewelOrderEst(" & strGpo & ") " & _
                                          "select " & strGpo & " from JewelOrder " & _
                                          "where OrderNo='" & Replace(Trim(.Item(1, 14) & ""), "'", "''") & _
                                          "' and isnull(de,'')<>'Y' and isnull(DeliveryDate,'')='' "
                    CmdDate.ExecuteNonQuery()

                    CmdDate.CommandText = "insert into JewelOrderEstStone(" & strSto & ") " & _
                                          "select " & strSto & " from JewelOrderStone " & _
                                          "where OrderNo='" & Replace(Trim(.Item(1, 14) & ""), "'", "''") & _
                                          "' and isnull(de,'')<>'Y' and isnull(DeliveryDate,'')='' "
                    CmdDate.ExecuteNonQuery()

                    ' This first update stores the current estimate number with the new RefNo. The
                    ' number is written again after the search below picks the next free one.
                    CmdDate.CommandText = "update Bcontrol Set " & _
                                          "RepairDeliveryEstNo=" & Val(TxtRecIssNo.Text) & "," & _
                                          "RefNo=" & TRefNo
                    CmdDate.ExecuteNonQuery()
' Retry counts up from the last issued number until no JewelRepairSmithEst row with an RD bill
' uses it. With 41 stored and 42 taken, it tries 42 and then settles on 43. The lookup runs
' through conset.SKDATA on conset.TranCon, not through the transaction's connection.
Retry:
                    TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
                    DateRs = conset.SKDATA("Select * from JewelRepairSmithEst with (nolock) where RecIssNo=" & Val(TxtRecIssNo.Text) & " and BillNo like 'RD%'", conset.TranCon)
                    If DateRs.Read = True Then GoTo Retry

                    ' The chosen number is written back so the next save starts counting from it.
                    CmdDate.CommandText = "update Bcontrol set " & _
                                          "RepairDeliveryEstNo=" & Val(TxtRecIssNo.Text) & "," & _
                                          "RefNo=" & TRefNo
                    CmdDate.ExecuteNonQuery()
                End If

                ' The cash counter code is the combo text after its backtick, parsed like the
                ' branch. The delivery bill number joins "RD", that code, the estimate number, a
                ' dash, the year control and the branch code. Counter "2", number 43, year control
                ' "A" and branch 3 give "RD243-A3".
                Dim VCashCounter As String = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
                CmdDate.Parameters.AddWithValue("@CashCounterCode", VCashCounter)
                CmdDate.Parameters.AddWithValue("@DeliveryBillNo", "RD" & VCashCounter & Val(TxtRecIssNo.Text) & "-" & VYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))

                ' Row 0 of MsfSA is the header, so data starts at row 1. A row whose weight in
                ' column 4 is zero or blank is skipped and writes nothing.
                For CrRow = 1 To .Rows.Count - 1
                    If Val(.Item(CrRow, 4) & "") = 0 Then Continue For

                    ' StrColumn and StrInsert grow in step, one column name and one value per
                    ' pair. Adding or removing a column means changing both lines, or the insert's
                    ' column and value counts will not match.
                    StrColumn = "CusCode,"
                    StrInsert = "" & Val(TxtCusCode.Text) & ","

                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "EstDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillNo,"
                    ' A modify writes the old bill number as a literal, while a new estimate
                    ' refers to @DeliveryBillNo, which is already on CmdDate.
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'" & Replace(Trim(StrStr), "'", "''") & "',"
                    Else
                        StrInsert = StrInsert & "@DeliveryBillNo,"
                    End If

                    StrColumn = StrColumn & "OrderNo,"
                    ' Each line takes its order number from its own grid row, column 14, whereas
                    ' the copy above used row 1 only.
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(CrRow, 14) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "TagNo,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Home,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Weight,"
                    ' Weights keep three decimals and money fields two. Val turns a blank cell
                    ' into 0, so an empty weight writes 0.000.
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 4) & ""), "0.000") & ","

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 5) & ""), "0.000") & ","

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 6) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 3) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 21) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Makcharge,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 25) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HM,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "ProCode,"
                    ' ProCode and SubCode come from grid columns 10 and 11, not from the
                    ' REPAIRCHARGESCODE value read earlier.
                    StrInsert = StrInsert & "" & Val(.Item(CrRow, 10) & "") & ","

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "" & Val(.Item(CrRow, 11) & "") & ","

                    StrColumn = StrColumn & "StoneTax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondTax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Counter,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "IntlineSet,"
                    ' IntlineSet stores the grid row index, which gives each written line its
                    ' position in the estimate.
                    StrInsert = StrInsert & "" & Val(CrRow) & ","

                    StrColumn = StrColumn & "StoneLine,"
                    ' StoneLine from column 15, together with the order number, is the key the two
                    ' updates below use to find the matching order lines.
                    StrInsert = StrInsert & "" & Val(.Item(CrRow, 15) & "") & ","

                    StrColumn = StrColumn & "RateId,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "SalesMan,"
                    StrInsert = StrInsert & "" & Val(SalManCod) & ","

                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "MCfix,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "MCgm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "MCpcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "MCper,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HMfix,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HMgm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HMpcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HMper,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Wasfix,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Wasgm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Waspcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Wasper,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StoneWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StoneAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagId,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'RE',"

                    StrColumn = StrColumn & "OpenCloseSet,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "DiaWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StnWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWtCt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StnWtCt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWtGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StnWtGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "SalesCode,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "STaxCode,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DealerTagID,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(CrRow, 7) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "TagPieces,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagGrsweight,"
                    ' TagGrsweight takes column 22, the same value the order update below writes
                    ' as AddWeight.
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 22) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Tagnetweight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagRateid,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagDiaWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagDiamondAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagStnWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagStoneAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagDiamondPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TagStonePcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StonePcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Maker,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Certificate,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "PC,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 24) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Discount,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 28) & ""), "0.00") & ","

                    StrColumn = StrColumn & "AmtBeforeDisc,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 27) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TaxBeforeDisc,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TotalBeforeDisc,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 26) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(CrRow, 13) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Amount,"
                    ' Amount and Total are the pre-discount amount in column 27 less the discount
                    ' in column 28, so 1500 less 100 writes 1400.00. No tax is added, because
                    ' TaxPer and Tax are written as 0.
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 27) & "") - Val(.Item(CrRow, 28) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & "" & Format(Val(.Item(CrRow, 27) & "") - Val(.Item(CrRow, 28) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Grate,"
                    ' Gold and silver rates come from conset at save time, not from the grid.
                    StrInsert = StrInsert & "" & Format(Val(conset.ServerGRate), "0.00") & ","

                    StrColumn = StrColumn & "Srate,"
                    StrInsert = StrInsert & "" & Format(Val(conset.ServerSRate), "0.00") & ","

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(CrRow, 12) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & TRefNo & ","

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & cuscode & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & Val(TxtRecIssNo.Text) & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & VYearControl & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_ID & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    ' @CashCounterCode was added once before the loop, and every insert reuses it.
                    StrInsert = StrInsert & "@CashCounterCode,"

                    StrColumn = StrColumn & "Branch,"
                    ' The branch code is parsed from the combo again for each row, in the same way
                    ' as the check at the start.
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "4,"

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'REPAIR DELIVERY ESTIMATE',"

                    StrColumn = StrColumn & "upStaff,"
                    StrInsert = StrInsert & "" & Val(MainForm.lblUserCode.Text) & ","

                    StrColumn = StrColumn & "updated,"
                    ' updated and uptime record when the save ran. uptime is built without zero
                    ' padding, so 9:05:07 is written as 9:5:7.
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "RecIss"
                    ' Every line this method writes carries RecIss 'R' and BillType 'RE', with edi
                    ' and de both 'N'.
                    StrInsert = StrInsert & "'R'"


                    ' The insert runs on CmdDate, so it joins the transaction and can use the
                    ' parameters added before the loop.
                    CmdDate.CommandText = "insert into JewelRepairSmithEst(" & StrColumn & ") values (" & StrInsert & ")"
                    CmdDate.ExecuteNonQuery()


                    ' Marks the order line as delivered on this estimate. It stores the grid
                    ' weights and amounts along with the delivery bill, reference and estimate
                    ' numbers, the date and the branch. The where clause only matches lines with
                    ' no DeliveryDate. That is why a modify clears those marks first, and why a
                    ' second grid row with the same order and stone line finds nothing left to
                    ' update.
                    CmdDate.CommandText = "Update JewelOrderEst set " & _
                                          "DeliveryWeight=" & Val(.Item(CrRow, 6) & "") & "," & _
                                          "AddWeight=" & Val(.Item(CrRow, 22) & "") & "," & _
                                          "WasGm=" & Val(.Item(CrRow, 21) & "") & "," & _
                                          "MakCharge=" & Val(.Item(CrRow, 25) & "") & "," & _
                                          "Rate=" & Val(.Item(CrRow, 26) & "") & "," & _
                                          "Amount=" & Val(.Item(CrRow, 27) & "") - Val(.Item(CrRow, 28) & "") & "," & _
                                          "AmtBeforeDisc=" & Val(.Item(CrRow, 27) & "") & "," & _
                                          "Discount=" & Val(.Item(CrRow, 28) & "") & "," & _
                                          "Total=" & Val(.Item(CrRow, 27) & "") - Val(.Item(CrRow, 28) & "") & "," & _
                                          "TotalBeforeDisc=" & Val(.Item(CrRow, 27) & "") & "," & _
                                          "DeliveryBillNo=@DeliveryBillNo,DeliveryRefNo=" & TRefNo & ",DeliveryNo=" & Val(TxtRecIssNo.Text) & "," & _
                                          "Transfered='',DeliveryDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',Delivered='Y',DeliveryYearControl='" & VYearControl & "'," & _
                                          "DeliveryBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " " & _
                                          "where OrderNo='" & Replace(Trim(.Item(CrRow, 14) & ""), "'", "''") & "'" & _
                                          " and isnull(de,'')<>'Y' and Stoneline=" & Val(.Item(CrRow, 15) & "") & _
                                          " and isnull(DeliveryDate,'')='' "
                    CmdDate.ExecuteNonQuery()

                    ' Marks the stone lines the same way, matched on the same order number and
                    ' stone line, but without the weight columns.
                    CmdDate.CommandText = "Update JewelOrderEstStone set " & _
                                          "WasGm=" & Val(.Item(CrRow, 21) & "") & "," & _
                                          "MakCharge=" & Val(.Item(CrRow, 25) & "") & "," & _
                                          "Rate=" & Val(.Item(CrRow, 26) & "") & "," & _
                                          "Amount=" & Val(.Item(CrRow, 27) & "") - Val(.Item(CrRow, 28) & "") & "," & _
                                          "AmtBeforeDisc=" & Val(.Item(CrRow, 27) & "") & "," & _
                                          "Discount=" & Val(.Item(CrRow, 28) & "") & "," & _
                                          "Total=" & Val(.Item(CrRow, 27) & "") - Val(.Item(CrRow, 28) & "") & "," & _
                                          "TotalBeforeDisc=" & Val(.Item(CrRow, 27) & "") & "," & _
                                          "DeliveryBillNo=@DeliveryBillNo,DeliveryRefNo=" & TRefNo & ",DeliveryNo=" & Val(TxtRecIssNo.Text) & "," & _
                                          "Transfered='',DeliveryDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',Delivered='Y',DeliveryYearControl='" & VYearControl & "'," & _
                                          "DeliveryBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " " & _
                                          "where OrderNo='" & Replace(Trim(.Item(CrRow, 14) & ""), "'", "''") & "'" & _
                                          " and isnull(de,'')<>'Y' and Stoneline=" & Val(.Item(CrRow, 15) & "") & _
                                          " and isnull(DeliveryDate,'')='' "
                    CmdDate.ExecuteNonQuery()


                Next
            End With

' SaveError is reached both by a runtime error and by falling out of the loop. An empty
' Err.Description marks the normal path, which goes on to commit.
SaveError:
            If Trim(Err.Description) <> "" Then
                ' The rollback runs only when i is 1, since before BeginTransaction there is no
                ' transaction to undo. The connection is disposed either way.
                If i = 1 Then TrnFlag.Rollback()
                If DateCon IsNot Nothing Then DateCon.Dispose()
                MsgBox(Err.Description)
                Exit Sub
            Else
                ' This is the only commit, and it runs after every grid row has been written, so a
                ' failure on any row leaves none of this save in the database.
                TrnFlag.Commit()
                DateCon.Dispose()
                If MsgBox("Saved Repair Estimate No  " & TxtRecIssNo.Text & "  Print", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Admin") = MsgBoxResult.Yes Then
                    ' The print request is written as label, colon and value lines to
                    ' SupSalPrint.txt in conset.SKCurDir. RecPrint then runs with ViewShowTF set
                    ' to True, and the flag is reset afterwards.
                    FileOpen(1, conset.SKCurDir & "\" & "SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(TRefNo))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(TxtRecIssNo.Text))
                    PrintLine(1, "BillType" & Space(4) & ":I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(VYearControl))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
                    FileClose(1)

                    ViewShowTF = True
                    RecPrint()
                    ViewShowTF = False
                End If
                ' After a modify, the show list is refreshed first. In both modes the form then
                ' returns to new-entry state through RadioNew_Click.
                If EntMode = 2 Then
                    RadioShow.Focus()
                    RadioShow_Click(RadioShow, conset.SKClick)
                End If
                RadioNew.Focus()
                RadioNew_Click(RadioNew, conset.SKClick)
            End If
        End If
    End Sub
End Class
