Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Public Class FrmSmithJournal
    Inherits System.Windows.Forms.Form

#Region "Save"
    Private Sub Save()
        Dim CCCode As Double
        Dim Nos As Integer
        Nos = 0
        ' Formatting and assigning back drops the time of day, so the future-date check compares
        ' dates only.
        DtpTranDate.Value = Format(DtpTranDate.Value, "dd/MMM/yyyy")
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpTranDate.Focus()
            Exit Sub
        End If
        ' Saving stops when this parameter is missing or zero.
        CCCode = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))
        If Val(CCCode) = 0 Then
            MsgBox("Please Set DTRANSFERACCODE in ParamControl")
            Exit Sub
        End If
        If Trim(CboMetal.Text) = "" Then
            MsgBox("Invlaid Metal")
            Exit Sub
        End If
        If Trim(CboPCW.Text) = "" Then
            ' The code after the backtick in the metal text decides whether PCW is required. It is
            ' required only for D or T.
            If UCase(Trim(Mid(CboMetal.Text, InStr(Trim(CboMetal.Text), "`") + 1))) = "D" Or UCase(Trim(Mid(CboMetal.Text, InStr(Trim(CboMetal.Text), "`") + 1))) = "T" Then
                MsgBox("Invalid  Type")
                Exit Sub
            End If
        End If
        If Trim(CboConvertType.Text) = "" Then
            MsgBox("Invalid Type")
            CboConvertType.Focus()
            Exit Sub
        End If
        ' The entry is rejected only when both are zero. Weight alone or amount alone is accepted.
        If Val(TxtCurAmount.Text) = 0 And Val(TxtCurWeight.Text) = 0 Then
            MsgBox("Invalid Entry")
            Exit Sub
        End If
        ' The party code is the text after the backtick. For example, "NAME`125" gives 125. With
        ' no backtick, InStr returns 0 and the whole text is read, which Val turns into 0 for
        ' plain names, so the check fails.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Party")
            CmbParty.Focus()
            Exit Sub
        End If
        If Val(Trim(Mid(CmbTransferParty.Text, InStr(Trim(CmbTransferParty.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid TransferParty")
            CmbTransferParty.Focus()
            Exit Sub
        End If
        ' Nothing is written unless the user confirms. Save is disabled from here on to stop a
        ' second click.
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "M.Example") = MsgBoxResult.Yes Then
            CmdSave.Enabled = False
            Dim llCount As Integer
            Dim CDNo As Long
            On Error GoTo Errhand
Start:
            llCount = 0
            ' The shared reader and command are closed first because they are reused below and may
            ' still be open from earlier work.
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from DPurchase where 1=2", TranCon)
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            ' The transaction is begun on TranCon, which must already be open. The query above
            ' matches no rows and only runs a command on that open connection.
            TRANS = TranCon.BeginTransaction
            llCount = 1
            ' The counters are read inside TRANS with an update lock, so a second workstation
            ' saving at the same moment waits for this commit and takes the next numbers.
            MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (UPDLOCK)", TranCon)
            MainForm.StrSql.Transaction = TRANS
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            Dim RefNo As Double
            Dim pStrBillNo As String
            CDNo = 1
            RefNo = 1
            pStrBillNo = ""
            If MainForm.RSS.Read Then
                ' The next number is the stored value plus one, and a NULL gives 1. For example,
                ' CreditorJournalNo 41 gives journal 42.
                If Not MainForm.RSS("CreditorJournalNo") Is DBNull.Value Then CDNo = MainForm.RSS("CreditorJournalNo") + 1
                If Not MainForm.RSS("RefNo") Is DBNull.Value Then RefNo = MainForm.RSS("RefNo") + 1
                pStrBillNo = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' Every later write reuses this command bound to TRANS, so the counter update and both
            ' rows form one unit.
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from DPurchase where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' The incremented numbers are written back inside TRANS, before the inserts, so they
            ' commit or roll back together with the two rows.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set CreditorJournalNo=" & CDNo & ",RefNo=" & RefNo
            MainForm.StrSqlT.ExecuteNonQuery()
            StrColumn = "CusCode,"
            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "AgainstCusCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CmbTransferParty.Text, InStr(Trim(CmbTransferParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "metal,"
            StrInsert = StrInsert & "'" & UCase((Trim(Mid(CboMetal.Text, 1, 1)))) & "',"

            StrColumn = StrColumn & "pcg,"
            StrInsert = StrInsert & "'" & UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) & "',"

            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillNo,"
            ' The bill number joins pieces with no separator except the dash. For example, counter
            ' C1, journal 42, YearControl Y1 and branch 3 give SJC142-Y13.
            StrInsert = StrInsert & "'SJ" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(CDNo) & "-" & pStrBillNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

            StrColumn = StrColumn & "Purity,"
            StrInsert = StrInsert & "100,"

            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "BillType,"
            StrInsert = StrInsert & "'SMJO',"

            StrColumn = StrColumn & "Weight,"
            ' Weight is written with three decimals and amount with two. For example, 12.3456
            ' becomes 12.346.
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & Format(Val(TxtCurAmount.Text), "0.00") & ","

            StrColumn = StrColumn & "TotalAmt,"
            StrInsert = StrInsert & Format(Val(TxtCurAmount.Text), "0.00") & ","

            StrColumn = StrColumn & "IntLineSet,"
            StrInsert = StrInsert & "1,"

            StrColumn = StrColumn & "TranType,"
            StrInsert = StrInsert & "'MF',"

            StrColumn = StrColumn & "TaxPer,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'SMITH JOURNAL',"

            StrColumn = StrColumn & "Tax,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Flag,"
            StrInsert = StrInsert & "'D',"

            StrColumn = StrColumn & "ConvertString,"
            StrInsert = StrInsert & "'WC',"

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_ID & "',"

            StrColumn = StrColumn & "CashCounterCode,"
            ' Single quotes in the counter code are doubled so the SQL string literal stays
            ' intact.
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & RefNo & ","

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & CDNo & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & pStrBillNo & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            ' The time parts are not zero padded. For example, 9:05:07 is stored as 9:5:7.
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            ' EntMode 2 marks the row with edi Y. Every other mode gives N.
            If EntMode = 2 Then
                StrInsert = StrInsert & "'Y',"
            Else
                StrInsert = StrInsert & "'N',"
            End If

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "Projectcode,"
            StrInsert = StrInsert & "4,"

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'SMITH JOURNAL',"

            StrColumn = StrColumn & "RecIss"
            ' Only the exact text RECEIPT gives R. Any other type is saved as an issue.
            If Trim(CboConvertType.Text) = "RECEIPT" Then
                StrInsert = StrInsert & "'R'"
            Else
                StrInsert = StrInsert & "'I'"
            End If
            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' The second row mirrors the first. Party and transfer party are swapped, IntLineSet
            ' is 2, and RecIss is reversed, while weight and amount stay equal.
            StrColumn = "CusCode,"
            StrInsert = Val(Trim(Mid(CmbTransferParty.Text, InStr(Trim(CmbTransferParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "AgainstCusCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "metal,"
            StrInsert = StrInsert & "'" & UCase((Trim(Mid(CboMetal.Text, 1, 1)))) & "',"

            StrColumn = StrColumn & "pcg,"
            StrInsert = StrInsert & "'" & UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) & "',"

            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "'SJ" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(CDNo) & "-" & pStrBillNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

            StrColumn = StrColumn & "Purity,"
            StrInsert = StrInsert & "100,"

            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "BillType,"
            StrInsert = StrInsert & "'SMJO',"

            StrColumn = StrColumn & "Weight,"
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & Format(Val(TxtCurAmount.Text), "0.00") & ","

            StrColumn = StrColumn & "TotalAmt,"
            StrInsert = StrInsert & Format(Val(TxtCurAmount.Text), "0.00") & ","

            StrColumn = StrColumn & "IntLineSet,"
            StrInsert = StrInsert & "2,"

            StrColumn = StrColumn & "TranType,"
            StrInsert = StrInsert & "'MF',"

            StrColumn = StrColumn & "TaxPer,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'SMITH JOURNAL',"

            StrColumn = StrColumn & "Tax,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Flag,"
            StrInsert = StrInsert & "'D',"

            StrColumn = StrColumn & "ConvertString,"
            StrInsert = StrInsert & "'WC',"

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_ID & "',"

            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & RefNo & ","

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & CDNo & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & pStrBillNo & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            If EntMode = 2 Then
                StrInsert = StrInsert & "'Y',"
            Else
                StrInsert = StrInsert & "'N',"
            End If

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "Projectcode,"
            StrInsert = StrInsert & "4,"

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'SMITH JOURNAL',"

            StrColumn = StrColumn & "RecIss"
            If Trim(CboConvertType.Text) = "RECEIPT" Then
                StrInsert = StrInsert & "'I'"
            Else
                StrInsert = StrInsert & "'R'"
            End If
            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
' Reached both by a jump on error and by falling through after the second insert. An empty
' Err.Description means every step succeeded, so only that path commits.
Errhand:
            ' After the commit only the form reset and the print file remain. A failure there
            ' closes the print file if it was opened and reports the error without a rollback.
            If llCount >= 2 Then
                If llCount = 3 Then FileClose(1)
                MsgBox(Err.Description)
                Exit Sub
            End If
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' llCount is 1 only after BeginTransaction has run, so there is a transaction
                    ' to roll back only in that case.
                    If llCount = 1 Then TRANS.Rollback()
                    ' Cleared so that the next pass through Errhand is read as success unless a
                    ' new error occurs.
                    Err.Description = ""
                    ' A retry reruns everything from Start, including re-reading BControl, so the
                    ' journal and reference numbers are taken again after the rollback.
                    Resume Start
                Else
                    If llCount = 1 Then TRANS.Rollback()
                    Err.Description = ""
                End If
            Else
                TRANS.Commit()
                llCount = 2
                ' The message and the print file come after Commit, so they report numbers that
                ' are already stored.
                MsgBox("Smith Journal No : " & CDNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "M.Example")
                CmdAdd.Focus()
                RadioNew.Checked = True
                RadioNew.Focus()
                ' The form is reset here. RefNo, CDNo and pStrBillNo are locals and keep the saved
                ' values for the print file.
                RadioNew_Click(RadioNew, SKClick)
                ' OpenMode.Output replaces Print.txt on every save, so the file holds only the
                ' latest journal.
                FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                llCount = 3
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(CDNo))
                ' The bill type is always printed as R, whatever the convert type.
                PrintLine(1, "BillType" & Space(4) & ":" & "R")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(pStrBillNo))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
            End If
        Else
            MsgBox("No Record Save")
        End If
    End Sub
#End Region

End Class
