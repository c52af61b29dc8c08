' Records a melting entry. It checks the mode, the user and the bill date, asks for confirmation,
' then writes the entry's rows into the Melting and DPurchase tables through one SqlCommand bound
' to a single transaction on its own connection. A new entry first takes the next free melting
' number and advances RefNo in Bcontrol; a modified entry soft-deletes the rows of the entry
' selected in MsfShow and is reinserted under its original numbers. Summary rows come from the
' wastage, loss, old and melted weight boxes, followed by one row per selected MsfSeperating line
' and two rows per weighed MsfBarCode line. SqlParam names parameters from the command's current
' count, so every statement that uses it is followed by Parameters.Clear. A runtime error jumps to
' ErrHand, which rolls back, while a clean run falls into the same label and commits.
Imports System.Data.SqlClient
Partial Public Class FrmMelting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every row inserted by one call carries the same bill number, RefNo and RecIssNo, either
    ''' directly or in the Sett columns, and these are the keys the modify branch later uses to
    ''' soft-delete that entry's rows.
    ''' </summary>
    Private Sub Save()
        ' Show mode never writes; only New and Modify reach the save path, and any other state
        ' exits at the Else further down.
        If RadioShow.Checked = True Then Exit Sub
        Dim RecallCount As Integer, K As Integer
        ' RefNo is a Double that is formatted straight into the SQL text; ErrHandle records
        ' whether a transaction has been begun, for use at ErrHand.
        Dim ErrHandle As Integer, Reader As SqlDataReader, RefNo As Double
        ErrHandle = 0 : RecallCount = 0
        ' Val of the login label is 0 when it is empty or not numeric, which blocks saving; the
        ' same code is later written as DeStaff on soft-deleted rows.
        If Val(MainForm.lblUserCode.Text) = 0 Then MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        ' EntMode is set to 1 here and tested before the save block further down.
        EntMode = 1
        ' Round-tripping the value through a dd/MMM/yyyy string drops the time of day before the
        ' date is compared and written to RDate, BillDate and settdate.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        ' Bill dates after the server date held on MainForm are refused; the same day or any
        ' earlier day passes.
        If CDate(DtpBillDate.Value) > CDate(MainForm.DtpServerDate.Value) Then MsgBox("Not Accept Future Date") : Exit Sub
        If RadioNew.Checked = True Then
            ' DefaultButton2 makes No the default, so pressing Enter on the prompt cancels instead
            ' of saving.
            If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Smith") = MsgBoxResult.No Then MsgBox("No Record Save", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Smith") : Exit Sub
        ElseIf RadioModify.Checked = True Then
            If MsgBox("Do You Want Modify Changes", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Smith") = MsgBoxResult.No Then MsgBox("No Record Changes", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Smith") : Exit Sub
        Else
            ' Neither New nor Modify is selected, so there is nothing to save.
            Exit Sub
        End If
        If EntMode = 1 Then
            ' From here a runtime error jumps to ErrHand with Err.Description set; a run with no
            ' error also reaches ErrHand by falling through, where an empty description means
            ' commit.
            On Error GoTo ErrHand
            ' First read of the Bcontrol counter row, through SKDATA on TranCon; the text box is
            ' reset to 0 and RefNo to 1, so a missing row or null column leaves numbering starting
            ' from those values.
            Reader = SKDATA("Select * from BControl", TranCon)
            TxtRecIssNo.Text = 0
            RefNo = 1
            If Reader.Read = True Then
                ' MeltingNo is only taken when it is not null; Val turns non-numeric contents into
                ' 0.
                If Reader("MeltingNo") IsNot System.DBNull.Value Then TxtRecIssNo.Text = Val(Reader("MeltingNo"))
            End If
            ' Closed before the second read so this reader is not left open.
            If Reader.IsClosed = False Then Reader.Close()
            'cHANGE ON 21DEC2012
            Dim Sqlcmd As SqlCommand, Sqlcon As SqlConnection, ReaderBcontrol As SqlDataReader, SqlTran As SqlTransaction, EntryPoint As String
            EntryPoint = ""
            ' The transactional writes all go through this separate connection opened from
            ' TranStr; reads made through SKDATA with TranCon sit outside the transaction started
            ' on it.
            Sqlcon = New SqlConnection(TranStr) : Sqlcon.Open()
            Sqlcmd = New SqlCommand("select * from Bcontrol", Sqlcon)
            ReaderBcontrol = Sqlcmd.ExecuteReader()
            ' This second read repeats the MeltingNo read and is the only place RefNo and
            ' YearControl are taken from Bcontrol; values keep the defaults above when the row is
            ' missing or a column is null.
            If ReaderBcontrol.Read Then
                If ReaderBcontrol("MeltingNo") IsNot System.DBNull.Value Then
                    TxtRecIssNo.Text = Val(ReaderBcontrol("MeltingNo"))
                End If
                If ReaderBcontrol("RefNo") IsNot System.DBNull.Value Then
                    RefNo = Val(ReaderBcontrol("RefNo"))
                End If
                ' YearControl becomes EntryPoint, empty when null because DBNull & "" is ""; it is
                ' stored in YearControl or SettYearControl of every inserted row and is embedded
                ' in generated bill numbers.
                EntryPoint = IIf(ReaderBcontrol("YearControl") & "" = "", "", ReaderBcontrol("YearControl"))
            End If
            ErrHandle = 0
            ' SqlClient allows one open reader per connection unless MARS is on, so this reader
            ' must be closed before the transaction's commands run on Sqlcon.
            If ReaderBcontrol.IsClosed = False Then ReaderBcontrol.Close()
            ' ErrHandle is 0 before BeginTransaction and 1 after, so ErrHand only rolls back once
            ' a transaction exists.
            SqlTran = Sqlcon.BeginTransaction
            ErrHandle = 1
            ' A command on a connection with a pending local transaction must be given that
            ' transaction or it throws on execute; Sqlcmd is reused for every write below.
            Sqlcmd.Transaction = SqlTran
            ' Writes the just-read values back unchanged, so the Bcontrol row is updated inside
            ' this transaction before any number is advanced.
            Sqlcmd.CommandText = "update Bcontrol Set MeltingNo=" & Val(TxtRecIssNo.Text) & ",RefNo=" & RefNo
            Sqlcmd.ExecuteNonQuery()
            If RadioNew.Checked Then
' Finds the next free number: increment, then look for an existing MELTING row with Flag MT and
' that RecIssNo, looping back while one exists. Example: MeltingNo 41 with 42 already used gives
' 43.
TopExist:       TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
                ' This lookup goes through SKDATA on TranCon with NOLOCK, so it also sees rows
                ' that other sessions have not yet committed.
                Reader = SKDATA("Select * from Melting with (nolock) where RecIssNo=" & (Val(TxtRecIssNo.Text)) & " and isnull(Flag,'')='MT' and EntryPoint='MELTING' ", TranCon)
                If Reader.Read() Then GoTo TopExist
                ' RefNo moves by exactly one per new entry, however many numbers the loop skipped,
                ' e.g. 7 becomes 8.
                RefNo = RefNo + 1
                ' Both counters are stored through Sqlcmd inside the transaction, so a later
                ' failure rolls the increment back as well.
                Sqlcmd.CommandText = "update Bcontrol set MeltingNo=" & (Val(TxtRecIssNo.Text)) & ",RefNo=" & (RefNo) & ""
                Sqlcmd.ExecuteNonQuery()
            Else

                ' Modify keeps MeltingNo as it is and rewrites the RefNo read above.
                Sqlcmd.CommandText = "update Bcontrol set MeltingNo=MeltingNo,RefNo=" & (RefNo) & ""
                Sqlcmd.ExecuteNonQuery()

                ' Soft-deletes the Melting rows of the entry selected in MsfShow, matching its
                ' BillNos, RefNo, BillNo (as RecIssNo), YearControl, RDate and Branch; rows
                ' already marked de='Y' are left alone. Rows stay in the table with DelReason
                ' EDIT, and DeTime is built from unpadded parts, e.g. 9:5:7.
                Sqlcmd.CommandText = "update Melting set de='Y',DelReason='EDIT',Transfered='',DeDated='" & (Now.ToString("dd/MMM/yyyy")) & "',DeTime='" & (Now.Hour) & ":" & (Now.Minute) & ":" & (Now.Second) & "',DeStaff=" & (Val(MainForm.lblUserCode.Text)) & " where BillNo=" & SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & " and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=" & SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "")) & " and RDate=" & SqlParam(Sqlcmd, Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy")) & "  and Branch=" & (Val(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and isnull(de,'')<>'Y' and EntryPoint='MELTING'"
                Sqlcmd.ExecuteNonQuery()
                ' Clearing restarts SqlParam numbering at @P0 and drops this statement's values,
                ' which would otherwise travel with the next command.
                Sqlcmd.Parameters.Clear()
                ' Second pass marks rows that point at this entry through the Sett columns, such
                ' as the separating and barcode rows inserted below; unlike the first pass it has
                ' no EntryPoint filter.
                Sqlcmd.CommandText = "update Melting set de='Y',DelReason='EDIT',Transfered='',DeDated='" & (Now.ToString("dd/MMM/yyyy")) & "',DeTime='" & (Now.Hour) & ":" & (Now.Minute) & ":" & (Now.Second) & "',DeStaff=" & (Val(MainForm.lblUserCode.Text)) & " where SettBillNo=" & SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & " and SettRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and SettRecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and SettYearControl=" & SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "")) & " and SettDate=" & SqlParam(Sqlcmd, Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy")) & "   and SettBranch=" & (Val(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and isnull(de,'')<>'Y' "
                Sqlcmd.ExecuteNonQuery()
                Sqlcmd.Parameters.Clear()
                ' DPurchase rows of the entry, as inserted for each barcode line below, are
                ' matched by the same keys as the first Melting pass.
                Sqlcmd.CommandText = "update DPurchase set de='Y',DelReason='EDIT',Transfered='',DeDated='" & (Now.ToString("dd/MMM/yyyy")) & "',DeTime='" & (Now.Hour) & ":" & (Now.Minute) & ":" & (Now.Second) & "',DeStaff=" & (Val(MainForm.lblUserCode.Text)) & " where BillNo=" & SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & " and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=" & SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "")) & " and RDate=" & SqlParam(Sqlcmd, Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy")) & "  and Branch=" & (Val(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and isnull(de,'')<>'Y' and EntryPoint='MELTING'"
                Sqlcmd.ExecuteNonQuery()
                Sqlcmd.Parameters.Clear()
                ' The modified entry is reinserted under the RefNo and RecIssNo taken from the
                ' grid row, so its keys stay the same.
                RefNo = Val(MsfShow.Item(MsfShow.Row, "RefNo") & "")
                TxtRecIssNo.Text = Val(MsfShow.Item(MsfShow.Row, "BillNo") & "")
            End If
            ' A summary row is written only for a positive weight; an empty box gives Val 0 and is
            ' skipped. The one weight fills Weight, NetWeight and PureWeight at purity 100, e.g.
            ' "2.5" becomes 2.500.
            If Val(TxtWastage.Text) > 0 Then
                StrColumn = "CusCode," : StrInsert = "0,"
                StrColumn += "RDate,"
                StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillDate,"
                StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillNo,"
                ' In modify the bill number from MsfShow is reused, so the reinserted rows carry
                ' the same BillNo as the rows just soft-deleted.
                If RadioModify.Checked = True Then
                    StrInsert += SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & ","
                Else
                    ' New bill number: "MT", the cash counter text after its first backtick, the
                    ' melting number, "-", EntryPoint, then the branch number after its backtick.
                    ' Example: counter "Main`C1", number 43, EntryPoint "Y1" and branch "City`2"
                    ' give MTC143-Y12. Without a backtick InStr is 0, so the whole text is used.
                    StrInsert += SqlParam(Sqlcmd, "MT" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & EntryPoint & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) & ","
                End If
                StrColumn += "ProCode," : StrInsert += "0,"
                StrColumn += "Purity," : StrInsert += "100,"
                StrColumn += "Weight,"
                StrInsert += "" & Format(Val(TxtWastage.Text), "0.000") & ","
                StrColumn += "NetWeight,"
                StrInsert += "" & Format(Val(TxtWastage.Text), "0.000") & ","
                StrColumn += "PureWeight,"
                StrInsert += "" & Format(Val(TxtWastage.Text), "0.000") & ","
                StrColumn += "SalesCode," : StrInsert += "0,"
                StrColumn += "STaxCode," : StrInsert += "0,"
                StrColumn += "Tax," : StrInsert += "0,"
                StrColumn += "Flag," : StrInsert += "'MT',"
                StrColumn += "BType," : StrInsert += "'WAS',"
                ' MetalCode is passed as a parameter; & "" turns Nothing into an empty string
                ' first.
                StrColumn += "Metal," : StrInsert += SqlParam(Sqlcmd, MetalCode & "") & ","
                StrColumn += "RefNo,"
                StrInsert += "" & RefNo & ","
                StrColumn += "RecIssNo,"
                StrInsert += "" & Val(TxtRecIssNo.Text) & ","
                StrColumn += "YearControl,"
                StrInsert += SqlParam(Sqlcmd, EntryPoint) & ","
                StrColumn += "EntryPoint,"
                StrInsert += "'MELTING',"
                StrColumn += "Branch,"
                ' Branch is the numeric part after the backtick in CboBranch; text with no number
                ' there gives 0.
                StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn += "upstaff,"
                ' upstaff takes the user name from frmSKSUNMAIN, while the soft-delete DeStaff
                ' above takes the numeric code from MainForm.
                StrInsert += SqlParam(Sqlcmd, UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text))) & ","
                StrColumn += "updated,"
                StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn += "uptime,"
                StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn += "edi,"
                StrInsert += "'N',"
                StrColumn += "de,"
                StrInsert += "'N',"
                StrColumn += "Projectcode,"
                StrInsert += "4,"
                StrColumn += "RecIss"
                StrInsert += "'I'"
                ' Column and value lists are built in lockstep; a column added or removed needs
                ' its value at the same position, or the insert fails or shifts values into the
                ' wrong columns.
                Sqlcmd.CommandText = "insert into Melting(" & StrColumn & ") values (" & StrInsert & ")"
                Sqlcmd.ExecuteNonQuery()
                Sqlcmd.Parameters.Clear()
            End If
            ' Same row shape as the wastage row, tagged BType LOS and taken from the loss box.
            If Val(TxtLoss.Text) > 0 Then
                StrColumn = "CusCode," : StrInsert = "0,"
                StrColumn += "RDate,"
                StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillDate,"
                StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillNo,"
                If RadioModify.Checked = True Then
                    StrInsert += SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & ","
                Else
                    StrInsert += SqlParam(Sqlcmd, "MT" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & EntryPoint & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) & ","
                End If
                StrColumn += "ProCode," : StrInsert += "0,"
                StrColumn += "Purity," : StrInsert += "100,"
                StrColumn += "Weight,"
                StrInsert += "" & Format(Val(TxtLoss.Text), "0.000") & ","
                StrColumn += "NetWeight,"
                StrInsert += "" & Format(Val(TxtLoss.Text), "0.000") & ","
                StrColumn += "PureWeight,"
                StrInsert += "" & Format(Val(TxtLoss.Text), "0.000") & ","
                StrColumn += "SalesCode," : StrInsert += "0,"
                StrColumn += "STaxCode," : StrInsert += "0,"
                StrColumn += "Tax," : StrInsert += "0,"
                StrColumn += "Flag," : StrInsert += "'MT',"
                StrColumn += "BType," : StrInsert += "'LOS',"
                StrColumn += "Metal," : StrInsert += SqlParam(Sqlcmd, MetalCode & "") & ","
                StrColumn += "RefNo,"
                StrInsert += "" & RefNo & ","
                StrColumn += "RecIssNo,"
                StrInsert += "" & Val(TxtRecIssNo.Text) & ","
                StrColumn += "YearControl,"
                StrInsert += SqlParam(Sqlcmd, EntryPoint) & ","
                StrColumn += "EntryPoint,"
                StrInsert += "'MELTING',"
                StrColumn += "Branch,"
                StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn += "upstaff,"
                StrInsert += SqlParam(Sqlcmd, UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text))) & ","
                StrColumn += "updated,"
                StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn += "uptime,"
                StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn += "edi,"
                StrInsert += "'N',"
                StrColumn += "de,"
                StrInsert += "'N',"
                StrColumn += "Projectcode,"
                StrInsert += "4,"
                StrColumn += "RecIss"
                StrInsert += "'I'"
                Sqlcmd.CommandText = "insert into Melting(" & StrColumn & ") values (" & StrInsert & ")"
                Sqlcmd.ExecuteNonQuery()
                Sqlcmd.Parameters.Clear()
            End If
            ' Same shape again, tagged BType OLD and taken from the old weight box.
            If Val(TxtOldWeight.Text) > 0 Then
                StrColumn = "CusCode," : StrInsert = "0,"
                StrColumn += "RDate,"
                StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillDate,"
                StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillNo,"
                If RadioModify.Checked = True Then
                    StrInsert += SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & ","
                Else
                    StrInsert += SqlParam(Sqlcmd, "MT" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & EntryPoint & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) & ","
                End If
                StrColumn += "ProCode," : StrInsert += "0,"
                StrColumn += "Purity," : StrInsert += "100,"
                StrColumn += "Weight,"
                StrInsert += "" & Format(Val(TxtOldWeight.Text), "0.000") & ","
                StrColumn += "NetWeight,"
                StrInsert += "" & Format(Val(TxtOldWeight.Text), "0.000") & ","
                StrColumn += "PureWeight,"
                StrInsert += "" & Format(Val(TxtOldWeight.Text), "0.000") & ","
                StrColumn += "SalesCode," : StrInsert += "0,"
                StrColumn += "STaxCode," : StrInsert += "0,"
                StrColumn += "Tax," : StrInsert += "0,"
                StrColumn += "Flag," : StrInsert += "'MT',"
                StrColumn += "BType," : StrInsert += "'OLD',"
                StrColumn += "Metal," : StrInsert += SqlParam(Sqlcmd, MetalCode & "") & ","
                StrColumn += "RefNo,"
                StrInsert += "" & RefNo & ","
                StrColumn += "RecIssNo,"
                StrInsert += "" & Val(TxtRecIssNo.Text) & ","
                StrColumn += "YearControl,"
                StrInsert += SqlParam(Sqlcmd, EntryPoint) & ","
                StrColumn += "EntryPoint,"
                StrInsert += "'MELTING',"
                StrColumn += "Branch,"
                StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn += "upstaff,"
                StrInsert += SqlParam(Sqlcmd, UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text))) & ","
                StrColumn += "updated,"
                StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn += "uptime,"
                StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn += "edi,"
                StrInsert += "'N',"
                StrColumn += "de,"
                StrInsert += "'N',"
                StrColumn += "Projectcode,"
                StrInsert += "4,"
                StrColumn += "RecIss"
                StrInsert += "'I'"
                Sqlcmd.CommandText = "insert into Melting(" & StrColumn & ") values (" & StrInsert & ")"
                Sqlcmd.ExecuteNonQuery()
                Sqlcmd.Parameters.Clear()
            End If

            ' Melted weight row with BType MT; these four summary rows use RecIss I, while the
            ' grid rows below use R.
            If Val(TxtMelted.Text) > 0 Then
                StrColumn = "CusCode," : StrInsert = "0,"
                StrColumn += "RDate,"
                StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillDate,"
                StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillNo,"
                If RadioModify.Checked = True Then
                    StrInsert += SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & ","
                Else
                    StrInsert += SqlParam(Sqlcmd, "MT" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & EntryPoint & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) & ","
                End If
                StrColumn += "ProCode," : StrInsert += "0,"
                StrColumn += "Purity," : StrInsert += "100,"
                StrColumn += "Weight,"
                StrInsert += "" & Format(Val(TxtMelted.Text), "0.000") & ","
                StrColumn += "NetWeight,"
                StrInsert += "" & Format(Val(TxtMelted.Text), "0.000") & ","
                StrColumn += "PureWeight,"
                StrInsert += "" & Format(Val(TxtMelted.Text), "0.000") & ","
                StrColumn += "SalesCode," : StrInsert += "0,"
                StrColumn += "STaxCode," : StrInsert += "0,"
                StrColumn += "Tax," : StrInsert += "0,"
                StrColumn += "Flag," : StrInsert += "'MT',"
                StrColumn += "BType," : StrInsert += "'MT',"
                StrColumn += "Metal," : StrInsert += SqlParam(Sqlcmd, MetalCode & "") & ","
                StrColumn += "RefNo,"
                StrInsert += "" & RefNo & ","
                StrColumn += "RecIssNo,"
                StrInsert += "" & Val(TxtRecIssNo.Text) & ","
                StrColumn += "YearControl,"
                StrInsert += SqlParam(Sqlcmd, EntryPoint) & ","
                StrColumn += "EntryPoint,"
                StrInsert += "'MELTING',"
                StrColumn += "Branch,"
                StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn += "upstaff,"
                StrInsert += SqlParam(Sqlcmd, UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text))) & ","
                StrColumn += "updated,"
                StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn += "uptime,"
                StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn += "edi,"
                StrInsert += "'N',"
                StrColumn += "de,"
                StrInsert += "'N',"
                StrColumn += "Projectcode,"
                StrInsert += "4,"
                StrColumn += "RecIss"
                StrInsert += "'I'"
                Sqlcmd.CommandText = "insert into Melting(" & StrColumn & ") values (" & StrInsert & ")"
                Sqlcmd.ExecuteNonQuery()
                Sqlcmd.Parameters.Clear()
            End If

            With MsfSeperating
                ' Row 0 is skipped; only lines with Sele set to Y (any case, trimmed) and a
                ' positive weight are written.
                For K = 1 To .Rows.Count - 1

                    If UCase(Trim(.Item(K, "Sele") & "")) = "Y" Then
                        If Val(.Item(K, "Weight") & "") > 0 Then
                            ' Each separating line keeps its own BillNo, RefNo and YearControl and
                            ' is tied to this entry through settdate and the Sett columns, which
                            ' is what the modify path's second Melting pass matches.
                            StrColumn = "CusCode," : StrInsert = "0,"
                            StrColumn += "RDate,"
                            ' Separating rows take the date from their own grid line, passed as a
                            ' parameter, instead of the bill date.
                            StrInsert += SqlParam(Sqlcmd, Format(.Item(K, "RDate"), "dd/MMM/yyyy")) & ","
                            StrColumn += "BillDate,"
                            StrInsert += SqlParam(Sqlcmd, Format(.Item(K, "RDate"), "dd/MMM/yyyy")) & ","
                            StrColumn += "Intlineset,"
                            StrInsert += "" & Val(K) & ","
                            StrColumn += "BillNo,"
                            StrInsert += SqlParam(Sqlcmd, Trim(.Item(K, "BillNo") & "")) & ","
                            StrColumn += "Purity,"
                            ' Purity is read by position (column 5) while the other values use
                            ' named columns; it is written with two decimals.
                            StrInsert += "" & Format(Val(.Item(K, 5)), "0.00") & ","
                            StrColumn += "Weight,"
                            StrInsert += "" & Format(Val(.Item(K, "Weight")), "0.000") & ","
                            StrColumn += "NetWeight,"
                            StrInsert += "" & Format(Val(.Item(K, "Weight")), "0.000") & ","
                            StrColumn += "PureWeight,"
                            StrInsert += "" & Format(Val(.Item(K, "Weight")), "0.000") & ","
                            StrColumn += "Metal,"
                            StrInsert += SqlParam(Sqlcmd, MetalCode & "") & ","
                            StrColumn += "SalesCode," : StrInsert += "0,"
                            StrColumn += "STaxCode," : StrInsert += "0,"
                            StrColumn += "Tax," : StrInsert += "0,"
                            StrColumn += "Flag," : StrInsert += "'MELT',"
                            StrColumn += "BType," : StrInsert += "'SEP',"
                            StrColumn += "RefNo,"
                            StrInsert += "" & Val(.Item(K, "RefNo") & "") & ","
                            StrColumn += "RecIssNo,"
                            ' SeperatNo supplies RecIssNo, so these rows stay under their own
                            ' separating number, not the melting number.
                            StrInsert += "" & Val(.Item(K, "SeperatNo") & "") & ","
                            StrColumn += "YearControl,"
                            StrInsert += SqlParam(Sqlcmd, Trim(.Item(K, "YearControl") & "")) & ","
                            StrColumn += "settdate,"
                            StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                            StrColumn += "SettBillNo,"
                            If RadioModify.Checked = True Then
                                StrInsert += SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & ","
                            Else
                                StrInsert += SqlParam(Sqlcmd, "MT" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & EntryPoint & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) & ","
                            End If
                            StrColumn += "Branch,"
                            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn += "SettRefNo,"
                            StrInsert += "" & RefNo & ","
                            StrColumn += "SettRecIssNo,"
                            StrInsert += "" & Val(TxtRecIssNo.Text) & ","
                            StrColumn += "SettYearControl,"
                            StrInsert += SqlParam(Sqlcmd, EntryPoint) & ","
                            StrColumn += "SettBranch,"
                            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn += "EntryPoint,"
                            StrInsert += "'MELTING',"
                            StrColumn += "upstaff,"
                            StrInsert += SqlParam(Sqlcmd, UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text))) & ","
                            StrColumn += "updated,"
                            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn += "uptime,"
                            StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn += "edi,"
                            StrInsert += "'N',"
                            StrColumn += "de,"
                            StrInsert += "'N',"
                            StrColumn += "Projectcode,"
                            StrInsert += "4,"
                            StrColumn += "RecIss"
                            StrInsert += "'R'"
                            Sqlcmd.CommandText = "insert into Melting(" & StrColumn & ") values (" & StrInsert & ")"
                            Sqlcmd.ExecuteNonQuery()
                            Sqlcmd.Parameters.Clear()
                        End If
                    End If
                Next
            End With

            With MsfBarCode
                ' Each barcode line with a positive column-2 weight produces two inserts on the
                ' same command. Columns by position: 2 weight, 3 less weight, 4 net, 5 purity, 6
                ' pure weight, 7 product code, 8 pieces, 9 sub code, 10 category, 11 metal type,
                ' 12 amount.
                For K = 1 To .Rows.Count - 1
                    If Val(.Item(K, 2) & "") > 0 Then
                        StrColumn = "CusCode," : StrInsert = "0,"
                        StrColumn += "RDate,"
                        ' Barcode rows take the form's bill date, not a per-line date.
                        StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn += "BillDate,"
                        StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn += "Intlineset,"
                        StrInsert += "" & Val(K) & ","
                        StrColumn += "BillNo,"
                        If RadioModify.Checked = True Then
                            StrInsert += SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & ","
                        Else
                            StrInsert += SqlParam(Sqlcmd, "MT" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & EntryPoint & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) & ","
                        End If
                        StrColumn += "Procode,"
                        StrInsert += "" & Val(.Item(K, 7) & "") & ","
                        StrColumn += "SubCode,"
                        ' Format with no pattern turns the cell into a string, and Val then yields
                        ' 0 for an empty or non-numeric cell.
                        StrInsert += "" & Val(Format(.Item(K, 9))) & ","
                        StrColumn += "Purity,"
                        StrInsert += "" & Format(Val(.Item(K, 5)), "0.00") & ","
                        StrColumn += "Weight,"
                        StrInsert += "" & Format(Val(.Item(K, 2)), "0.000") & ","
                        StrColumn += "NetWeight,"
                        StrInsert += "" & Format(Val(.Item(K, 4)), "0.000") & ","
                        StrColumn += "PureWeight,"
                        StrInsert += "" & Format(Val(.Item(K, 6)), "0.000") & ","
                        StrColumn += "LessWeight,"
                        StrInsert += "" & Format(Val(.Item(K, 3)), "0.000") & ","
                        StrColumn += "Metal,"
                        StrInsert += SqlParam(Sqlcmd, MetalCode & "") & ","
                        StrColumn += "Categorycode,"
                        StrInsert += SqlParam(Sqlcmd, Trim(.Item(K, 10) & "")) & ","
                        StrColumn += "MetalType,"
                        StrInsert += SqlParam(Sqlcmd, Trim(.Item(K, 11) & "")) & ","
                        StrColumn += "SalesCode,"
                        StrInsert += "0,"
                        StrColumn += "STaxCode,"
                        StrInsert += "0,"
                        StrColumn += "Tax,"
                        StrInsert += "0,"
                        StrColumn += "Flag,"
                        StrInsert += "'MT',"
                        StrColumn += "BType,"
                        StrInsert += "'OLDS',"
                        StrColumn += "RefNo,"
                        ' Both rows for a line share RefNo and RecIssNo with the summary rows, so
                        ' all of them sit under the same entry.
                        StrInsert += "" & Val(RefNo) & ","
                        StrColumn += "RecIssNo,"
                        StrInsert += "" & Val(TxtRecIssNo.Text) & ","
                        StrColumn += "Amount,"
                        StrInsert += "" & Format(Val(.Item(K, 12)), "0.00") & ","
                        StrColumn += "Pieces,"
                        StrInsert += "" & Val(.Item(K, 8) & "") & ","

                        StrColumn += "YearControl,"
                        'HERE WE Need a same Entrytime to Find out the Reference so separtely Insert
                        StrInsert += SqlParam(Sqlcmd, Trim(EntryPoint)) & ","
                        StrColumn += "settdate,"
                        StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn += "SettBillNo,"
                        If RadioModify.Checked = True Then
                            StrInsert += SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & ","
                        Else
                            StrInsert += SqlParam(Sqlcmd, "MT" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & EntryPoint & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) & ","
                        End If
                        StrColumn += "Branch,"
                        StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn += "SettRefNo,"
                        StrInsert += "" & RefNo & ","
                        StrColumn += "SettRecIssNo,"
                        StrInsert += "" & Val(TxtRecIssNo.Text) & ","
                        StrColumn += "SettYearControl,"
                        StrInsert += SqlParam(Sqlcmd, EntryPoint) & ","
                        StrColumn += "SettBranch,"
                        StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn += "EntryPoint,"
                        StrInsert += "'MELTING',"
                        StrColumn += "upstaff,"
                        StrInsert += SqlParam(Sqlcmd, UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text))) & ","
                        StrColumn += "updated,"
                        StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn += "uptime,"
                        StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn += "edi,"
                        StrInsert += "'N',"
                        StrColumn += "de,"
                        StrInsert += "'N',"
                        StrColumn += "Projectcode,"
                        StrInsert += "4,"
                        StrColumn += "RecIss"
                        StrInsert += "'R'"
                        ' First of the pair: the Melting row with BType OLDS, settled to this
                        ' entry through settdate, SettBillNo, SettRefNo, SettRecIssNo,
                        ' SettYearControl and SettBranch.
                        Sqlcmd.CommandText = "insert into Melting(" & StrColumn & ") values (" & StrInsert & ")"
                        Sqlcmd.ExecuteNonQuery()
                        ' Parameters are cleared between the two inserts, so the DPurchase
                        ' statement's SqlParam names start again at @P0.
                        Sqlcmd.Parameters.Clear()

                        ' Second of the pair: the same line written to DPurchase with TranType MF,
                        ' Flag P and BType MT. It sets no SettBillNo or SettBranch, and on modify
                        ' it is found by its BillNo, RefNo, RecIssNo, YearControl, RDate and
                        ' Branch.
                        StrColumn = "CusCode," : StrInsert = "0,"
                        StrColumn += "RDate,"
                        StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn += "BillDate,"
                        StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn += "BillNo,"
                        If RadioModify.Checked = True Then
                            StrInsert += SqlParam(Sqlcmd, Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")) & ","
                        Else
                            StrInsert += SqlParam(Sqlcmd, "MT" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & EntryPoint & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) & ","
                        End If
                        StrColumn += "Procode,"
                        StrInsert += "" & Val(.Item(K, 7) & "") & ","
                        StrColumn += "SubCode,"
                        StrInsert += "" & Val(Format(.Item(K, 9))) & ","
                        StrColumn += "Purity,"
                        StrInsert += "" & Format(Val(.Item(K, 5)), "0.00") & ","
                        StrColumn += "Weight,"
                        StrInsert += "" & Format(Val(.Item(K, 2)), "0.000") & ","
                        StrColumn += "NetWeight,"
                        StrInsert += "" & Format(Val(.Item(K, 4)), "0.000") & ","
                        StrColumn += "LessWeight,"
                        StrInsert += "" & Format(Val(.Item(K, 3)), "0.000") & ","
                        StrColumn += "PureWeight,"
                        StrInsert += "" & Format(Val(.Item(K, 6)), "0.000") & ","
                        StrColumn += "Amount,"
                        StrInsert += "" & Format(Val(.Item(K, 12)), "0.00") & ","
                        StrColumn += "Pieces,"
                        StrInsert += "" & Val(.Item(K, 8) & "") & ","
                        StrColumn += "TranType,"
                        StrInsert += "'MF',"
                        StrColumn += "Metal,"
                        StrInsert += SqlParam(Sqlcmd, MetalCode & "") & ","
                        StrColumn += "Categorycode,"
                        StrInsert += SqlParam(Sqlcmd, Trim(.Item(K, 10) & "")) & ","
                        StrColumn += "Flag,"
                        StrInsert += "'P',"
                        StrColumn += "MetalType,"
                        StrInsert += SqlParam(Sqlcmd, Trim(.Item(K, 11) & "")) & ","
                        StrColumn += "SalesCode,"
                        StrInsert += "0,"
                        StrColumn += "STaxCode,"
                        StrInsert += "0,"
                        StrColumn += "Tax,"
                        StrInsert += "0,"
                        StrColumn += "BType,"
                        StrInsert += "'MT',"
                        StrColumn += "RefNo,"
                        StrInsert += "" & Val(RefNo) & ","
                        StrColumn += "RecIssNo,"
                        StrInsert += "" & Val(TxtRecIssNo.Text) & ","
                        StrColumn += "YearControl,"
                        StrInsert += SqlParam(Sqlcmd, Trim(EntryPoint)) & ","
                        StrColumn += "settdate,"
                        StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn += "SettRefNo,"
                        StrInsert += "" & Val(RefNo) & ","
                        StrColumn += "SettRecIssNo,"
                        StrInsert += "" & Val(TxtRecIssNo.Text) & ","
                        StrColumn += "SettYearControl,"
                        StrInsert += SqlParam(Sqlcmd, EntryPoint) & ","
                        StrColumn += "Branch,"
                        StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn += "EntryPoint,"
                        StrInsert += "'MELTING',"
                        StrColumn += "upstaff,"
                        StrInsert += SqlParam(Sqlcmd, UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text))) & ","
                        StrColumn += "updated,"
                        StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn += "uptime,"
                        StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn += "edi,"
                        StrInsert += "'N',"
                        StrColumn += "de,"
                        StrInsert += "'N',"
                        StrColumn += "Projectcode,"
                        StrInsert += "4,"
                        StrColumn += "RecIss"
                        StrInsert += "'R'"
                        Sqlcmd.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                        Sqlcmd.ExecuteNonQuery()
                        Sqlcmd.Parameters.Clear()

                    End If
                Next

            End With
' Reached either by an error jump or by falling through after the last insert; a non-empty
' Err.Description selects the failure branch.
ErrHand:        If Trim(Err.Description) <> "" Then
                ' On failure the transaction is rolled back only if it was begun, the connection
                ' is closed and the error text is shown, leaving the form's entries as they were.
                If ErrHandle = 1 Then SqlTran.Rollback()
                If Sqlcon IsNot Nothing Then Sqlcon.Close()
                MsgBox(Err.Description)
                Exit Sub
            Else
                ' Success: commit and close, confirm according to the mode, then run RadioNew's
                ' click handler with SKClick.
                SqlTran.Commit()
                Sqlcon.Close()
                If RadioNew.Checked = True Then
                    MsgBox("Saved")
                Else
                    MsgBox("Modify Success")
                End If
                RadioNew.Focus()
                Call RadioNew_Click(RadioNew, SKClick)
            End If
        End If

    End Sub

    Private Function SqlParam(ByVal Cmd As SqlCommand, ByVal Value As String) As String
        Dim Name As String = "@P" & Cmd.Parameters.Count
        Cmd.Parameters.AddWithValue(Name, Value)
        Return Name
    End Function
End Class
