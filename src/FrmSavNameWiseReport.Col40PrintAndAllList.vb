' Builds the 40-column savings name report and the address view from the savings rows already
' loaded into LstAll. Col40Print walks those rows, looks up each account's customer in the
' Customer table and writes name, address and balance lines to SKSavName.txt. It then hands that
' file to a batch file that copies it to the printer. Selecting a row while ChkAddress is ticked
' runs the same customer lookup and shows the address in cusflx. The key handlers move focus
' between the date pickers, the scheme box and the OK button.
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    Private Sub CmdOk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmdOk.KeyDown
        ' Enter on the OK button runs the click handler directly, passing the key event arguments
        ' as its event arguments.
        If e.KeyCode = Keys.Enter Then CmdOk_Click(CmdOk, e)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank between-dates box skips the scheme box and jumps straight to OK.
            If Trim(TxtBetweenDates.Text) = "" Then
                CmdOk.Focus()
            Else
                CboScheme.Focus()
            End If
        End If
    End Sub
    Private Sub Col40Print()
        Dim I As Integer = 0, PrnLine(20) As String
        ' These counters are zeroed here and again after the loop, so no totals are left over when
        ' the print finishes.
        camt = 0
        CWt = 0
        CTotAmt = 0
        CTotWt = 0
        DAmt = 0
        DWt = 0
        DTotAmt = 0
        DTotWt = 0
        ' File number 1 is fixed, and Output mode overwrites the previous report each run.
        FileOpen(1, SKCurDir & "\SKSavName.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        With LstAll
            ' The loop stops at Count - 3, so the last two list rows are never printed. For
            ' example, with 10 rows only indexes 0 to 7 print, and with fewer than 3 rows nothing
            ' prints.
            For I = 0 To .Items.Count - 3
                PrintLine(1, "")
                ' Chr(15) and Chr(18) switch the printer into and out of condensed print around
                ' the labels. LSet pads or cuts the account number to 11 characters, and RSet
                ' right-aligns the date in 12.
                PrnLine(0) = Chr(15) & "SavNo  : " & Chr(18) & LSet(.Items(I).SubItems(1).Text, 11)
                PrnLine(0) = PrnLine(0) & Chr(15) & " Date : " & Chr(18) & RSet(.Items(I).SubItems(9).Text, 12)
                PrintLine(1, PrnLine(0))
                PrnLine(0) = "Name   : " & LSet(.Items(I).SubItems(2).Text, 31)
                PrintLine(1, Chr(15) & PrnLine(0))
                Dim str As String = ""
                Dim SSSS As SqlDataReader = Nothing
                ' Single quotes in the account number are doubled before being put into the SQL.
                ' The subquery takes the first SavMaster row for this account whose de flag is not
                ' 'Y'.
                SSSS = SKDATA("select * from Customer where cuscode=(select top 1 Cuscode from " & TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(.Items(I).SubItems(1).Text), "'", "''") & "' and isnull(de,'')<>'Y' )", MainCon)
                R = 0
                ' Only the first matching customer row is used. When none matches, the block
                ' prints just name and total, with no address lines.
                If SSSS.Read Then
                    ' A NULL or empty column becomes "", and blank lines are not printed, so the
                    ' address closes up around missing fields.
                    str = IIf(SSSS("sof") & "" = "", "", SSSS("sof"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                    str = ""
                    str = IIf(SSSS("cof") & "" = "", "", SSSS("cof"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                    str = ""
                    str = IIf(SSSS("doorno") & "" = "", "", SSSS("doorno"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                    str = ""
                    str = IIf(SSSS("add1") & "" = "", "", SSSS("add1"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                    str = ""
                    str = IIf(SSSS("add2") & "" = "", "", SSSS("add2"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                    str = ""
                    str = IIf(SSSS("add3") & "" = "", "", SSSS("add3"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                    str = ""
                    str = IIf(SSSS("area") & "" = "", "", SSSS("area"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                    str = ""
                    ' City and pincode share one line, three spaces apart. Trim removes the gap
                    ' when either is missing, and the line is dropped when both are.
                    str = IIf(SSSS("city") & "" = "", "", SSSS("city")) & "   " & IIf(SSSS("pincode") & "" = "", "", SSSS("pincode"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                    str = ""
                    str = IIf(SSSS("phone") & "" = "", "", SSSS("phone"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                    str = ""
                    str = IIf(SSSS("cell") & "" = "", "", SSSS("cell"))
                    If Trim(str) <> "" Then
                        PrintLine(1, Trim(str))
                    End If
                End If
                SSSS.Close()
                ' A nonzero weight in column 6 is printed with a Gm suffix. Otherwise column 4 is
                ' printed as is; for example, weight "0" and amount "1500" gives a line ending in
                ' "1500".
                If Val(Trim(.Items(I).SubItems(6).Text)) <> 0 Then
                    PrnLine(0) = "Total As On Date[" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "] " & Trim(.Items(I).SubItems(6).Text) & " Gm"
                Else
                    PrnLine(0) = "Total As On Date[" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "] " & Trim(.Items(I).SubItems(4).Text)
                End If
                PrintLine(1, PrnLine(0))
                ' The 40 dashes match the 40-column page width and separate one account from the
                ' next.
                PrintLine(1, "----------------------------------------")
                PrintLine(1, "")
            Next
            camt = 0
            CWt = 0
            DAmt = 0
            DWt = 0
            CTotAmt = 0
            CTotWt = 0
            DTotAmt = 0
            DTotWt = 0
            ' The text file must be closed before the batch file types it to the printer.
            FileClose(1)
            ' The batch file is written only when it does not already exist, so any existing
            ' SKSavName.Bat is reused unchanged.
            If Dir(SKCurDir & "\SKSavName.Bat") = "" Then
                FileOpen(1, SKCurDir & "\SKSavName.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SKCurDir & "\SKSavName.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell starts the batch file without waiting for it to finish.
            Shell("""" & SKCurDir & "\SKSavName.Bat""")
        End With
    End Sub
    Private Sub LstAll_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles LstAll.ItemSelectionChanged
        ' The handler does nothing unless the address box is ticked. When it is, it runs for both
        ' selecting and deselecting a row.
        If ChkAddress.Checked = False Then Exit Sub
        Dim Str As String = ""
        ' The customer list is placed over the form's top-left area and cleared before each
        ' lookup.
        With cusflx
            .Visible = True
            .Width = 545
            .Height = 165
            .Top = 3
            .Left = 4
            .Clear()
            ' This is the same customer lookup that the print uses, but the account number is
            ' passed as a parameter.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode from " & TRANDB & ".Dbo.SavMaster S where SavNo=@SavNo and isnull(de,'')<>'Y' )", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@SavNo", Trim(LstAll.Items(e.ItemIndex).SubItems(1).Text))
            ' A State of 0 means Closed, so any open connection is closed first and then reopened
            ' fresh.
            If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            R = 0
            While MainForm.RSS.Read
                ' Each row read clears the list again, so only the last customer read is left on
                ' screen. The column header shows the customer name.
                .Clear()
                .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                Str = ""
                Str = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = ""
                Str = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                ' R counts the customer rows read for the selected account.
                R = R + 1
            End While
        End With
    End Sub
End Class
