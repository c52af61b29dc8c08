' Saves a jewellery purchase order from the entry grid into the PurchaseOrder table. Save first
' checks the header fields and asks for confirmation, then opens its own connection and
' transaction. It takes the next PO and reference numbers from BControl and writes one row per
' filled grid line, and it commits only when every statement succeeds. The shared fields TRANS,
' Metals and StrInsert carry state between steps. After the commit it can write a small key-value
' file and call RecPrint, then reset the form through RadioNew_Click.
Imports System.Data.SqlClient
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Minimizes every open form except this one and any form whose Tag is "mainform".
    ''' </summary>
    Private Sub VisibleSep()
        For Each VarForm As Form In Application.OpenForms
            If Trim(VarForm.Tag) <> "mainform" And Trim(VarForm.Name) <> Me.Name Then
                VarForm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub Save()
        ' Show mode only browses orders, so nothing is saved.
        If RadioShow.Checked = True Then Exit Sub
        Dim R1 As Integer = 0
        Dim Bno As Long
        Dim RefNo As Double
        Dim G_YearUpdate As String
        Dim Modifyreason As String = ""
        Dim SaveScope As New SqlConnection
        Dim Cmd As SqlCommand
        Dim Dr1, CmpReFnoDr As SqlDataReader
        ' Looks up the code for the metal name shown in CboMetal; single quotes in the name are
        ' doubled so the SQL literal stays valid.
        Dr1 = conset.SKDATA("Select Top 1 MetalCode from Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'", conset.MainCon)
        If Dr1.Read = True Then
            Metals = UCase(Trim(Dr1.Item("MetalCode") & ""))
        End If
        Dr1.Close()
        If Trim(Metals) = "" Then
            MsgBox("Invalid Metal")
            Exit Sub
        End If
        If Val(TxtTotQty.Text) <= 0 Then
            MsgBox("Invalid Qty")
            Exit Sub
        End If
        ' Combo texts hold "name`code"; the code after the backtick is parsed, e.g. "ABC`12" gives
        ' InStr 4, Mid from 5, value 12. Without a backtick InStr is 0 and Val reads the whole
        ' text.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Smith")
            CmbParty.Focus()
            Exit Sub
        End If
        If Val(Trim(Mid(CboDelivery.Text, InStr(Trim(CboDelivery.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Delivery Address")
            CboDelivery.Focus()
            Exit Sub
        End If
        If Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Sec.Staff")
            CboStaff.Focus()
            Exit Sub
        End If
        If Val(Trim(Mid(CboManager.Text, InStr(Trim(CboManager.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Manager")
            CboManager.Focus()
            Exit Sub
        End If
        If RadioModify.Checked = True Then
            If MsgBox("Do You Want Modify Changes", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then
                MsgBox("No Record Changes", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
                Exit Sub
            Else
                ' The reason is kept and stored as DelReason on the old rows that the modify
                ' replaces.
                Modifyreason = InputBox("Enter the Modify Reason")
                If Trim(Modifyreason) = "" Then
                    MsgBox("Invalid Modify Reason")
                    Exit Sub
                End If
            End If
        Else
            If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then
                MsgBox("No Record Save", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
                Exit Sub
            End If
        End If
        ' Reassigning the formatted date drops the time of day, so the future-date check below
        ' compares the bill date as a whole day.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If DtpBillDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpBillDate.Focus()
            Exit Sub
        End If
        ' Until the commit, any runtime error jumps to L1. Choosing to continue there re-runs
        ' everything from L0.
        On Error GoTo L1
L0:
        With Msf
            Dim irow As Integer
            Dim Strname As String
            R1 = 0
            SaveScope = New SqlConnection(conset.TranStr)
            SaveScope.Open()
            ' This only runs a query that returns no rows on the new connection; its reader is
            ' closed before the transaction starts.
            Cmd = New SqlCommand("Select * from sysobjects where 1=2", SaveScope)
            CmpReFnoDr = Cmd.ExecuteReader
            If CmpReFnoDr.IsClosed = False Then CmpReFnoDr.Close()
            TRANS = SaveScope.BeginTransaction
            ' R1 marks that a transaction exists, so the error handler rolls back only when there
            ' is one to roll back.
            R1 = 1
            ' This self-assignment changes no values but holds the BControl lock until commit or
            ' rollback, so two saves cannot read the same PONO.
            Cmd = New SqlCommand("Update Bcontrol set PONO=PONO", SaveScope)
            Cmd.Transaction = TRANS
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "Select * from " & TRANDB & ".Dbo.BControl"
            CmpReFnoDr = Cmd.ExecuteReader
            Bno = 1
            RefNo = 1
            G_YearUpdate = ""
            If CmpReFnoDr.Read() Then
                ' The new numbers are the stored ones plus one, e.g. PONO 41 gives Bno 42; if
                ' there is no row or the value is null, numbering starts at 1.
                If CmpReFnoDr("PONO") IsNot DBNull.Value Then Bno = CmpReFnoDr("PONO") + 1
                If CmpReFnoDr("RefNo") IsNot DBNull.Value Then RefNo = CmpReFnoDr("RefNo") + 1
                ' A null YearControl becomes an empty string, which is then built into the PO
                ' number text and the YearControl column.
                G_YearUpdate = IIf(CmpReFnoDr("YearControl") & "" = "", "", CmpReFnoDr("YearControl"))
            End If
            If CmpReFnoDr.IsClosed = False Then CmpReFnoDr.Close()
            ' Cmd stays bound to TRANS, so every later statement on it runs inside the one
            ' transaction; each use below sets its command text first.
            ' Modify keeps the selected order's PO number and advances only RefNo. The old lines
            ' are flagged deleted (de='Y') with the reason, and the edited lines are then inserted
            ' again under the same PO number with the new RefNo.
            If RadioModify.Checked = True Then
                Cmd.CommandText = "Update Bcontrol set RefNo=" & RefNo
                Cmd.ExecuteNonQuery()
                ' The PO number comes from the row selected in MsfShow, so that row must still be
                ' the one being edited.
                Bno = MsfShow.Item(MsfShow.Row, "PoNo")
                ' These parameters bind the old row's values; they are cleared again before the
                ' first insert.
                Cmd.Parameters.AddWithValue("@DelReason", Trim(Modifyreason))
                Cmd.Parameters.AddWithValue("@OldYearControl", Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""))
                Cmd.Parameters.AddWithValue("@OldRDate", Format$(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy"))
                Cmd.CommandText = "Update PurchaseOrder set Transfered='',Edi='R',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(lblUserCode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "PoNo") & "") & " and YearControl=@OldYearControl and RDate=@OldRDate and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
                Cmd.ExecuteNonQuery()
            Else
                ' New orders write both advanced numbers back, so the next save inside a locked
                ' transaction reads the following numbers.
                Cmd.CommandText = "Update Bcontrol set PONO=" & Bno & ",RefNo=" & RefNo
                Cmd.ExecuteNonQuery()
            End If
            ' Grid rows start at 2, and a line with a zero or blank value in column 3 (SubCode) or
            ' column 7 (Pieces) is skipped.
            For irow = 2 To .Rows.Count - 1
                If Val(Msf.Item(irow, 3) & "") = 0 Or Val(Msf.Item(irow, 7) & "") = 0 Then
                    Continue For
                End If
                ' Strname and StrInsert are built in parallel, so each column name must be added
                ' in the same order as its value.
                Strname = "RecIss,"
                StrInsert = "'I',"
                Strname = Strname & "RDate,"
                StrInsert = StrInsert & "'" & Format$(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                Strname = Strname & "DueDate,"
                StrInsert = StrInsert & "'" & Format$(DtpDueDate.Value, "dd/MMM/yyyy") & "',"
                Strname = Strname & "PONo,"
                StrInsert = StrInsert & "@PONo,"
                Strname = Strname & "Category,"
                StrInsert = StrInsert & "@Category,"
                Strname = Strname & "SubCode,"
                StrInsert = StrInsert & "" & Val(Trim(Msf.Item(irow, 3) & "")) & ","
                Strname = Strname & "ProCode,"
                StrInsert = StrInsert & "" & Val(Trim(Msf.Item(irow, 2) & "")) & ","
                Strname = Strname & "Metal,"
                StrInsert = StrInsert & "'" & UCase(Trim(Metals)) & "',"
                Strname = Strname & "MetalType,"
                StrInsert = StrInsert & "@MetalType,"
                Strname = Strname & "Pieces,"
                ' Formatting to "0.000" and converting back rounds to three decimals, e.g. 2.34567
                ' becomes 2.346.
                StrInsert = StrInsert & CDbl(Format$(Val(Trim(Msf.Item(irow, 7) & "")), "0.000")) & ","

                Strname = Strname & "Weight,"
                StrInsert = StrInsert & CDbl(Format$(Val(Trim(Msf.Item(irow, 6) & "")), "0.000")) & ","
                Strname = Strname & "TotWeight,"
                StrInsert = StrInsert & CDbl(Format$(Val(Trim(Msf.Item(irow, 8) & "")), "0.000")) & ","
                Strname = Strname & "Remarks,"
                StrInsert = StrInsert & "@Remarks,"
                Strname = Strname & "RefNo,"
                StrInsert = StrInsert & "" & RefNo & ","

                Strname = Strname & "CusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                Strname = Strname & "DelvCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboDelivery.Text, InStr(Trim(CboDelivery.Text), "`") + 1))) & ","
                Strname = Strname & "StaffCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) & ","
                Strname = Strname & "SupvCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboManager.Text, InStr(Trim(CboManager.Text), "`") + 1))) & ","
                Strname = Strname & "Node_Id,"
                StrInsert = StrInsert & "@NodeId,"
                Strname = Strname & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"
                Strname = Strname & "RecIssNo,"
                StrInsert = StrInsert & "" & Bno & ","
                Strname = Strname & "YearControl,"
                StrInsert = StrInsert & "@YearControl,"
                Strname = Strname & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                Strname = Strname & "IndentRecIssNo,"
                ' IndentRecIssNo repeats the PO number, and IndentIntLineSet stores the grid row
                ' index, which identifies each line within the order.
                StrInsert = StrInsert & "" & Bno & ","
                Strname = Strname & "IndentIntLineSet,"
                StrInsert = StrInsert & "" & Val(irow) & ","
                Strname = Strname & "EntryPoint,"
                StrInsert = StrInsert & "'PURCHASE ORDER',"
                Strname = Strname & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                Strname = Strname & "uptime,"

                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                Strname = Strname & "edi,"
                StrInsert = StrInsert & "'N',"
                ' Columns from 9 onward are per-size quantities, and each header in row 0 becomes
                ' a column name, e.g. header 12 gives [BQty12]. A "]" in a header is doubled so
                ' the bracketed name stays intact.
                For Mrow = 9 To .Cols.Count - 1
                    Strname = Strname & "[BQty" & Replace(Trim(.Item(0, Mrow) & ""), "]", "]]") & "],"
                    StrInsert = StrInsert & Val(.Item(irow, Mrow) & "") & ","
                Next
                ' de comes last with no trailing comma, so both lists close cleanly inside the
                ' parentheses.
                Strname = Strname & "de"
                StrInsert = StrInsert & "'N'"
                ' Clearing first stops a parameter name from being added twice on the next row.
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@Category", Trim(Msf.Item(irow, 4) & ""))
                Cmd.Parameters.AddWithValue("@MetalType", UCase(Trim(Msf.Item(irow, 5) & "")))
                Cmd.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                Cmd.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                ' The PO number text joins "PO", the number, "-", the year control and the branch
                ' code, e.g. Bno 42, year control "Y1" and branch 3 give "PO42-Y13".
                Cmd.Parameters.AddWithValue("@PONo", "PO" & Val(Bno) & "-" & G_YearUpdate & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                Cmd.Parameters.AddWithValue("@NodeId", Node_ID & "")
                Cmd.Parameters.AddWithValue("@YearControl", G_YearUpdate)
                Cmd.CommandText = "insert into PurchaseOrder(" & Strname & ") values (" & StrInsert & ")"
                Cmd.ExecuteNonQuery()
            Next
        End With
L1:
        ' Success also falls through to L1, and an empty error description is what marks it as
        ' success.
        If Trim(Err.Description) <> "" Then
            ' Choosing Yes rolls back, closes the connection and restarts at L0, which opens a new
            ' connection and rereads BControl. Choosing No rolls back and abandons the save.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If R1 = 1 Then
                    TRANS.Rollback()
                End If
                SaveScope.Close()
                ' The description is cleared because this check reads any text still there as a
                ' failure.
                Err.Description = ""
                Resume L0
            Else
                If R1 = 1 Then
                    TRANS.Rollback()
                End If
                SaveScope.Close()
                Err.Description = ""
                Exit Sub
            End If
        Else
            ' All inserts and the BControl update become permanent together here.
            TRANS.Commit()
            SaveScope.Close()
            ' From here errors go to L2, because the transaction is already committed and must not
            ' be retried through L1.
            On Error GoTo L2
            If MsgBox("PO No : " & Bno & vbNewLine & "Do You Want Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                ' The labels are padded to 12 characters, e.g. "RefNo" plus 7 spaces and
                ' "YearControl" plus 1 space, so each colon sits in the same column for RecPrint
                ' to read.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Bno))
                PrintLine(1, "BillType" & Space(4) & ":I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(G_YearUpdate))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                RecPrint()
            End If
            RadioNew.Focus()
            ' Resets the form to new-entry mode after a completed save.
            RadioNew_Click(RadioNew, SKClick)
            Exit Sub
        End If
L2:
        ' Reached when writing the print file or printing fails after the commit.
        MsgBox(Err.Description)
        FileClose(1)
        ' The file is closed here too, in case the failure happened while it was open, and the
        ' form still resets because the order is already saved.
        RadioNew_Click(RadioNew, SKClick)
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ' Calls BackColorSk with the entered control and 1 whenever the party combo gains focus.
        BackColorSk(sender, 1)
    End Sub

End Class
