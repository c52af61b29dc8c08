' A Windows Forms screen for booking jewellery repairs. On load it fills this workstation's
' branch, cash counter and metals, then starts a new booking by resetting the item grid, reading
' the session date and proposing the next repair number. Customer details come from a code lookup
' or a name search grid, and Enter steps the focus through the address fields. Calc totals the
' item grid after each reset or reload. save writes one JewelOrder row per weighed item, plus any
' advance, in one transaction, offers a print and resets through RadioNew_Click. The Show list
' reloads a saved booking into the same grid and can reprint it through the same print file.
Imports System.Data.SqlClient
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens as the repair screens open: this workstation's branch and cash counter, the metals,
    ''' the licence clock, then a new booking.
    ''' </summary>
    Private Sub FrmRepairBooking_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both queries are keyed on this workstation's Node_ID, so the branch list holds only the
        ' branch that owns this node's active cash counter. save later takes each code from the
        ' combo text after a backtick.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id=@Node_ID and isnull(active,'')<>'N')", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        ' With exactly one branch it is chosen automatically; otherwise the user must pick one.
        If CboBranch.Items.Count = 1 Then CboBranch.Text = CboBranch.Items(0)
        SkTimer.Enabled = True
        RadioNew.Checked = True
        ' Calling the New handler directly resets the grid and fetches the date and number exactly
        ' as a click on New would, with SKClick as the event arguments.
        RadioNew_Click(RadioNew, SKClick)
    End Sub

    ''' <summary>
    ''' Each tick shows the current time and compares two date pickers on the main form. Once the
    ''' From date passes the To date, a message appears and End terminates the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = Date.Now.ToLongTimeString
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            ' The timer is stopped before the message box so that ticks raised while the box is
            ' open cannot stack further messages.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Minimises every open form except the one tagged "mainform" and this form itself, matched by
    ''' Name.
    ''' </summary>
    Private Sub VisibleSep()
        For Each f As Form In Application.OpenForms
            If Trim(f.Tag) <> "mainform" And Trim(f.Name) <> Me.Name Then f.WindowState = FormWindowState.Minimized
        Next
    End Sub

    ''' <summary>
    ''' A new booking: the item grid (product, weights, work, estimated charge, due date and the
    ''' item's codes, as the pick list and Calc fill and read it), the session date and the next
    ''' repair number.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim Rs As SqlDataReader
        ' EntMode 1 marks new-entry mode; TxtCusCode_KeyDown sets the same value after a customer
        ' lookup.
        EntMode = 1
        MsfView.Visible = False : MsfSaProduct.Visible = False
        TxtStaffName.Text = "" : TxtAdvance.Text = "" : TxtCusID.Text = "" : TxtCusCode.Text = "" : TxtNames.Text = "" : TxtCell.Text = "" : LstAddress.Items.Clear()
        With MsfSA
            .Clear()
            ' Fourteen columns and only the header row; item rows are added later by other code.
            .Cols.Count = 14 : .Rows.Count = 1 : .Row = 0
            Dim Heads() As String = {"Rno", "ProductName", "Description", "Pieces", "Weight", "DustWt", "NetWt", "Work", "Amount", "DueDate", "Procode", "Subcode", "Metal", "CategoryCode"}
            For I As Integer = 0 To Heads.Length - 1
                .Item(0, I) = Heads(I)
                ' Only the first ten columns are visible. Procode, Subcode, Metal and CategoryCode
                ' (columns 10 to 13) stay hidden, but save reads them into each insert.
                .Cols(I).Visible = I < 10
            Next
            ' Product, Work and DueDate cells are edited through a combo box, a combo box and a
            ' date picker.
            .Cols(1).Editor = CboSASubName : .Cols(7).Editor = CboWork : .Cols(9).Editor = DtpDueDate
            .Cols(2).Width = 200 : .Cols(7).Width = 200
        End With
        ' The cash counter is auto-selected only when none is chosen yet and exactly one exists.
        If Trim(CboCashCounter.Text) = "" And CboCashCounter.Items.Count = 1 Then CboCashCounter.Text = CboCashCounter.Items(0)
        ' The bill date is the latest session date for project 4 in the transaction database.
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then
            ' The due date starts equal to the bill date. DateValid records whether a session date
            ' was found; if none was found, the pickers keep their previous values.
            DtpBillDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy") : DtpDueDate.Value = DtpBillDate.Value : DateValid = True
        Else
            MsgBox("Date Session Failed") : DateValid = False
        End If
        Rs.Close()
        ' The proposed repair number is the highest RecIssNo among JR orders plus 1. For example,
        ' a maximum of 41 gives 42, and no JR rows gives 1. It is only shown here, because save
        ' recomputes it inside its transaction.
        Rs = SKDATA("Select isnull(Max(RecIssNo),0)+1 No from JewelOrder where isnull(OrderNo,'') like 'JR%'", TranCon)
        If Rs.Read Then TxtRecIssNo.Text = Val(Rs("No") & "")
        Rs.Close()
        ' On the emptied grid the Calc loop does not run, so the three total boxes are left blank
        ' rather than zero.
        Calc()
    End Sub

    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillView()
    End Sub

    Private Sub TxtPanNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        ' Enter closes the customer frame and moves to the metal, and e.Handled stops the key from
        ' being processed further.
        If e.KeyCode = Keys.Enter Then
            FrameCustomer.Visible = False
            CboMetal.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>Totals of the items: weight (column 4), net weight (6) and the estimated charges (8).</summary>
    Private Sub Calc()
        ' The running totals live in the text boxes themselves. Each row adds its value to Val of
        ' the box and formats the result again. For example, weights 1.5 and 2.25 give "1.500",
        ' then "3.750". Blank cells count as 0.
        TxtWeight.Text = "" : TxtNetWt.Text = "" : TxtApCharges.Text = ""
        With MsfSA
            For I As Integer = 1 To .Rows.Count - 1
                TxtWeight.Text = Format(Val(TxtWeight.Text) + Val(.Item(I, 4) & ""), "0.000")
                TxtNetWt.Text = Format(Val(TxtNetWt.Text) + Val(.Item(I, 6) & ""), "0.000")
                TxtApCharges.Text = Format(Val(TxtApCharges.Text) + Val(.Item(I, 8) & ""), "0.00")
            Next
        End With
    End Sub

    ''' <summary>Reprints the booking chosen in the Show list.</summary>
    Private Sub cmdlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogin.Click
        ' Acts only when the Show list is open and a data row is chosen.
        If MsfView.Visible = False OrElse MsfView.Row < 1 Then Exit Sub
        With MsfView
            ' Writes the same five-line file that save writes after a save, then RecPrint runs.
            ' Each label is padded to 12 characters so the colons line up: "RefNo" plus 7 spaces,
            ' "RecIssNo" plus 4, "YearControl" plus 1.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
            ' The RecIssNo line takes the Show list's BillNo column.
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BillNo") & ""))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
            FileClose(1)
        End With
        RecPrint()
    End Sub

    ''' <summary>
    ''' Saves the booking as its Show list, print and delete read it back: the next repair number
    ''' and RefNo; per item with a weight a JewelOrder row (RecIss 'R', bill and order number
    ''' JR..., item, metal, weights, work, estimated charge, due date, customer, branch, counter,
    ''' staff); the advance as SaveOrderAdvance writes it, on the booking's numbers. All in one
    ''' transaction.
    ''' </summary>
    Private Sub save()
        ' The branch code is the text after the first backtick. For "Main`3", InStr returns 5 and
        ' Mid from position 6 gives "3". Without a backtick InStr returns 0, so Mid takes the
        ' whole name and Val gives 0, which is rejected below.
        Dim Branch As Double = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        ' All checks and the confirmation happen before any database work, so a refusal leaves
        ' nothing to undo.
        If Val(MainForm.lblUserCode.Text) = 0 Then MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        If Branch <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(TxtCusCode.Text) <= 0 Then MsgBox("Invalid Customer") : Exit Sub
        ' The CASHCODE parameter is required only when an advance is entered.
        Dim CashCode As Double = Val(SKPARAMCONTROL("CASHCODE", "ParamLong"))
        If Val(TxtAdvance.Text) > 0 And CashCode = 0 Then MsgBox("Please Set CASHCODE in ParamControl") : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.ADMIN") <> MsgBoxResult.Yes Then Exit Sub
        ' The counter code follows the same backtick rule but is kept as text.
        Dim Counter As String = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
        Dim Con As New SqlConnection(TranStr)
        Dim Trans As SqlTransaction = Nothing
        Dim RefNo As Double = 1, YearCode As String = ""
        Try
            Con.Open()
            ' The next RefNo is the stored value plus 1, so 120 gives 121. With no BControl row,
            ' RefNo stays 1 and YearCode stays empty.
            Dim Cmd As New SqlCommand("select RefNo,YearControl from BControl", Con)
            Dim Rd As SqlDataReader = Cmd.ExecuteReader
            If Rd.Read Then RefNo = Val(Rd("RefNo") & "") + 1 : YearCode = Trim(Rd("YearControl") & "")
            Rd.Close()
            ' The reader is closed before the transaction starts. The one command object serves
            ' every later statement, so it is attached to the transaction here.
            Trans = Con.BeginTransaction
            Cmd.Transaction = Trans
            ' @RefNo is added once and stays on the command, so each insert reuses it.
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.CommandText = "update BControl set RefNo=@RefNo"
            Cmd.ExecuteNonQuery()
            ' The repair number is recomputed inside the transaction and overwrites the figure
            ' that RadioNew_Click displayed.
            Cmd.CommandText = "Select isnull(Max(RecIssNo),0)+1 from JewelOrder where isnull(OrderNo,'') like 'JR%'"
            TxtRecIssNo.Text = Val(Cmd.ExecuteScalar() & "")
            ' The order number is built from a counter, repair number, year and branch. For
            ' example, counter "2", repair 42, year "Y1" and branch 3 give "JR242-Y13".
            Dim OrderNo As String = "JR" & Counter & Val(TxtRecIssNo.Text) & "-" & YearCode & Branch
            ' Every parameter is added once with a placeholder value, and the item loop below
            ' overwrites the per-item ones. UpTime is unpadded hours, minutes and seconds, for
            ' example "9:5:3".
            For Each P As Object() In {New Object() {"@OrderNo", OrderNo}, New Object() {"@RDate", DtpBillDate.Value.Date}, New Object() {"@YearControl", YearCode}, New Object() {"@Node_Id", Trim(Node_ID)},
                                       New Object() {"@CashCounterCode", Counter}, New Object() {"@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second}, New Object() {"@Remarks", ""}, New Object() {"@Metal", ""}, New Object() {"@Categorycode", ""}, New Object() {"@DueDate", DtpBillDate.Value.Date},
                                       New Object() {"@RecIssNo", Val(TxtRecIssNo.Text)}, New Object() {"@TCusCode", Val(TxtCusCode.Text)}, New Object() {"@Branch", Branch}, New Object() {"@SalesMan", Val(SalManCod)},
                                       New Object() {"@Oper_Code", Val(MainForm.lblUserCode.Text)}, New Object() {"@Line", 0}, New Object() {"@SubCode", 0.0}, New Object() {"@ProCode", 0.0}, New Object() {"@Pieces", 0D},
                                       New Object() {"@Weight", 0D}, New Object() {"@LessWeight", 0D}, New Object() {"@NetWeight", 0D}, New Object() {"@Amount", 0D}}
                Cmd.Parameters.AddWithValue(CStr(P(0)), P(1))
            Next
            Dim Line As Integer = 0
            With MsfSA
                For I As Integer = 1 To .Rows.Count - 1
                    ' Rows with zero weight are skipped without using a line number, so StoneLine
                    ' runs 1, 2, 3 over the saved items only.
                    If Val(.Item(I, 4) & "") = 0 Then Continue For
                    Line += 1
                    Cmd.Parameters("@Remarks").Value = Trim(.Item(I, 7) & "")
                    Cmd.Parameters("@Metal").Value = Trim(.Item(I, 12) & "")
                    Cmd.Parameters("@Categorycode").Value = Trim(.Item(I, 13) & "")
                    ' A due-date cell that does not hold a date falls back to the bill date.
                    Cmd.Parameters("@DueDate").Value = IIf(IsDate(.Item(I, 9)), .Item(I, 9), DtpBillDate.Value.Date)
                    Cmd.Parameters("@Line").Value = Line
                    Cmd.Parameters("@SubCode").Value = Val(.Item(I, 11) & "")
                    Cmd.Parameters("@ProCode").Value = Val(.Item(I, 10) & "")
                    ' Each value is rounded through Format before CDec: pieces and weights to
                    ' three decimals, the amount to two.
                    Cmd.Parameters("@Pieces").Value = CDec(Format(Val(.Item(I, 3) & ""), "0.000"))
                    Cmd.Parameters("@Weight").Value = CDec(Format(Val(.Item(I, 4) & ""), "0.000"))
                    Cmd.Parameters("@LessWeight").Value = CDec(Format(Val(.Item(I, 5) & ""), "0.000"))
                    Cmd.Parameters("@NetWeight").Value = CDec(Format(Val(.Item(I, 6) & ""), "0.000"))
                    Cmd.Parameters("@Amount").Value = CDec(Format(Val(.Item(I, 8) & ""), "0.00"))
                    ' OrderNo fills both OrderNo and BillNo, RDate fills both RDate and BillDate,
                    ' and Amount fills both Amount and Total. Remarks takes the Work column, and
                    ' RecIss 'R' with BillType 'RB' is fixed.
                    Cmd.CommandText = "insert into JewelOrder(OrderNo,BillNo,RecIssNo,StoneLine,RDate,BillDate,DueDate,SubCode,ProCode,Metal,categorycode,Pieces,Weight,LessWeight,NetWeight,Amount,Total,Remarks,TCusCode,Branch,CashCounterCode,Node_ID,refno,YearControl,RecIss,BillType,SalesMan,Oper_Code,UpTime) values (" &
                                      "@OrderNo,@OrderNo,@RecIssNo,@Line,@RDate,@RDate,@DueDate,@SubCode,@ProCode,@Metal,@Categorycode,@Pieces," &
                                      "@Weight,@LessWeight,@NetWeight,@Amount,@Amount,@Remarks," &
                                      "@TCusCode,@Branch,@CashCounterCode,@Node_Id,@RefNo,@YearControl,'R','RB',@SalesMan,@Oper_Code,@UpTime)"
                    Cmd.ExecuteNonQuery()
                Next
            End With
            ' The advance goes through the same command, so it is part of the transaction and is
            ' rolled back with it.
            If Val(TxtAdvance.Text) > 0 Then SaveOrderAdvance(Cmd, OrderNo, Val(TxtCusCode.Text), Val(TxtAdvance.Text), Val(TxtRecIssNo.Text), RefNo, Branch, CashCode, "REPAIR BOOKING")
            Trans.Commit()
        Catch ex As Exception
            ' A failure undoes everything, the RefNo update included. Exit Sub then skips the
            ' print and the reset, so the entered booking stays on screen.
            If Trans IsNot Nothing Then Trans.Rollback()
            MsgBox(ex.Message) : Exit Sub
        Finally
            Con.Close()
        End Try
        ' A print is offered only after a successful commit, using the values just saved.
        If MsgBox("Saved Repair No  " & TxtRecIssNo.Text & "  Print", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "R.Admin") = MsgBoxResult.Yes Then
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(TxtRecIssNo.Text))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearCode))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            RecPrint()
        End If
        ' The screen resets for the next booking whether or not a print was made.
        RadioNew_Click(RadioNew, SKClick)
    End Sub

    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        ' Down moves into the search results while they are shown; Enter hides them and moves to
        ' the C/O field.
        If e.KeyCode = Keys.Down And cusflx.Visible Then
            cusflx.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            cusflx.Visible = False
            TxtCo.Focus()
        End If
    End Sub

    ''' <summary>The customer under the cursor of the search list is named in the customer box.</summary>
    Private Sub cusflx_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles cusflx.EnterCell
        ' Column 1 of the search grid is cusname, as bound in TxtName_TextChanged.
        If cusflx.Row > 0 And cusflx.Cols.Count > 1 Then TxtNames.Text = Trim(cusflx.Item(cusflx.Row, 1) & "")
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A cash counter is required before the focus moves on to the customer ID.
            If Trim(CboCashCounter.Text) <> "" Then TxtCusID.Focus() Else MsgBox("Please Fill CashCounter") : CboCashCounter.Focus()
        End If
    End Sub

    Private Sub FillAddress()
        ' Shows the customer frame at a fixed size and puts the focus on the name search.
        With Me.FrameCustomer
            .Visible = True
            .Width = 549
            .Height = 250
            .Refresh()
            TxtName.Focus()
        End With
    End Sub

    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged
        ' Each keystroke opens a fresh connection to the main database, but only while AddressView
        ' is set.
        If AddressView = False Then Exit Sub
        Dim Sqlc As New SqlConnection
        Dim workstring As String = ""
        Dim FindText As String = ""
        Sqlc.ConnectionString = MainStr
        Sqlc.Open()
        addressShow = False
        With cusflx
            .Visible = True
            .Left = 5
            .Top = 45
            .Width = 1225
            .Height = 525
            ' The search runs only when there are at least two non-space characters. With shorter
            ' text the grid keeps its last results and addressShow stays False.
            If Len(Trim(TxtName.Text)) > 1 Then
                workstring = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from Customer where isnull(Category,'')<>'VENDOR' and  isnull(de,'')<>'Y' and (cusname like @Find or Cell like @Find or phone like @Find or cuscode like @Find) order by cusname"
                ' Name, phone and code search matches only from the start. For example, "ram"
                ' finds "Ramesh" but not "Sriram".
                FindText = Trim(TxtName.Text) & "%"
                Dim Sqlcmd As New SqlDataAdapter(workstring, Sqlc)
                ' The typed text goes in as a parameter, not as part of the SQL. A typed % or _
                ' still acts as a LIKE wildcard.
                Sqlcmd.SelectCommand.Parameters.AddWithValue("@Find", FindText)
                Dim MyDs As New DataSet

                ' The table name includes Node_ID, so each workstation fills its own named table.
                Sqlcmd.Fill(MyDs, "SKCUSREPO" & Node_ID)
                ' Clearing the DataSource first forces the grid to rebind to the new table.
                .DataSource = Nothing
                .DataSource = MyDs.Tables("SKCUSREPO" & Node_ID)
                .Refresh()

                ' Column 0 is rno and is hidden. Columns 1 to 5 are cusname, cuscode, Cell, Phone
                ' and Address.
                .Cols(0).Visible = False
                .Cols(1).Width = 250
                .Cols(2).Width = 130
                .Cols(3).Width = 120
                .Cols(4).Width = 120
                .Cols(5).Width = 500
                ' Set only after a search has filled the grid.
                addressShow = True
            End If
        End With
        Sqlc.Close()

    End Sub

    ''' <summary>
    ''' Str is typed Object, so backcolor is resolved at run time and any control passed in is
    ''' coloured.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        ' Any Pattern other than 1 resets the colour to white.
        If Pattern = 1 Then Str.backcolor = System.Drawing.Color.Aqua Else Str.backcolor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Renumbers the visible rows. The grid named MsfPU gets its numbers in column 0, and any other
    ''' grid in column 1.
    ''' </summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim K As Integer = 0, TotVal As Integer = 0, TotQty As Double = 0.0
        With MsfFill
            For K = 1 To .Rows.Count - 1
                ' Hidden rows are skipped, so visible rows are numbered 1, 2, 3 with no gaps.
                If .Rows.Item(K).Visible = True Then
                    TotVal = TotVal + 1
                    If MsfFill.Name = "MsfPU" Then
                        .Item(K, 0) = TotVal
                    Else
                        .Item(K, 1) = TotVal
                    End If
                End If
            Next K
            ' The cursor moves to the last row, at column 1 for MsfPU or column 78 otherwise, and
            ' the grid takes the focus.
            .Row = .Rows.Count - 1
            If MsfFill.Name = "MsfPU" Then
                .Col = 1
            Else
                .Col = 78
            End If
            .Focus()
        End With
    End Sub

    Private Sub TxtCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        Dim contxt As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Val(TxtCusCode.Text) > 0 Then
                ' Enter with a positive code loads that customer's address into the frame fields.
                contxt = SKReader("select * from Customer where cuscode=@CusCode", MainCon, "@CusCode", Val(TxtCusCode.Text))
                If contxt.Read Then
                    TxtCo.Text = contxt("cof") & ""
                    TxtDoorNo.Text = contxt("doorno") & ""
                    TxtAddress1.Text = contxt("add1") & ""
                    TxtAddress2.Text = contxt("add2") & ""
                    TxtAddress3.Text = contxt("add3") & ""
                    CboArea.Text = contxt("area") & ""
                    CboCity.Text = contxt("city") & ""
                    TxtPincode.Text = contxt("pincode") & ""
                    TxtPhone.Text = contxt("phone") & ""
                    TxtCellNo.Text = contxt("cell") & ""
                    TxtPanNo.Text = contxt("PanNo") & ""
                    ' The code text is normalised through Val, so "0012" becomes "12".
                    TxtCusCode.Text = Val(contxt("cuscode"))
                    TxtName.Text = contxt("cusname") & ""
                    TxtCusID.Text = contxt("Oper_SHName") & ""
                    ' The ID's key handler is run with E1 as its key arguments.
                    TxtCusID_KeyDown(TxtCusID, E1)
                    TxtPanNo.Focus()
                    contxt.Close()
                End If
            End If
            If Val(TxtCusCode.Text) > 0 Then EntMode = 1
            ' Focus ends on TxtCo in every Enter case, because this runs after the TxtPanNo focus
            ' above.
            TxtCo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If
    End Sub


    ''' <summary>The fields take the focus colour while they have the focus.</summary>
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Enter, TxtCo.Enter, TxtDoorNo.Enter, TxtAddress1.Enter, TxtAddress2.Enter, TxtAddress3.Enter, CboArea.Enter, CboCity.Enter, TxtPincode.Enter, TxtPhone.Enter, TxtCellNo.Enter, CboBranch.Enter, CboBranch.GotFocus
        ' Leave resets the same fields to white through BackColorSk with pattern 0.
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Leave, TxtCo.Leave, TxtDoorNo.Leave, TxtAddress1.Leave, TxtAddress2.Leave, TxtAddress3.Leave, CboArea.Leave, CboCity.Leave, TxtPincode.Leave, TxtPhone.Leave, TxtCellNo.Leave, CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter moves through the customer's address to the PAN number, whose Enter opens the pick list.</summary>
    Private Sub Address_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown, TxtDoorNo.KeyDown, TxtAddress1.KeyDown, TxtAddress2.KeyDown, TxtAddress3.KeyDown, CboArea.KeyDown, CboCity.KeyDown, TxtPincode.KeyDown, TxtPhone.KeyDown, TxtCellNo.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim Order() As Control = {TxtName, TxtCo, TxtDoorNo, TxtAddress1, TxtAddress2, TxtAddress3, CboArea, CboCity, TxtPincode, TxtPhone, TxtCellNo, TxtPanNo}
        ' Each handled control has a successor in Order, so the index never runs past the end. For
        ' example, Enter in TxtCellNo moves to TxtPanNo. TxtName heads the list but has its own
        ' key handler.
        Order(Array.IndexOf(Order, sender) + 1).Focus()
    End Sub


    ''' <summary>Choosing a booking in the Show list brings its items (JewelOrder) back into the item grid.</summary>
    Private Sub MsfView_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.RowColChange, MsfView.Click
        ' Runs only while ViewShowTF is set and a data row is chosen.
        If ViewShowTF = False OrElse MsfView.Row < 1 Then Exit Sub
        CurViewRow = MsfView.Row
        ' Product names come from SubProduct in the MAINDB database by SubCode. Items match the
        ' booking's BillNo, RefNo and RDate, rows flagged 'Y' in de are excluded, and the order is
        ' StoneLine.
        Dim Da As New SqlDataAdapter("select (select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=E.SubCode) SubShName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=E.SubCode) SubProName,E.* from JewelOrder E where isnull(de,'')<>'Y' and BillNo=@BillNo and isnull(RefNo,0)=@RefNo and RDate=@RDate order by StoneLine", TranStr)
        ' The BillNo filter uses the list's BillNos column, while the repair number shown
        ' afterwards uses its BillNo column.
        Da.SelectCommand.Parameters.AddWithValue("@BillNo", MsfView.Item(MsfView.Row, "BillNos") & "")
        Da.SelectCommand.Parameters.AddWithValue("@RefNo", Val(MsfView.Item(MsfView.Row, "RefNo") & ""))
        Da.SelectCommand.Parameters.AddWithValue("@RDate", CDate(MsfView.Item(MsfView.Row, "RDate")).Date)
        Dim Dt As New DataTable
        Da.Fill(Dt)
        ' The grid drops to the header row, and each item is appended in the column order set up
        ' in RadioNew_Click, with its row number first.
        MsfSA.Rows.Count = 1
        For Each R As DataRow In Dt.Rows
            MsfSA.Rows.Count += 1
            Dim Cells() As Object = {MsfSA.Rows.Count - 1, R("SubShName") & "", R("SubProName") & "", Val(R("Pieces") & ""), Format(Val(R("Weight") & ""), "0.000"), Format(Val(R("LessWeight") & ""), "0.000"), Format(Val(R("NetWeight") & ""), "0.000"),
                                     R("Remarks") & "", Format(Val(R("Amount") & ""), "0.00"), R("DueDate"), Val(R("ProCode") & ""), Val(R("SubCode") & ""), R("Metal") & "", R("Categorycode") & ""}
            For C As Integer = 0 To Cells.Length - 1
                MsfSA.Item(MsfSA.Rows.Count - 1, C) = Cells(C)
            Next
            ' The customer code is set from each item, so the last item's code is the one looked
            ' up.
            TxtCusCode.Text = Val(R("TCusCode") & "")
        Next
        ' The customer fields are refilled by calling the code's key handler with E1.
        TxtCusCode_KeyDown(TxtCusCode, E1)
        TxtRecIssNo.Text = Val(MsfView.Item(MsfView.Row, "BillNo") & "")
        DtpBillDate.Value = Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy")
        Calc()
    End Sub

    ''' <summary>Escape closes the Show list for a new entry; Enter shows the chosen bill.</summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfView.Visible = False
            RadioNew.Checked = True
            ' Escape leaves the Show list and starts a fresh booking.
            RadioNew_Click(RadioNew, SKClick)
        ElseIf e.KeyCode = Keys.Enter Then
            MsfView_RowColChange(MsfView, e)
        End If
    End Sub

    ''' <summary>The Show list takes no typing.</summary>
    Private Sub MsfView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfView.KeyPress, MsfView.KeyPressEdit
        ' Swallowing keys, in the grid and in its editor, keeps the list read-only.
        e.Handled = True
    End Sub

    Private Sub MsfView_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfView.KeyDownEdit
        e.Handled = True
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A branch is required before the focus moves to the cash counter.
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Double-clicking the customer name opens the customer frame for searching.
    ''' </summary>
    Private Sub TxtNames_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNames.DoubleClick
        FillAddress()
    End Sub

End Class
