' Saves a new lot: rows staged in the LstAdd list view are written to the Lot table under one lot
' number, inside one SQL transaction, once the user confirms. CmdAdd_Click lays out the list's 59
' columns and sets the form to new-entry mode (EntMode 1); save reads those columns by index. The
' product combo handlers check the "name`code" text, reload the product list on F1 and fill the
' sub-product list from the chosen product. After a commit, save can write a print request file,
' then calls CmdAdd_Click to reset the form for the next lot.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmLot
    Inherits System.Windows.Forms.Form
	Dim r As Integer
    ''' <summary>
    ''' Entry mode. CmdAdd_Click sets it to 1, and 1 is the only mode in which save writes anything;
    ''' 2 only changes the confirmation wording.
    ''' </summary>
    Dim EntMode As Integer
	''' <summary>
	''' Holds the confirm answer as text. With Option Strict Off it is compared to the number 6, the
	''' value of MsgBoxResult.Yes.
	''' </summary>
	Dim SkCon As String
    ''' <summary>
    ''' Column list and value list of the insert for the current row. Both are reset at the top of
    ''' each row and must stay in the same order, because each column name matches the value at the
    ''' same position.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Confirms with the user, picks the next free lot number, then inserts one Lot record per list
    ''' row on one connection and transaction. A runtime error jumps to SaveErr, which rolls back.
    ''' The success path also falls through that label, and with no error recorded it commits
    ''' instead.
    ''' </summary>
    Private Sub save()
        Dim i As Integer
        Dim tLotNo As Double
        Dim Conn As SqlClient.SqlConnection
        Dim ADOTran As SqlClient.SqlTransaction
        Dim DATrd As SqlClient.SqlDataReader, DACmd As SqlClient.SqlCommand
        ' Alias for LstAdd. The subitem indexes read below follow the column order built in
        ' CmdAdd_Click.
        Dim TempItem As ListView = LstAdd
        ' Set to 1 once the transaction is open. SaveErr checks it so that rollback or commit is
        ' only tried on a transaction that exists.
        Dim TranFlag As Integer
        '
        i = 0
        If EntMode = 1 Then
            ' EntMode 1 asks to save and 2 asks to edit; both use Yes/No buttons.
            SkCon = CStr(MsgBox("Do You Want Save", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "S.SOLSATRO"))
        End If
        If EntMode = 2 Then
            SkCon = CStr(MsgBox("Do You Want Edit", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "S.SOLSATRO"))
        End If
        ' Only a Yes answer (6) goes on; No leaves the form and the list as they are.
        If SkCon = 6 Then
            ' Only new-entry mode writes. In mode 2 a Yes answer ends here with nothing done.
            If EntMode = 1 Then
                TranFlag = 0
                ' Error handling is armed here, so a failure while reading Bcontrol also lands in
                ' SaveErr, where TranFlag 0 skips the rollback. The starting number is
                ' Bcontrol.LotNo plus 1, or 1 when there is no row or the value is null.
                On Error GoTo SaveErr
20:                 DATrd = conset.SKDATA("Select * from Bcontrol", conset.TranCon)
30:                 tLotNo = 1
40:                 If DATrd.Read Then
50:                     If Not IsDBNull(DATrd.Item("LotNo")) Then
60:                         tLotNo = DATrd.Item("LotNo") + 1
70:                     End If
80:                 End If
90:                 If Not DATrd.IsClosed Then DATrd.Close()

                ' A new connection carries the transaction. The sysobjects reader uses a 1=2
                ' condition, so it returns no rows, and it is closed before BeginTransaction. The
                ' Update of Bcontrol that sets LotNo to itself changes no value but runs inside
                ' the transaction, so SQL Server holds its row locks until commit or rollback.
                ConnS:   Conn = New SqlClient.SqlConnection(conset.TranStr)
120:                Conn.Open()
130:                DACmd = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", Conn)
140:                DATrd = DACmd.ExecuteReader
150:                If Not DATrd.IsClosed Then DATrd.Close()
160:                ADOTran = Conn.BeginTransaction

170:                TranFlag = 1 : DACmd.Transaction = ADOTran : DACmd.CommandText = "Update Bcontrol set LotNo=LotNo"
180:                DACmd.ExecuteNonQuery()
' Raises the candidate until no Lot row has it, then stores it in Bcontrol. Example:
' Bcontrol.LotNo is 41, so the candidate is 42; if Lot already has 42 and 43, the check repeats
' twice, stops at 44, and Bcontrol becomes 44. The lookup runs on conset.TranCon, not on Conn.
GetNewBillNo:
200:                DATrd = conset.SKDATA("Select * from Lot where LotNo=" & tLotNo & "", conset.TranCon)
210:                If DATrd.Read Then
220:                    tLotNo = tLotNo + 1
230:                    GoTo GetNewBillNo
240:                End If
250:                If Not DATrd.IsClosed Then DATrd.Close()
260:                DACmd.CommandText = "Update Bcontrol set LotNo=" & tLotNo & ""
270:                DACmd.ExecuteNonQuery()


280:                For i = 0 To TempItem.Items.Count - 2
290:                    StrColumn = "" : StrInsert = ""
300:                    StrColumn = StrColumn & "Maker,"
310:                    StrInsert = StrInsert & Val(TempItem.Items(i).SubItems(8).Text) & ","
315:                    StrColumn = StrColumn & "IDate,"
316:                    StrInsert = StrInsert & "'" & Format(DtpLotDate.Value, "dd/MMM/yyyy") & "',"

320:                    StrColumn = StrColumn & "MetalCode,"
330:                    StrInsert = StrInsert & "@MetalCode,"

340:                    StrColumn = StrColumn & "ProCode,"
350:                    StrInsert = StrInsert & Val(TempItem.Items(i).SubItems(1).Text) & ","
360:                    StrColumn = StrColumn & "SubCode,"
370:                    StrInsert = StrInsert & Val(TempItem.Items(i).SubItems(2).Text) & ","
380:                    StrColumn = StrColumn & "Piece,"
390:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(3).Text), "0.0") & ","
400:                    StrColumn = StrColumn & "GrsWeight,"
410:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(4).Text), "0.00") & ","
420:                    StrColumn = StrColumn & "NetWeight,"
430:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(5).Text), "0.00") & ","
440:                    StrColumn = StrColumn & "Counter,"
450:                    StrInsert = StrInsert & Val(TempItem.Items(i).SubItems(9).Text) & ","
460:                    StrColumn = StrColumn & "Branch,"
470:                    StrInsert = StrInsert & Val(TempItem.Items(i).SubItems(6).Text) & ","
480:                    StrColumn = StrColumn & "IssBranch,"
490:                    StrInsert = StrInsert & Val(TempItem.Items(i).SubItems(6).Text) & ","
500:                    StrColumn = StrColumn & "Amount,"
510:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(7).Text), "0.00") & ","
520:                    StrColumn = StrColumn & "DiaPiece,"
530:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(10).Text), "0.0") & ","
540:                    StrColumn = StrColumn & "DiaGrsWeight,"
550:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(11).Text), "0.00") & ","
560:                    StrColumn = StrColumn & "DiaWtGm,"
570:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(11).Text), "0.00") & ","
580:                    StrColumn = StrColumn & "DiaAmount,"
590:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(12).Text), "0.00") & ","
600:                    StrColumn = StrColumn & "StnPiece,"
610:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(13).Text), "0.0") & ","
620:                    StrColumn = StrColumn & "StnGrsWeight,"
630:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(14).Text), "0.00") & ","
640:                    StrColumn = StrColumn & "StnWtGm,"
650:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(14).Text), "0.00") & ","
660:                    StrColumn = StrColumn & "StnAmount,"
670:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(15).Text), "0.00") & ","
680:                    StrColumn = StrColumn & "DiaWtCt,"
690:                    StrInsert = StrInsert & "'" & Format(Val(Trim(TempItem.Items(i).SubItems(16).Text)), "0.000") & "',"
700:                    StrColumn = StrColumn & "StnWtCt,"
710:                    StrInsert = StrInsert & "'" & Format(Val(Trim(TempItem.Items(i).SubItems(17).Text)), "0.000") & "',"
720:                    StrColumn = StrColumn & "DiaWt,"
730:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(18).Text), "0.00") & ","
740:                    StrColumn = StrColumn & "StnWt,"
750:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(19).Text), "0.00") & ","
752:                    StrColumn = StrColumn & "PRG,"
751:                    StrInsert = StrInsert & "@PRG,"

760:                    StrColumn = StrColumn & "TotalPC,"
770:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(21).Text), "0.00") & ","
780:                    StrColumn = StrColumn & "PurRate,"
790:                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(22).Text), "0.00") & ","
800:                    StrColumn = StrColumn & "intlineset,"
810:                    StrInsert = StrInsert & Val(i) + 1 & ","
820:                    StrColumn = StrColumn & "upstaff,"
830:                    StrInsert = StrInsert & "@UpStaff,"
840:                    StrColumn = StrColumn & "updated,"
850:                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
860:                    StrColumn = StrColumn & "uptime,"
870:                    StrInsert = StrInsert & "'" & Hour(Now) & ":" & Minute(Now) & ":" & Second(Now) & "',"
880:                    StrColumn = StrColumn & "edi,"
890:                    StrInsert = StrInsert & "'N',"
900:                    StrColumn = StrColumn & "de,"
901:                    StrInsert = StrInsert & "'N',"

                    ' The row loop runs to Count - 2, so the last row of LstAdd is not inserted,
                    ' and intlineset gets i + 1 as a 1-based line number. The purchase fields come
                    ' from visible columns 45 to 58. Val turns a blank or non-numeric cell into 0,
                    ' and Format then fixes the decimals, so an empty wastage cell is stored as
                    ' 0.000.
                    StrColumn = StrColumn & "PPurity,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(57).Text), "0.000") & ","

                    ' PRate is the last list column, subitem 58. PPurity, subitem 57, above it
                    ' keeps three decimals.
                    StrColumn = StrColumn & "PRate,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(58).Text), "0.00") & ","

                    ' The wastage values come from subitems 45 to 48 (PWasPer to PWasPcs) and keep
                    ' three decimals. The making and hallmark groups below keep two.
                    StrColumn = StrColumn & "WasPer,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(45).Text), "0.000") & ","

                    StrColumn = StrColumn & "WasGm,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(46).Text), "0.000") & ","

                    StrColumn = StrColumn & "WasFix,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(47).Text), "0.000") & ","

                    StrColumn = StrColumn & "WasPcs,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(48).Text), "0.000") & ","

                    ' Subitems 49 to 52 hold the making-charge values, and 53 to 56 hold the
                    ' hallmark values.
                    StrColumn = StrColumn & "MCPer,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(49).Text), "0.00") & ","

                    StrColumn = StrColumn & "MCGm,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(50).Text), "0.00") & ","

                    StrColumn = StrColumn & "MCFix,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(51).Text), "0.00") & ","

                    StrColumn = StrColumn & "MCPcs,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(52).Text), "0.00") & ","

                    StrColumn = StrColumn & "HMPer,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(53).Text), "0.00") & ","

                    StrColumn = StrColumn & "HMGm,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(54).Text), "0.00") & ","

                    StrColumn = StrColumn & "HMFix,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(55).Text), "0.00") & ","

                    StrColumn = StrColumn & "HMPcs,"
                    StrInsert = StrInsert & Format(Val(TempItem.Items(i).SubItems(56).Text), "0.00") & ","

                    ' LotNo is the last column and carries no trailing comma, which closes both
                    ' lists. Every row of one save gets the same tLotNo.
                    StrColumn = StrColumn & "LotNo"
                    StrInsert = StrInsert & tLotNo

                    ' DACmd is reused for every row. Without clearing, the previous row's
                    ' @MetalCode, @PRG and @UpStaff would be declared again and the insert would
                    ' fail.
                    DACmd.Parameters.Clear()
                    ' MetalCode comes from subitem 44, trimmed and upper-cased. PRG takes the
                    ' PType cell, subitem 20. UpStaff is the user name shown on the main form.
                    DACmd.Parameters.AddWithValue("@MetalCode", UCase(Trim(TempItem.Items(i).SubItems(44).Text)))
                    DACmd.Parameters.AddWithValue("@PRG", Trim(TempItem.Items(i).SubItems(20).Text))
                    DACmd.Parameters.AddWithValue("@UpStaff", UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text)))
910:                    DACmd.CommandText = "insert into Lot(" & StrColumn & ") values (" & StrInsert & ")"
920:                    DACmd.ExecuteNonQuery()
                Next i
' Reached after an error and also after the loop ends; an empty Err.Description means no error
' occurred. On success it commits and shows the lot number. If the user asks to print, it writes
' SupSalPrint.txt in SKCurDir as "key :value" lines, with RecIssNo set to the lot number and
' BillType I, and calls RecPrint. It then calls CmdAdd_Click to start a new lot.
SaveErr:
40010:          If Trim(Err.Description) <> "" Then
                    ' After the message, any open transaction is rolled back, so neither the
                    ' Bcontrol update nor the rows inserted so far are kept.
                    MsgBox(Err.Description)
40020:              If TranFlag = 1 Then ADOTran.Rollback()
40030:          Else
40040:              If TranFlag = 1 Then
40050:                  ADOTran.Commit() : TranFlag = 0
40060:                  If MsgBox("Saved LotNo : " & tLotNo & vbNewLine & vbNewLine & "Do Yow Want Print", CInt(MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.YesNo Or MsgBoxStyle.Information), "S.Solsatro") = MsgBoxResult.Yes Then
40070:                      FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
40080:                      PrintLine(1, "RefNo" & Space(7) & ":0")
40090:                      PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(tLotNo))
40091:                      PrintLine(1, "BillType" & Space(4) & ":" & "I")
40100:                      PrintLine(1, "YearControl" & Space(1) & ":" & "")
40110:                      PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpLotDate.Value, "dd/MMM/yyyy"))
40120:                      FileClose(1)
40130:                      RecPrint()
40140:                  End If
40150:                  CmdAdd.Focus()
40160:                  CmdAdd_Click(CmdAdd, CType(SKClick, System.EventArgs))
40170:              End If
40180:          End If
                ' Runs on both outcomes. Conn is still Nothing when the error came before it was
                ' created.
                If Not Conn Is Nothing Then Conn.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Passes 1 to BackColorSk on entry; the Leave handler passes 0.
    ''' </summary>
    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Sending F4 opens the drop-down list as soon as the box gets focus.
    ''' </summary>
    Private Sub CboProName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.GotFocus
        SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' Combo text has the form "name`code", and the code is whatever follows the backtick, read
    ''' with Val. Example: "Ring`12" gives InStr 5, Mid from 6 and code 12. Text without a backtick
    ''' gives InStr 0, so Val reads the whole text and returns 0 unless it starts with digits.
    ''' </summary>
    Private Sub CboProName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Filter As String

        ' Enter rejects only a negative code, so a code of 0 still moves focus to CboSubProName.
        ' The Leave handler then requires a positive code.
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            If Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) < 0 Then
                MsgBox("Invalid Product")
                Exit Sub
            End If
            CboSubProName.Focus()
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 reloads the products whose active flag is not N. When the group box holds a
            ' "name`code" value, the list is limited to that ProductGroupCode.
            Filter = ""
            If Not Trim(CboProductGroup.Text) = "" Then
                If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                    Filter = Filter & " and ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & " "
                End If
            End If
            CboProName = FillComboBox1(CboProName, "select ProName Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' " & Filter & " order by Name", MainCon, "", 1)
        End If
    End Sub
    ''' <summary>
    ''' In WinForms, Leave fires before LostFocus, so this check runs first. With a code of 0 or
    ''' less it warns and pulls focus back.
    ''' </summary>
    Private Sub CboProName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboProName.Leave
        BackColorSk(eventSender, 0)

        If Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) > 0 Then Exit Sub
        MsgBox("Invalid Product")
        CboProName.Focus()
    End Sub
    ''' <summary>
    ''' Loads the active sub-products of the chosen product whenever its code is positive, so
    ''' CboSubProName follows each change of product.
    ''' </summary>
    Private Sub CboProName_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboProName.LostFocus
        If Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) > 0 Then
            CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(active,'')<>'N' and procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & "  Order by Name", MainCon, "", 1)
        End If
    End Sub
    ''' <summary>
    ''' Starts a new entry: sets mode 1, hides Msf and rebuilds LstAdd. ListView.Clear drops both
    ''' items and columns, so any rows already staged are discarded.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        Msf.Visible = False
        With LstAdd
            .Clear()
            ' Columns 0 to 22 hold the codes and values that save reads. Apart from Nos, each has
            ' width 0, so they stay hidden.
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("PCo", 0, HorizontalAlignment.Right)
            .Columns.Add("SCod", 0, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 0, HorizontalAlignment.Right)
            .Columns.Add("Weight", 0, HorizontalAlignment.Right)
            .Columns.Add("NetWt", 0, HorizontalAlignment.Right)
            .Columns.Add("Branch", 0, HorizontalAlignment.Right)
            .Columns.Add("RateId", 0, HorizontalAlignment.Right)
            .Columns.Add("Designer", 0, HorizontalAlignment.Right)
            .Columns.Add("Counter", 0, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 0, HorizontalAlignment.Right)
            .Columns.Add("DiaWt", 0, HorizontalAlignment.Right)
            .Columns.Add("DiaAmt", 0, HorizontalAlignment.Right)
            .Columns.Add("St_Pcs", 0, HorizontalAlignment.Right)
            .Columns.Add("St_Wt", 0, HorizontalAlignment.Right)
            .Columns.Add("St_Amt", 0, HorizontalAlignment.Right)
            .Columns.Add("DiaCt", 0, HorizontalAlignment.Right)
            .Columns.Add("StnCt", 0, HorizontalAlignment.Right)
            .Columns.Add("DiaGram", 0, HorizontalAlignment.Right)
            .Columns.Add("StnGram", 0, HorizontalAlignment.Right)
            .Columns.Add("PType", 0, HorizontalAlignment.Right)
            .Columns.Add("TotPCost", 0, HorizontalAlignment.Right)
            .Columns.Add("PCost", 0, HorizontalAlignment.Right)
            ' The display columns start here at index 23. Indexes 44 to 58 (MetalCode to PRate)
            ' are also read by save, so adding or moving any column shifts every index used there.
            .Columns.Add("ProductName", 125, HorizontalAlignment.Left)
            .Columns.Add("SubProName", 125, HorizontalAlignment.Left)
            .Columns.Add("Pcs", 45, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("NetWt", 55, HorizontalAlignment.Right)
            .Columns.Add("RateId", 75, HorizontalAlignment.Right)
            .Columns.Add("DesignerName", 125, HorizontalAlignment.Right)
            .Columns.Add("BranchName", 125, HorizontalAlignment.Left)
            .Columns.Add("DiaPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaAmt", 100, HorizontalAlignment.Right)
            .Columns.Add("St_Pcs", 75, HorizontalAlignment.Right)
            .Columns.Add("St_Wt", 75, HorizontalAlignment.Right)
            .Columns.Add("St_Amt", 100, HorizontalAlignment.Right)
            .Columns.Add("DiaCt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnCt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaGram", 75, HorizontalAlignment.Right)
            .Columns.Add("StnGram", 75, HorizontalAlignment.Right)
            .Columns.Add("PType", 75, HorizontalAlignment.Right)
            .Columns.Add("TotPCost", 75, HorizontalAlignment.Right)
            .Columns.Add("PCost", 75, HorizontalAlignment.Right)
            .Columns.Add("MetalCode", 75, HorizontalAlignment.Right)
            .Columns.Add("PWasPer", 75, HorizontalAlignment.Right)
            .Columns.Add("PWasGm", 75, HorizontalAlignment.Right)
            .Columns.Add("PWasFix", 75, HorizontalAlignment.Right)
            .Columns.Add("PWasPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("PMCPer", 75, HorizontalAlignment.Right)
            .Columns.Add("PMCGm", 75, HorizontalAlignment.Right)
            .Columns.Add("PMCFix", 75, HorizontalAlignment.Right)
            .Columns.Add("PMCPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("PHMPer", 75, HorizontalAlignment.Right)
            .Columns.Add("PHMGm", 75, HorizontalAlignment.Right)
            .Columns.Add("PHMFix", 75, HorizontalAlignment.Right)
            .Columns.Add("PHMPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("PPurity", 75, HorizontalAlignment.Right)
            .Columns.Add("PRate", 75, HorizontalAlignment.Right)
        End With
        emp()
    End Sub
End Class
