' Saves one weight-to-cash conversion after checking the date, transfer account, metal, rate,
' weight and the user's confirmation. It reads the next entry and reference numbers from BControl,
' then, inside one transaction, writes those numbers back and inserts the rows through the shared
' MainForm.StrSqlT command and TRANS. On success it commits, resets the form through
' RadioNew_Click and writes the numbers to Print.txt. Any error jumps to the alert label, where
' Trantype2 records how far the save got.
Imports System.Data.SqlClient
' The weight-to-cash save of FrmSmithConversion that Button1 calls. It mirrors CashToWeight: the
' same three DPurchase rows under one DPurIssNo (the smith's amount, the smith's weight, and the
' transfer account's weight and amount), each on the other side (RecIss), so the smith's amount
' balance rises by the amount and the weight balance falls by the weight, as calc shows them.
Partial Public Class FrmSmithConversion
    Inherits System.Windows.Forms.Form

#Region "Weight To Cash"
    Private Sub WeightToCash()
        Dim Trantype2 As Integer
        Trantype2 = 0
        ' Converting to a dd/MMM/yyyy string and back drops the time of day, so the future-date
        ' check compares calendar days.
        DtpTranDate.Value = Format(DtpTranDate.Value, "dd/MMM/yyyy")
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpTranDate.Focus()
            Exit Sub
        End If
        Dim DTRANSFERACCODE As Double
        DTRANSFERACCODE = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))
        If Val(DTRANSFERACCODE) = 0 Then
            MsgBox("Please Set DTRANSFERACCODE in ParamControl")
            Exit Sub
        End If
        If Trim(CboMetal.Text) = "" Then
            MsgBox("Invlaid Metal")
            Exit Sub
        End If
        ' The rate must be positive, but the weight only has to be nonzero.
        If Val(TxtCurRate.Text) <= 0 Or Val(TxtCurWeight.Text) = 0 Then
            MsgBox("Invalid Rate or Weight")
            Exit Sub
        End If
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.No Then
            MsgBox("No Record Save")
            Exit Sub
        End If
        Dim DPurIssNo As Long = 1
        Dim RefNo As Double = 1
        Dim YearControl As String = ""
        ' The smith code is the text after the backtick, so "SMITH`45" gives 45. Val of text that
        ' starts with letters gives 0.
        Dim Smith As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        Dim Receipt As Boolean = (Trim(CboRecIss.Text) = "RECEIPT")
        On Error GoTo alert
        Dim Rd As SqlDataReader = SKDATA("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        If Rd.Read Then
            ' The next numbers are the stored values plus one, so 40 gives 41. A NULL column
            ' leaves the default of 1.
            If Not Rd!DPurIssNo Is DBNull.Value Then DPurIssNo = Rd!DPurIssNo + 1
            If Not Rd!RefNo Is DBNull.Value Then RefNo = Rd!RefNo + 1
            YearControl = IIf(Rd!YearControl & "" = "", "", Rd!YearControl)
        End If
        Rd.Close()
        ' The counters are read before the transaction opens, but the counter update below runs
        ' inside it, so a failed insert also leaves BControl unchanged.
        If TranCon.State <> ConnectionState.Closed Then TranCon.Close()
        TranCon.Open()
        TRANS = TranCon.BeginTransaction
        Trantype2 = 1
        MainForm.StrSqlT = New SqlCommand("Update Bcontrol set DPurIssNo=@RecIssNo,RefNo=@RefNo", TranCon, TRANS)
        MainForm.StrSqlT.Parameters.AddWithValue("@RecIssNo", DPurIssNo)
        MainForm.StrSqlT.Parameters.AddWithValue("@RefNo", RefNo)
        MainForm.StrSqlT.ExecuteNonQuery()
        ' Row 1 the smith's amount, row 2 the smith's weight, row 3 the transfer account.
        For Line As Integer = 1 To 3
            StrColumn = "CusCode,RDate,BillDate,BillNo,Bullion,ProCode,SubCode,Purity,Pieces,TranType,Weight,LessWeight,NetWeight,PureWeight,Wastage,Rate,MakCharge,Others,Amount,metal,pcg,Tax,ConvertString,Remarks,RefNo,RecIssNo,YearControl,Node_Id,CashCounterCode,Branch,IssBranch,updated,uptime,edi,de,Projectcode,EntryPoint,RecIss,AdjFlag"
            StrInsert = "@CusCode,@RDate,@RDate,@BillNo,@Bullion,0,0,0,0,@TranType,@Weight,0,@Weight,@Weight,0,@Rate,0,0,@Amount,@Metal,@Pcg,0,'WR','Weight To Cash',@RefNo,@RecIssNo,@YearControl,@Node,@CashCounter,@Branch,@IssBranch,@Updated,@UpTime,'N','N',4,'SMITH CONVERSION',@RecIss,'A'"
            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
            With MainForm.StrSqlT.Parameters
                .Clear()
                .AddWithValue("@CusCode", IIf(Line = 3, DTRANSFERACCODE, Smith))
                .AddWithValue("@RDate", Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                .AddWithValue("@BillNo", UCase(Trim(TxtBillNo.Text)))
                .AddWithValue("@Bullion", Val(Format(Val(TxtBullion.Text), "0.00")))
                ' Only the smith's weight row carries the transaction type code, so "PURCHASE`PU"
                ' gives PU. The other rows store NULL.
                .AddWithValue("@TranType", IIf(Line = 2, Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)), DBNull.Value))
                ' Values are rounded by Format and then Val, so a weight of 12.34567 becomes
                ' 12.346. Row 1 has no weight and row 2 no amount, while row 3 carries both.
                .AddWithValue("@Weight", IIf(Line = 1, 0, Val(Format(Val(TxtCurWeight.Text), "0.000"))))
                .AddWithValue("@Rate", Val(Format(Val(TxtCurRate.Text), "0.00")))
                .AddWithValue("@Amount", IIf(Line = 2, 0, Val(Format(Val(TxtCurAmount.Text), "0.00"))))
                ' Only the first letter of the metal and of the unit is stored, so GRAM gives G.
                ' The transfer row gets NULL for both.
                .AddWithValue("@Metal", IIf(Line = 3, DBNull.Value, UCase(Trim(Mid(CboMetal.Text, 1, 1)))))
                .AddWithValue("@Pcg", IIf(Line = 3, DBNull.Value, UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1)))))
                .AddWithValue("@RefNo", RefNo)
                .AddWithValue("@RecIssNo", DPurIssNo)
                .AddWithValue("@YearControl", YearControl)
                .AddWithValue("@Node", Node_ID)
                .AddWithValue("@CashCounter", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                .AddWithValue("@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                .AddWithValue("@IssBranch", Val(Trim(Mid(CboPBranch.Text, InStr(Trim(CboPBranch.Text), "`") + 1))))
                .AddWithValue("@Updated", Now.ToString("dd/MMM/yyyy"))
                .AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
                ' The smith's rows go on the other side of a receipt, the transfer account's on it.
                .AddWithValue("@RecIss", IIf((Line = 3) = Receipt, "R", "I"))
            End With
            MainForm.StrSqlT.ExecuteNonQuery()
        Next
' The successful path also falls through to this label, so an empty Err.Description is what marks
' success.
alert:
        If Not Trim(Err.Description) = "" Then
            MsgBox(Err.Description)
            ' A Trantype2 of 0 means the error came before the transaction began, so there is
            ' nothing to roll back. A value of 3 means the error came while Print.txt was open,
            ' because On Error still points here.
            If Trantype2 = 1 Then TRANS.Rollback()
            If Trantype2 = 3 Then FileClose(1)
            Err.Clear()
        Else
            TRANS.Commit()
            Trantype2 = 2
            MsgBox("Weight To Amount Conversion Over : " & DPurIssNo, MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
            CmdAdd.Focus()
            RadioNew_Click(RadioNew, SKClick)
            ' Print.txt is overwritten on each save. Each label is padded to twelve characters
            ' before its colon, so RefNo gets 7 spaces.
            FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Trantype2 = 3
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DPurIssNo))
            PrintLine(1, "BillType" & Space(4) & ":" & "R")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearControl))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
        End If
    End Sub
#End Region
End Class
