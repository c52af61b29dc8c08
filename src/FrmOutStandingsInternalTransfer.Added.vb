' Adds to the outstanding internal transfer form its grid totals, the keyboard path through the
' entry and view fields, a licence-date timer and a receipt print. Most view fields rerun
' CmdView_Click when Enter moves on, so the list refreshes field by field. Pressing D on a view
' row writes that row's keys into SupSalPrint.txt, one per line after a colon. SalesPrint reads
' those five lines back by position, queries the customer, Collection and Outstanding rows they
' name, and writes SupSales.txt, which a batch file types to the printer. Both print paths use
' file number 1, so each closes it before the other can open it.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ' Controls the layout creates, declared as the outstanding transfer declares them.
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets the Handles clauses in this class attach to these controls.
    ''' TxtSearchBillNo_KeyDown copies the typed bill number into TxtSearchBillNoTo.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CusflxE As System.Windows.Forms.ListView
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSearchBillNoTo As System.Windows.Forms.TextBox
    Public WithEvents TxtCusCodeE As System.Windows.Forms.TextBox
    Public WithEvents TxtPanNoE As System.Windows.Forms.TextBox
    Friend WithEvents Label1, Label2, Label3, Label4, Label6, Label7, Label8, Label9, Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11, Label12, Label13, Label14, Label15, Label20, Label24, Label25, Label26 As System.Windows.Forms.Label

    ' The save's insert text, the print's counters and the party list's count.
    Dim StrColumn As String, StrInsert As String
    Dim StrProjectCode As Double, StrAgainstCode As Double
    Dim TRANS As SqlTransaction
    Dim selectrow As Integer, II As Integer
    Dim cmdstr As String
    Dim TransferCompCode As String = ""
    Dim RecTotal As Double

    ''' <summary>The transfer amount: the sum of column 6 over the grid's rows.</summary>
    Private Sub calc2()
        Dim i As Integer = 0
        ' The box is reset first so a repeated call does not add onto the earlier total; its own
        ' text then serves as the running sum, read back with Val on each pass.
        TxtAmount.Text = (0)
        ' Row 0 is skipped, so the loop starts at 1, and a grid with only that row leaves the
        ' amount at 0. Val reads a blank or non-numeric cell as 0, so cells of 100, blank and
        ' 250.50 give 350.5.
        For i = 1 To Msf.Rows.Count - 1
            TxtAmount.Text = Val(TxtAmount.Text) + Val(Msf.Item(i, 6))
        Next i
    End Sub

    ''' <summary>The same total as calc2, kept in RecTotal so the amount box is left alone.</summary>
    Private Sub calc1()
        Dim i As Integer = 0
        RecTotal = 0
        ' RecTotal is zeroed first for the same reason as in calc2, so no total carries over from
        ' an earlier call.
        For i = 1 To Msf.Rows.Count - 1
            RecTotal = RecTotal + Val(Msf.Item(i, 6))
        Next i
    End Sub

    ''' <summary>Enter goes on to the branch; F1 lists this node's counters first, then the others.</summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim str As String = ""
            ' Counters of this node get Sno 0 and the rest get Sno 1, so ordering by Sno lists the
            ' local counters first. Rows with Active 'N' are left out, while a null Active still
            ' counts as active.
            str = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID"
            str = str & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>@Node_ID  Order By Sno"
            CboCashCounter = SKFillCombo(CboCashCounter, str, MainCon, "", "@Node_ID", Trim(Node_ID))
            ' With no counters found the handler stops after the message, because Items(0) below
            ' needs at least one entry.
            If CboCashCounter.Items.Count = 0 Then MsgBox("CASH COUNTER INVALID") : Exit Sub
            ' The first entry is preselected, and it belongs to this node whenever such a counter
            ' exists.
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
    End Sub

    ' The receipt print of the outstanding transfer (FrmOutStandingsTransfer), which reads the
    ' same SupSalPrint.txt that this screen writes.
    Private Sub SalesPrint()

        ' B adds up the signed line amounts that are printed, CCb holds the discount total, CB
        ' holds the customer code and BK holds the fixed-width columns of each printed row.
        Dim B As Double, BL As Double, CCb As Double, BK() As String, Remark As String, PayMode As String
        Dim Bal As Double, YearCtrl As String
        Dim C2 As String = ""
        Dim CB As Double = 0
        Dim CusName As String, AccDate As Date, Refno As Double, BI As Double, RecIss1 As Integer
        Dim CD As Date
        BK = New String(10) {}
        Bal = 0 : Remark = "" : YearCtrl = ""
        Dim Rs As SqlDataReader
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        RecIss1 = 0
        While Not EOF(1)
            RecIss1 = RecIss1 + 1
            ap = LineInput(1)
            If RecIss1 = 1 Then
                ' For example, "RefNo" followed by seven spaces puts the colon at character 13, so
                ' Mid from 14 of "RefNo       :125" gives "125", which becomes the Double 125. A
                ' line with no colon makes InStr return 0, so the whole line is taken.
                Refno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 2 Then
                BI = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 3 Then
                Remark = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 4 Then
                YearCtrl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 5 Then
                CD = Mid(ap, InStr(1, ap, ":") + 1)
                ' AccDate is CD passed through dd/MMM/yyyy text and back. It is the date every
                ' query below matches against rdate.
                AccDate = CD.ToString("dd/MMM/yyyy")
            End If
        End While
        ' The input is closed here because file number 1 is reused next for SupSales.txt.
        FileClose({1})

        Try
        ' The Finally closes file 1 even when a query or a print line throws.
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        C2 = Trim(COM)
        ' The name is centred by padding 18 minus half its length. For example, a 10-character
        ' name gets 13 spaces. A name over 37 characters gets no padding.
        PrintLine(1, Space(Math.Max(0, CInt(Format((18 - (Len(Trim(C2)) / 2)), "0")))) & Chr(27) & "!" & " " & Trim(C2) & Chr(27) & "!" & Chr(2))
        ' Each address part gets its trailing separator only when it is not blank, so a missing
        ' add1 leaves no stray comma. LSet pads or cuts the text to 26 characters, so the
        ' right-hand column always starts at the same place.
        C2 = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        BK(0) = Microsoft.VisualBasic.LSet(C2, 26)
        ' For the company codes listed here the top line carries the fixed number text on the
        ' right. For any other code that column is blank padding of the same width.
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            BK(1) = Microsoft.VisualBasic.LSet("Tin No: 33000000000", 20)
        Else
            BK(1) = Microsoft.VisualBasic.LSet("", 20)
        End If
        ' The control characters go ahead of the text to the printer. BK(0), one space and BK(1)
        ' make a 47-character line (26 + 1 + 20).
        PrintLine(1, Chr(27) & Chr(14) & BK(0) & Space(1) & BK(1))
        C2 = IIf(Trim(area) = "", "", area & ", ") & city
        BK(0) = Microsoft.VisualBasic.LSet(C2, 26)
        BK(1) = Microsoft.VisualBasic.LSet("Date  : " & Format((AccDate), "dd/MMM/yyyy"), 20)
        PrintLine(1, BK(0) & Space(1) & BK(1))
        ' For the codes listed here the phone is left out and its 26 columns are blank; every
        ' other code prints the company phone.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Then
            BK(0) = Microsoft.VisualBasic.LSet("", 26)
        Else
            BK(0) = Microsoft.VisualBasic.LSet("PHONE: " & phone, 26)
        End If
        BK(1) = Microsoft.VisualBasic.LSet("Billno: " & Trim(BI), 20)
        PrintLine(1, BK(0) & Space(1) & BK(1))
        ' The customer is the one on the first Outstanding row of this receipt, matched by RefNo,
        ' RecIssNo, year control and date, with rows whose de is 'Y' skipped. Outstanding is read
        ' from the TRANDB database, while customer is read on MainCon.
        Rs = SKReader("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate) ", MainCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)

        ' With no matching row the party block is skipped, CusName is never set, and the later
        ' M/s. line prints only the prefix.
        If Rs.Read Then
            C2 = "----------------------------------------------"
            PrintLine(1, C2)
            C2 = Rs("cuscode") & ""
            ' CB keeps the customer code as a number for the balance query at the end; a blank
            ' code gives 0.
            CB = Val(C2)
            If Trim(C2) <> "" Then
                ' Val drops leading zeros, so a code stored as 00042 prints as 42.
                C2 = Microsoft.VisualBasic.LSet(Val(Trim(C2)), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("cusname") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                CusName = C2
                PrintLine(1, C2)
            End If
            C2 = Rs("doorno") & " " & Rs("add1") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("add2") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("add3") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("area") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            ' The dash is added only when a pincode exists. For example, a city with pincode
            ' 600001 prints as the city name, a dash and 600001.
            C2 = Rs("city") & IIf(Trim(Rs("pincode") & "") = "", "", "-") & Rs("pincode") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("phone") & " " & Rs("cell") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
        End If
        Rs.Close()
        C2 = "----------------------------------------------"
        PrintLine(1, C2)
        ' The payment mode comes from Collection rows of the same receipt. A Flag 'R' row makes it
        ' CARD; failing that, a Flag 'Q' row makes it CHEQUE; with neither it is CASH. Each reader
        ' is closed before the next one is opened.
        Rs = SKReader("Select * from Collection S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and isnull(Flag,'')='R'", TranCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)
        If Rs.Read Then
            PayMode = "CARD" : Rs.Close()
        Else
            Rs.Close()
            Rs = SKReader("Select * from Collection S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and isnull(Flag,'')='Q'", TranCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)
            If Rs.Read Then
                PayMode = "CHEQUE" : Rs.Close()
            Else
                Rs.Close() : PayMode = "CASH"
            End If
        End If
        C2 = "Receipt"
        ' This centres "Receipt" in the 46-column width: (46 - 7) / 2 = 19.5, which Format rounds
        ' to 20 spaces.
        C2 = Space(Format(((46 - Len(C2)) / 2), "0")) & C2
        PrintLine(1, C2)
        C2 = "----------------------------------------------"
        PrintLine(1, C2)
        ' r is not a local, so it is zeroed here before the bill rows are counted.
        r = 0 : B = 0 : BL = 0 : CCb = 0
        ' Receipt rows (RecIss 'R') count as positive and all other rows as negative. The Discount
        ' subquery sums the Collection rows flagged 'LS' for the same receipt. HAVING count(*)>0
        ' returns no row when the receipt has no Outstanding rows, which leads to the Invalid
        ' Entry branch.
        Rs = SKReader("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate ) Discount " & _
        " from Outstanding S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate having count(*)>0", TranCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)
        If Rs.Read Then
            ' A SUM over no matching rows holds NULL; appending "" and
            ' applying Val turns those NULLs into 0.
            C2 = Val((Rs("Amount") & "")) + Val((Rs("Discount") & ""))
            ' CCb keeps the discount on its own for the Discount and Received lines after the bill
            ' list.
            CCb = Val(Rs("discount") & "")
            ' For instance, an amount of 900 with a discount of 100 prints "Received Rs 1000.00
            ' /-".
            C2 = "Received Rs " & Format(Val(C2), "0.00") & " /-"
            PrintLine(1, C2)

            C2 = Val((Rs("Amount") & "")) + Val((Rs("Discount") & ""))
            ' The words are built from the absolute value, so a net negative sum still reads as a
            ' positive amount in words.
            If Val(C2) < 0 Then C2 = Val(C2) * -1
            C2 = "(" & SKPer.NoToWord(Val(C2)) & ")"
            ' Words longer than 46 characters are split across two printed lines that cover
            ' characters 1 to 92.
            If Len(Trim(C2)) > 46 Then
                PrintLine(1, Mid(Trim(C2), 1, 46))
                PrintLine(1, Mid(Trim(C2), 47, 46))
            Else
                PrintLine(1, C2)
            End If
            C2 = "by" & " " & PayMode & " from "
            PrintLine(1, C2)
            PrintLine(1, "M/s. " & CusName)
            C2 = "towards settlement of"
            PrintLine(1, C2)
            BK(0) = Microsoft.VisualBasic.LSet("Sno.", 5)
            BK(1) = Microsoft.VisualBasic.LSet("BillNo", 14)
            BK(2) = Microsoft.VisualBasic.LSet("Date", 12)
            BK(3) = Microsoft.VisualBasic.RSet("Amount", 15)
            C2 = "----------------------------------------------"
            PrintLine(1, C2)
            PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
            C2 = "----------------------------------------------"
            PrintLine(1, C2)
        Else
            ' With no Outstanding rows for the receipt, nothing more is printed and the batch and
            ' print steps after the Try are skipped.
            MsgBox("Invalid Entry")
            Rs.Close()
            FileClose({1})
            Exit Sub
        End If
        Rs.Close()
        ' RecIssNo1 is the RecIssNo of the earliest undeleted Outstanding row with the same
        ' BillNo, ordered by Rdate, updated and uptime. So each line shows the number of the entry
        ' that first carried the bill, not this receipt's number.
        Rs = SKReader("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate,updated,uptime ) RecIssNo1,* from Outstanding S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate ", TranCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)
        r = 0
        While Rs.Read
            r = r + 1
            BK(0) = Microsoft.VisualBasic.LSet(r, 5)
            C2 = ""
            ' A null column leaves its cell blank instead of failing on conversion.
            If Not Rs.Item("RecIssNo1") Is DBNull.Value Then C2 = Rs("RecIssNo1") & ""
            BK(1) = Microsoft.VisualBasic.LSet(Trim(C2), 14)
            C2 = ""
            If Not Rs.Item("BillDate") Is DBNull.Value Then C2 = Format(Rs("BillDate"), "dd/MMM/yyyy")
            BK(2) = Microsoft.VisualBasic.LSet(Trim(C2), 12)
            C2 = ""
            If Not Rs.Item("Amount") Is DBNull.Value Then C2 = Rs("Amount") & ""
            ' Receipt rows print as they stand and any other RecIss is negated, matching the signs
            ' of the totals query. B adds up these signed values for the Total line.
            If UCase(Trim(Rs("RecIss") & "")) = "R" Then

            Else
                C2 = Val(C2) * -1
            End If
            BK(3) = Microsoft.VisualBasic.RSet(Format(Val(C2), "0.00"), 15)
            B = B + Val(C2)
            C2 = ""
            PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
        End While
        Rs.Close()
        C2 = "----------------------------------------------"
        PrintLine(1, C2)
        BK(0) = Microsoft.VisualBasic.LSet("", 5)
        BK(1) = Microsoft.VisualBasic.LSet("Total", 14)
        BK(2) = Microsoft.VisualBasic.LSet("", 12)
        BK(3) = Microsoft.VisualBasic.RSet(Format(Val(B), "0.00"), 15)
        C2 = ""
        PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
        ' The Discount and Received lines appear only when the discount is not zero. Received is
        ' Total plus Discount, so 900 and 100 give 1000.00.
        If Not Val(CCb) = 0 Then
            BK(0) = Microsoft.VisualBasic.LSet("", 5)
            BK(1) = Microsoft.VisualBasic.LSet("Discount", 14)
            BK(2) = Microsoft.VisualBasic.LSet("", 12)
            BK(3) = Microsoft.VisualBasic.RSet(Format(Val(CCb), "0.00"), 15)
            C2 = ""
            PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
            C2 = "----------------------------------------------"
            PrintLine(1, C2)
            BK(0) = Microsoft.VisualBasic.LSet("", 5)
            BK(1) = Microsoft.VisualBasic.LSet("Received", 14)
            BK(2) = Microsoft.VisualBasic.LSet("", 12)
            BK(3) = Microsoft.VisualBasic.RSet(Format((Val(B) + Val(CCb)), "0.00"), 15)
            C2 = ""
            PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
        End If
        C2 = "----------------------------------------------"
        PrintLine(1, C2)
        ' The balance is the customer's signed Outstanding sum over all undeleted rows up to the
        ' receipt date, not just this receipt. A zero balance prints no Balance line.
        Rs = SKReader("Select sum(case when RecIss='R' then Amount else -Amount end) Amount from OutStanding S where CusCode=@CusCode and isnull(de,'')<>'Y' and rdate<=@RDate ", TranCon, "@CusCode", Val(CB), "@RDate", AccDate.Date)
        If Rs.Read Then
            B = Val(Rs("Amount") & "")
            If Not Val(B) = 0 Then
                PrintLine(1, "")
                BK(0) = Microsoft.VisualBasic.LSet("", 5)
                BK(1) = Microsoft.VisualBasic.LSet("Balance", 14)
                BK(2) = Microsoft.VisualBasic.LSet("", 12)
                BK(3) = Microsoft.VisualBasic.RSet(Format(Val(B), "0.00"), 15)
                C2 = ""
                PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
            End If
        End If
        Rs.Close()
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        ' The signature line, the blank feed lines and the closing control line are written as
        ' they stand for the printer.
        PrintLine(1, Chr(27) & "!" & Chr(14) & "Receiver's Signature      Cashier's Signature " & Chr(27) & "!" & Chr(1))
        PrintLine(1, " ") : PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        Finally
            FileClose({1})
        End Try
        ' The batch file is written only when it does not yet exist, and then it types
        ' SupSales.txt to Prn. An existing batch is used as it stands.
        If Dir(SKCurDir & "\SupSalPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit") : FileClose({1})
        End If
        ' Each Yes runs the batch again and asks once more, so several copies can be printed. No,
        ' the default button, ends the loop.
        Do While MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = vbYes
            Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
        Loop
    End Sub

    ' The fields' focus colours, and the changes that nothing further hangs on.
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Enter, CboOthers.Enter, CboPBranch.Enter, TxtFilter.Enter, TxtOthers.Enter, TxtPartySearch.Enter, TxtTDS.Enter
        ' BackColorSk is called with 1 on entry and with 0 on leave to mark the focused field.
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Leave, CboOthers.Leave, TxtFilter.Leave, TxtOthers.Leave, TxtPartySearch.Leave, TxtTDS.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOthers.SelectedIndexChanged, MsfSpecial.Click, TxtFilter.TextChanged, TxtOthers.TextChanged, TxtPartySearch.TextChanged, TxtTDS.TextChanged, CboNode.SelectedIndexChanged
    End Sub

    ''' <summary>Enter takes the filter's value; a new kind of filter clears it.</summary>
    Private Sub CboFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFilter.KeyDown
        If e.KeyCode = Keys.Enter Then TxtFilter.Focus()
    End Sub

    Private Sub CboFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.SelectedIndexChanged
        TxtFilter.Text = ""
    End Sub

    ''' <summary>Enter views the receipts with the filter.</summary>
    Private Sub TxtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFilter.KeyDown
        ' SKClick is passed as the event argument so the view runs as if the button had been
        ' clicked.
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick)
    End Sub

    ''' <summary>Enter goes on from the TDS to the other deduction.</summary>
    Private Sub TxtTDS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTDS.KeyDown
        If e.KeyCode = Keys.Enter Then TxtOthers.Focus()
    End Sub

    ''' <summary>Enter asks for the other deduction's account when there is one, else goes on to the discount.</summary>
    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtOthers.Text) <> 0 Then CboOthers.Focus() Else TxtDiscount.Focus()
        End If
    End Sub

    ''' <summary>F1 lists the account heads for the other deduction; Enter goes on to the discount.</summary>
    Private Sub CboOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOthers.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Lists the customers whose code appears in AcHeadMaster in TRANDB, with rows whose de
            ' is 'Y' excluded on both sides, sorted by name.
            CboOthers = FillComboBox1(CboOthers, "Select CusName Name,CusCode Code From Customer where CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') and isnull(de,'')<>'Y' order by CusName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtDiscount.Focus()
        End If
    End Sub

    ''' <summary>Enter looks the party up by the ID or cell typed here, as the party box does.</summary>
    Private Sub TxtPartySearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPartySearch.KeyDown
        If e.KeyCode = Keys.Enter And Trim(TxtPartySearch.Text) <> "" Then
            ' The search text is copied into the party box and the same key event is passed on, so
            ' CmbParty_KeyDown does the lookup as if Enter had been pressed there.
            CmbParty.Text = Trim(TxtPartySearch.Text)
            CmbParty_KeyDown(CmbParty, e)
        End If
    End Sub

    ''' <summary>Escape closes the month-wise abstract.</summary>
    Private Sub MsfSpecial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSpecial.KeyDown
        If e.KeyCode = Keys.Escape Then MsfSpecial.Visible = False
    End Sub

    ' The view's fields one after the other, each viewing again, as the outstanding transfer's do.
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then DtpViewTo.Focus()
    End Sub

    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        ' The view runs before focus moves, so the list reflects the new end date as soon as Enter
        ' is pressed.
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick) : CboNode.Focus()
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        ' As with the end date, the view reruns at once for the chosen node before the operator
        ' box takes focus.
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick) : cbouser.Focus()
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            TxtSearchBillNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 fills the box with active operators sorted by name, passing "ALL" to
            ' FillComboBox1 along with the query.
            cbouser = FillComboBox1(cbouser, "select OperName Name,Oper_Code code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copying the bill number into the upper box gives both ends of the bill range the
            ' same value before the view runs.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            CmdView_Click(CmdView, SKClick)
            TxtFrAmt.Focus()
        End If
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Likewise, both ends of the amount range hold the same value before the view runs.
            TxtToAmt.Text = TxtFrAmt.Text
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    ''' <summary>Enter goes on to the project; F1 lists the issuing branches (PARAMS).</summary>
    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboProject.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Only PARAMS rows with a non-blank issBRANCH and an Active other than 'N' are listed.
            CboPBranch = FillComboBox1(CboPBranch, "select issBRANCH Name,code Code from PARAMS where ISNULL(issBRANCH,'')<>'' and isnull(Active,'')<>'N' Order By issBRANCH", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Each tick compares the main form's two dates. Once the from date passes the to date, the
        ' timer is stopped first so the message is not raised again, and End then ends the
        ' program.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>D on a receipt of the view prints it again, as the outstanding transfer's view does.</summary>
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.D And DataView.CurrentRow IsNot Nothing Then
            With DataView
                ' This writes the five lines SalesPrint reads by position: RefNo, RecIssNo, a
                ' fixed BillType of I, YearControl and the row's RDate as dd/MMM/yyyy. The padding
                ' puts each colon at character 13, and the order must stay as it is because the
                ' reader goes by line number.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("REcIssNo", .CurrentRow.Index).Value))
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                ' The file is closed before the print is offered, since the reader opens the same
                ' path on the same file number.
                FileClose(1)
            End With
            If MsgBox("Do You Want Print ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then RecPrint()
        End If
    End Sub
End Class
