' Saves the market-rate grid as one new rate group and handles deleting rows from that grid. Save
' looks up the branch code for the selected branch name and takes the next RateGroup number. It
' then inserts one MarketRate row for each visible grid row whose stock type is nonzero, all in
' one transaction. Rows whose stock type matches the configured gold or silver saving code also
' get a Bullion row. Delete removes unsaved rows and hides saved ones, so Save skips them, then
' renumbers the serial column.
Imports System.Data.SqlClient
Partial Public Class FrmMarketRate
    Inherits System.Windows.Forms.Form

    Private Sub Save()
        Dim Cn, i, j As Integer

        Dim Trn As Integer = 0
        Dim trn1 As Integer = 0
        Dim GoldVal As Double
        GoldVal = 0.0
        Dim SilverVal As Double = 0.0
        ' The two purities are written to Bullion, and the two codes are compared with column 8 of
        ' each row to decide whether a row is gold or silver.
        GoldVal = Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE"))
        SilverVal = Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE"))
        Trn = Val(conset.SKPARAMCONTROL("SAVINGGOLDRATECODE", "PARAMDOUBLE"))
        trn1 = Val(conset.SKPARAMCONTROL("SAVINGSILVERRATECODE", "PARAMDOUBLE"))

        Dim Dr As SqlClient.SqlDataReader
        ' Quotes in the branch name are doubled before it is put into the SQL text; if no branch
        ' matches, Cn stays 0 and the check below stops the save.
        Dr = conset.SKDATA("select * from .dbo." & "Branch with (nolock) where Branch='" & Trim(CboBranch.Text).Replace("'", "''") & "'", MainCon)
        If Dr.Read = True Then
            Cn = Val(Dr("BranchCode") & "")
        End If
        If Val(Cn) <= 0 Then
            MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical, "LANVALIO Warning")
            Exit Sub
        End If
        i = 0
        j = 0
        ' From here on, any runtime error jumps to the err label, which shows the message and
        ' rolls back.
        On Error GoTo err
        Dim u As Integer = 0
        Dim Con As New SqlClient.SqlConnection(MainStr)
        Con.Open()

        ' The reader from this placeholder query is closed at once; the command itself is kept and
        ' reused for every insert, with its text replaced each time.
        Dim CmdSerial As New SqlClient.SqlCommand("Select * from sysobjects", Con)
        Dr = CmdSerial.ExecuteReader
        If Dr.IsClosed = False Then
            Dr.Close()
        End If

        ' The new group is one more than the current maximum: a maximum of 41 gives u = 42, and an
        ' empty table gives a blank value, so Val returns 0 and u = 1. This number is read before
        ' the transaction starts.
        Dr = conset.SKDATA("Select max(RateGroup) Code  from MarketRate", Con)

        If Dr.Read Then
            u = Val(Dr("Code") & "") + 1
        End If
        If Dr.IsClosed = False Then
            Dr.Close()
        End If
        Dim Trans As SqlClient.SqlTransaction
        ' Both inserts for every row run on this transaction, so the whole rate group is either
        ' committed or rolled back together.
        Trans = Con.BeginTransaction
        CmdSerial.Transaction = Trans

        With Msf
            For i = 1 To .Rows.Count - 1
                ' Row 0 is the header. Rows with a blank or zero stock type are skipped, and so
                ' are rows hidden by delete.
                If Val(Trim(.Item(i, 8) & "")) <> 0 AndAlso .Rows(i).Visible Then
                    StrColumn = "Branch,"
                    StrInsert = "" & Cn & ","
                    StrColumn = StrColumn & "RateGroup,"
                    StrInsert = StrInsert & "" & u & ","
                    StrColumn = StrColumn & "IDate,"
                    StrInsert = StrInsert & "'" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Metal_Code,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(i, 9) & "")) & ","
                    StrColumn = StrColumn & "StockTypeCode,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(i, 8) & "")) & ","
                    StrColumn = StrColumn & "SRate,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(i, 3) & "")) & ","
                    StrColumn = StrColumn & "ERatePer,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(i, 4) & "")) & ","

                    StrColumn = StrColumn & "ERate,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(i, 5) & "")) & ","


                    StrColumn = StrColumn & "CRatePer,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(i, 6) & "")) & ","

                    StrColumn = StrColumn & "CRate,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(i, 7) & "")) & ","
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "'" & Trim(frmSKSUNMAIN.lblusercode.Text).Replace("'", "''") & "',"

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "uptime"
                    ' Hour, minute and second are not zero-padded, so 9:05:07 is stored as 9:5:7.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

                    CmdSerial.CommandText = "insert into MarketRate (" & StrColumn & ") values (" & StrInsert & ")"
                    CmdSerial.ExecuteNonQuery()
                    ' A Bullion row is written only for the gold or silver saving code; the inner
                    ' check stops a zero code from matching a zero stock type.
                    If Val(Trn) = Val(Trim(.Item(i, 8) & "")) Or Val(trn1) = Val(Trim(.Item(i, 8) & "")) Then
                        If Val(Trim(.Item(i, 8) & "")) <> 0 Then
                            StrColumn = "IDate,"
                            StrInsert = "'" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "',"

                            StrColumn = StrColumn & "Metal,"
                            StrInsert = StrInsert & "'" & UCase(Trim(.Item(i, 11) & "").Replace("'", "''")) & "',"
                            StrColumn = StrColumn & "Purity,"
                            ' If both configured codes are equal, the gold purity is used.
                            If Val(Trn) = Val(Trim(.Item(i, 8) & "")) Then
                                StrInsert = StrInsert & "" & Format(Val(GoldVal), "0.00") & ","
                            Else
                                StrInsert = StrInsert & "" & Format(Val(SilverVal), "0.00") & ","
                            End If

                            StrColumn = StrColumn & "GR,"
                            StrInsert = StrInsert & "" & Format(Val(Trim(.Item(i, 3) & "")), "0.00") & ","

                            StrColumn = StrColumn & "RateGroup,"
                            StrInsert = StrInsert & "" & u & ","

                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "upstaff"
                            StrInsert = StrInsert & "'" & Trim(frmSKSUNMAIN.lblusercode.Text).Replace("'", "''") & "'"

                            CmdSerial.CommandText = "insert into Bullion(" & StrColumn & ") values (" & StrInsert & ")"
                            CmdSerial.ExecuteNonQuery()
                        End If
                    End If
                End If
            Next
        End With

' Execution reaches this point after an error and also when the loop ends normally; an empty error
' description means no error occurred, so the transaction is committed. Trans is Nothing if the
' error happened before the transaction began.
err:
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning")
            If Trans IsNot Nothing Then Trans.Rollback()
        Else
            Trans.Commit()
            Saved = True
        End If
        If Con IsNot Nothing Then Con.Close()
    End Sub


    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer = 0
        Dim j As Integer = 0

        ' A Code of 0 means the row was never saved, so it can be removed; saved rows are only
        ' hidden, which keeps their data in the grid.
        If Val(Msf.Item(Msf.Row, "Code") & "") = 0 Then
            Msf.Rows.Remove(Msf.Row)
        Else
            Msf.Rows(Msf.Row).Visible = False
        End If

        ' Visible rows are renumbered 1, 2, 3 in column 0, so the gaps left by hidden rows close
        ' up.
        For i = 1 To Msf.Rows.Count - 1
            If Msf.Rows(i).Visible Then
                j = j + 1
                Msf.Item(i, 0) = j
                Msf.Col = 1
                Msf.Focus()
            End If
        Next
        cmdSave.Enabled = True
    End Sub

End Class
