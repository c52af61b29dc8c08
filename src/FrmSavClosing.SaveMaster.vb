' Creates one savings-account master record for the chosen scheme and customer, using two SQL
' Server connections: MainStr for scheme and customer data, and TranStr for the control and
' SavMaster tables. The method reads the next reference number and the next receipt/issue number,
' then opens a transaction on each connection. It reserves the numbers, skips any savings number
' already present in SavMaster, and inserts the same row into SavMaster and its BACKDB copy. Both
' transactions are committed together at label 5 only when no error occurred; the handler at PART
' rolls both back.
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub SaveMaster()
        Dim RecIssNo As Long
        Dim RegRs, SchemeRs As SqlDataReader
        Dim mconn As SqlClient.SqlConnection
        Dim tra As SqlClient.SqlTransaction
        Dim cmd, cmd1 As SqlClient.SqlCommand
        Dim RefNo As Double
        Dim tsStr As String
        Dim SepSchemeSave As Boolean
        Dim tconn As New SqlConnection
        Dim ttra As SqlClient.SqlTransaction
title:
uptoid:

        ' cond is set to 1 only after both transactions exist, so the PART handler knows whether
        ' there is anything to roll back.
        cond = 0

        ' Every failure after this line jumps to PART, where the user chooses to retry or abandon.
        On Error GoTo PART
        mconn = New SqlConnection(MainStr)
        tconn = New SqlConnection(TranStr)
        mconn.Open()
        tconn.Open()
        ' These defaults apply when BControl or Scheme has no row or holds a null, so numbering
        ' starts at 1.
        RecIssNo = 1
        RefNo = 1
        tsStr = ""
        ' The next RefNo is the stored value plus one, read before any transaction starts and
        ' written back inside it.
        RegRs = SKDATA("Select * from BControl", Trancon)
        If RegRs.Read = True Then
            If RegRs.Item("RefNo") Is DBNull.Value = False Then
                RefNo = RegRs.Item("RefNo") + 1
            End If
            ' A null YearControl becomes an empty string, so the later insert writes '' rather
            ' than failing.
            tsStr = IIf(RegRs.Item("YearControl") & "" = "", "", RegRs.Item("YearControl"))
        End If
        If RegRs.IsClosed = False Then RegRs.Close()
        SepSchemeSave = False
        ' The scheme code is the numeric part after the backtick in the combo text. For example,
        ' "Gold Plan`12" gives InStr 10, Mid from 11, "12", and Val gives 12. With no backtick,
        ' InStr is 0 and Val reads the whole text.
        RegRs = SKDATA("Select * from Scheme where isnull(SeperateNo,'')='Y' and schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)), Maincon)
        If RegRs.Read = True Then SepSchemeSave = True
        ' A scheme flagged SeperateNo='Y' numbers on its own; all other schemes share a single
        ' series, which is the max CurrentNo across them.
        If SepSchemeSave = True Then
            RegRs = SKDATA("Select max(CurrentNo) CurrentNo from Scheme where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)), Maincon)
        Else
            RegRs = SKDATA("Select max(CurrentNo) CurrentNo from Scheme where isnull(SeperateNo,'')<>'Y' ", Maincon)
        End If
        ' RecIssNo becomes one more than the highest CurrentNo in the chosen series; a null max
        ' (no rows) leaves it at 1.
        If RegRs.Read = True Then
            If RegRs.Item("CurrentNo") Is DBNull.Value = False Then
                RecIssNo = RegRs.Item("CurrentNo") + 1
            End If
        End If

        ' The scheme's WeightCash and Metal are copied into the record, and Metal also decides
        ' which rate box supplies Rate.
        RegRs = SKDATA("Select * from Scheme where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)), Maincon)
        cSchemeWC = ""
        cSchemeMetal = ""
        If RegRs.Read = True Then
            If RegRs.Item("WeightCash") Is DBNull.Value = False Then
                cSchemeWC = RegRs.Item("WeightCash")
            End If
            If RegRs.Item("Metal") Is DBNull.Value = False Then
                cSchemeMetal = RegRs.Item("Metal")
            End If
        End If
        If RegRs.IsClosed = False Then RegRs.Close()


        ' These empty queries only give cmd and cmd1 a command bound to each connection, so the
        ' transactions can be attached and the text changed afterwards.
        cmd = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", mconn)
        RegRs = cmd.ExecuteReader
        If RegRs.IsClosed = False Then RegRs.Close()

        cmd1 = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", tconn)
        SchemeRs = cmd1.ExecuteReader
        If SchemeRs.IsClosed = False Then SchemeRs.Close()

        ' The transactions are begun tran first, and later committed in the same order.
        tra = mconn.BeginTransaction
        ttra = tconn.BeginTransaction
        cond = 1
        cmd.Transaction = tra
        cmd1.Transaction = ttra
        ' The new RefNo is written through the tran connection's transaction, so a rollback undoes
        ' it.
        cmd1.CommandText = "Update Bcontrol set RefNo=" & RefNo
        cmd1.ExecuteNonQuery()


        ' The number is reserved in Scheme inside the main transaction before the duplicate check
        ' below may raise it.
        If SepSchemeSave = True Then
            cmd.CommandText = "update scheme set currentNo=" & Val(RecIssNo) & " where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1))
        Else
            cmd.CommandText = "update scheme set currentNo=" & Val(RecIssNo) & " where isnull(SeperateNo,'')<>'Y' "
        End If
        cmd.ExecuteNonQuery()
        'Customer
        cmd.CommandText = "update customer set Savings='Y' where cuscode=" & Val(tcuscode)
        cmd.ExecuteNonQuery()
        CbocSavNo = Val(RecIssNo) & "/" & cSchemeYear & "-" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))

jump:
        ' The savings number is receipt/year-branch. If "41/<year>-3" already exists in SavMaster,
        ' RecIssNo becomes 42 and the loop tries again until an unused number is found.
        CbocSavNo = Val(RecIssNo) & "/" & cSchemeYear & "-" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
        RegRs = SKDATA("select * from " & TRANDB & ".dbo.SavMaster with (nolock) where SavNo='" & Trim(CbocSavNo) & "'", BackCon)
        If RegRs.Read = True Then
            RecIssNo = RecIssNo + 1
            RegRs.Close()
            GoTo jump
        End If
        RegRs.Close()


        ' Scheme.CurrentNo is rewritten with the number actually used after the duplicate loop.
        If SepSchemeSave = True Then
            cmd.CommandText = "update scheme set currentNo=" & Val(RecIssNo) & " where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1))
        Else
            cmd.CommandText = "update scheme set currentNo=" & Val(RecIssNo) & " where isnull(SeperateNo,'')<>'Y' "
        End If
        cmd.ExecuteNonQuery()
        ' StrColumn and StrInsert grow in step, so each column name must be appended together with
        ' its value in the same position.
        StrColumn = "SavNo,"
        StrInsert = "'" & UCase(Trim(CbocSavNo)) & "',"

        StrColumn = StrColumn + "JDate,"
        StrInsert = StrInsert + "'" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "',"
        If MaturityDateValid = True Then
            StrColumn = StrColumn + "MaturityDate,"
            StrInsert = StrInsert + "'" & Format(DtpMaturity.Value, "dd/MMM/yyyy") & "',"
        End If
        StrColumn = StrColumn + "RestrictInterest,"
        If RestrictInterest = True Then
            StrInsert = StrInsert + "'Y',"
        Else
            StrInsert = StrInsert + "'N',"
        End If
        StrColumn = StrColumn + "Amount,"

        ' The addition happens before the concatenation, so amounts 1000 and 50 are written as
        ' 1050.
        StrInsert = StrInsert & Val(TxtcAmount.Text) + Val(TxtDiff.Text) & ","
        StrColumn = StrColumn + "RestrictAmount,"
        If ChkRestrict.Checked = False Then
            StrInsert = StrInsert + "'N',"
        Else
            StrInsert = StrInsert + "'Y',"
        End If
        StrColumn = StrColumn + "Schemecode,"
        StrInsert = StrInsert & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)) & ","
        StrColumn = StrColumn + "Projectcode,"
        StrInsert = StrInsert + "1,"
        StrColumn = StrColumn + "Interest,"
        StrInsert = StrInsert + Format(Val(TxtcInterestPer.Text), "0.00") + ","
        StrColumn = StrColumn + "InterestAmount,"
        StrInsert = StrInsert + Format(Val(TxtcIntAmount.Text), "0.00") + ","
        StrColumn = StrColumn + "Months,"
        StrInsert = StrInsert + Format(Val(TxtcMonths.Text), "0.00") + ","
        StrColumn = StrColumn + "upstaff,"
        StrInsert = StrInsert & Val(lblUserCode.Text) & ","
        StrColumn = StrColumn + "updated,"
        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
        StrColumn = StrColumn + "uptime,"
        StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
        StrColumn = StrColumn + "edi,"
        StrInsert = StrInsert + "'" & "N" & "',"
        StrColumn = StrColumn + "de,"
        StrInsert = StrInsert + "'" & "N" & "',"
        StrColumn = StrColumn + "Closed,"
        StrInsert = StrInsert + "'" & "N" & "',"
        StrColumn = StrColumn + "FixedScheme,"
        StrInsert = StrInsert + "'" & FixedScheme & "',"

        StrColumn = StrColumn + "HouseCollection,"
        StrInsert = StrInsert + "@HouseCollection,"
        ' Both parameters are attached to cmd1, the command that runs the two inserts, so the same
        ' values serve both statements.
        cmd1.Parameters.AddWithValue("@HouseCollection", Mid(Trim(cbohome.Text), 1, 1))
        StrColumn = StrColumn + "Remainder,"
        StrInsert = StrInsert + "'" & "Y" & "',"
        StrColumn = StrColumn + "CollectionType,"
        StrInsert = StrInsert + "'" & "M" & "',"
        StrColumn = StrColumn + "YearControl,"
        StrInsert = StrInsert + "'" & Trim(tsStr) & "',"
        StrColumn = StrColumn + "WeightCash,"
        StrInsert = StrInsert + "'" & Trim(cSchemeWC) & "',"
        StrColumn = StrColumn + "Metal,"
        StrInsert = StrInsert + "'" & Trim(cSchemeMetal) & "',"
        StrColumn = StrColumn + "RefNo,"
        StrInsert = StrInsert & Val(RefNo) & ","
        StrColumn = StrColumn + "RecIssNo,"
        StrInsert = StrInsert & Val(RecIssNo) & ","
        StrColumn = StrColumn + "SavNos,"
        StrInsert = StrInsert & Val(RecIssNo) & ","
        StrColumn = StrColumn + "SavNoPre,"
        StrInsert = StrInsert + "@SavNoPre,"
        cmd1.Parameters.AddWithValue("@SavNoPre", Trim(CboSavNo.Text))

        StrColumn = StrColumn + "Node_Id,"
        StrInsert = StrInsert + "'" & Trim(Node_ID) & "',"
        StrColumn = StrColumn + "Release,"
        StrInsert = StrInsert + "'" & Trim(TimeCaption) & "',"
        StrColumn = StrColumn + "Branch,"

        ' For the company codes listed here, Branch is fixed at 2; for the second list it is 5;
        ' for any other company it is the number after the backtick in CboBranch.
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or _
        UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or _
        UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or _
        UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" _
               Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Then

            StrInsert = StrInsert + "2,"
        ElseIf UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or _
         UCase(Trim(compcode)) = "SRR17" Then

            StrInsert = StrInsert + "5,"
        Else
            StrInsert = StrInsert & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & ","
        End If

        StrColumn = StrColumn + "IntroducerCode,"
        StrInsert = StrInsert + "0,"

        StrColumn = StrColumn + "FromColDate,"
        StrInsert = StrInsert + "01,"
        StrColumn = StrColumn + "Rate,"


        ' Metal "G" takes the rate from TxtGRate; any other metal, including an empty one, takes
        ' TxtSRate.
        If UCase(Trim(cSchemeMetal)) = "G" Then
            StrInsert = StrInsert + Format(Val(TxtGRate.Text), "0.00") + ","
        Else
            StrInsert = StrInsert + Format(Val(TxtSRate.Text), "0.00") + ","
        End If
        StrColumn = StrColumn + "ToColDate,"
        StrInsert = StrInsert + "31,"
        'GiftValue
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or _
                 UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or _
                 UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or _
                 UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" _
                        Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" _
                        Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" _
                        Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" _
                        Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" _
                        Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" _
                        Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" _
                        Or UCase(Trim(compcode)) = "SRRAT" Then

            ' For the listed company codes only, GiftValue is half the entered amount without the
            ' difference, formatted with no decimals; for example, 1000 gives 500.
            StrColumn = StrColumn + "GiftValue,"
            StrInsert = StrInsert & Format(Val(TxtcAmount.Text) / 2, "0") & ","
        End If
        'GiftValue

        StrColumn = StrColumn + "pictpath,"
        ' The picture path is the numeric customer code with ".jpg", for example 57.jpg.
        StrInsert = StrInsert & "'" & Val(tcuscode) & ".jpg',"
        StrColumn = StrColumn + "Cuscode"
        StrInsert = StrInsert & Val(tcuscode)

        ' The same column and value text and parameters go to SavMaster and to BACKDB's SavMaster
        ' inside the tran transaction, so both rows commit or roll back together.
        cmd1.CommandText = "insert into SavMaster(" + StrColumn + ") values (" + StrInsert & ")"
        cmd1.ExecuteNonQuery()
        cmd1.CommandText = "insert into " & BACKDB & ".Dbo.SavMaster(" + StrColumn + ") values (" + StrInsert & ")"
        cmd1.ExecuteNonQuery()
PART:

        ' On the normal path Err.Description is empty, and control falls through to the commit at
        ' label 5.
        If Trim(Err.Description) = "" Then
            GoTo 5
        Else
            ' Either answer rolls back both transactions only if they were begun, and closes both
            ' connections.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If cond = 1 Then
                    ttra.Rollback()
                    tra.Rollback()

                End If
                If mconn IsNot Nothing Then mconn.Close()
                tconn.Close()
                Err.Description = ""
                ' Yes restarts at uptoid, repeating the whole save, including the number lookups,
                ' with cond reset to 0.
                Resume uptoid
            Else
                If cond = 1 Then
                    ttra.Rollback()
                    tra.Rollback()
                End If
                If mconn IsNot Nothing Then mconn.Close()
                tconn.Close()
                Err.Description = ""
                Exit Sub
            End If
        End If
5:
        ' The commit is reached only through the GoTo 5 on the error-free path.
        ttra.Commit()
        tra.Commit()
        mconn.Close()
        tconn.Close()

        ' ClosingMem signals the rest of the form that a savings record was created, and the
        ' message shows the final number chosen by the duplicate loop.
        ClosingMem = True
        MsgBox("SavingsNo : " & Trim(CbocSavNo), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "J.Doe")

    End Sub

End Class
