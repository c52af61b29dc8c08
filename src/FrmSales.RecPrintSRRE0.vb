' Writes an estimate slip as plain text, with printer escape sequences, to SKBill.txt in
' conset.SKCurDir, then prints it once per requested copy by running a batch file. Header data
' comes from row 0 of DataSalView: customer code, bill type, date, time and the gold and silver
' rates. The grid rows are then walked twice, issue rows "I" first and receipt rows "R" second,
' and finally the DataColl grid's payment lines are printed. Issue-side totals such as TmpSNet
' carry into the later sections: whether the purchase header prints, the balance and the
' round-off. The form-level PrnDiscount is added to, PrnTotal is read, and file number 1 stays
' open from the first write until it is closed just before the batch runs.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every header value is read from row 0 of the grid, so that row must hold the customer code,
    ''' bill type, date, time and rates for the whole estimate.
    ''' </summary>
    Private Sub RecPrintSRRE0(ByVal StrEstNosPrint As String)

        Dim i As Double = 0, RecVew As String, Rno As Integer
        Dim a As String = "", MCS As String, NoS As Integer
        Dim StrOrd As String, TmpTDS As Double
        ' Rno holds the StoneLine value of the last row handled in a pass, and zero means no row
        ' has been handled yet, so the group break cannot fire on the first row.
        StrOrd = "" : Rno = 0

        Dim DataSalView As DataGridView = Me.DataSalView
        ' The slots of ProcRec are column texts, padded to fixed widths with LSet or RSet, and
        ' every printed line reuses them; only indexes 0 to 4 are used.
        Dim ProcRec(5) As String, TmpSNet As Double
        Dim StrName As String, TmpPuri As String, StrTagId As String, StrTMetal As String
        ' The names ending in 1 keep issue-side totals for the whole slip, while TmpSPcs and
        ' TmpSNet1 are cleared at each StoneLine group break.
        Dim TmpSPcs As Double, TmpSPcs1 As Double, TmpSWt1 As Double, TmpNwt1 As Double, TmpSNet1 As Double
        ' On the receipt side TmpPrnPcs is cleared per group, while TmpPrnPcs1, TmpSWt and TmpNwt
        ' add up over every receipt row.
        Dim TmpPrnPcs As Double, TmpPrnPcs1 As Double, TmpSWt As Double, TmpNwt As Double
        Dim TmpPurAmt As Double, TmpPrnAmt As Double
        Dim TmpStnRTo As Double, TmpSAmt As Double, TmpSAmt1 As Double, TmpBFixPrn As Double
        Dim RowNo As Integer, TmpWtMnt As Double, TmpRndoff As Double
        Dim TmpPS As Double, TmpTPS As Double

        RecVew = "" : StrTagId = "" : StrName = "" : MCS = "" : TmpPuri = "" : StrTMetal = ""
        TmpSPcs = 0 : TmpPrnPcs = 0 : TmpSPcs1 = 0 : TmpPrnPcs1 = 0 : TmpPS = 0 : TmpTPS = 0
        TmpSNet1 = 0 : TmpPurAmt = 0 : TmpTDS = 0 : TmpBFixPrn = 0 : TmpSNet = 0 : TmpPrnAmt = 0
        TmpSWt1 = 0 : TmpNwt1 = 0 : TmpSWt = 0 : NoS = 0 : TmpWtMnt = 0 : TmpNwt = 0
        ' Output mode creates or empties SKBill.txt, and the three blank lines that follow leave a
        ' top margin on the slip.
        FileOpen(1, conset.SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, "")
        Dim dr As SqlDataReader
        ' Val turns the customer code cell into a number, so a blank cell looks up code 0.
        dr = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
        ' When no customer row is found, the address block and its rule line are left out and the
        ' slip starts with the title.
        If dr.Read Then
            ' LSet pads or cuts each address line to exactly 38 characters, and a blank salutation
            ' is shown as "Mr/Ms".
            a = LSet(IIf(Trim(dr("Salutation") & "") = "", "Mr/Ms", Trim(dr("Salutation") & "")) & " : " & dr("Cusname") & "", 38)

            PrintLine(1, Chr(27) & Chr(18) & a)
            ' The door number gets a trailing ", " only when it is non-blank, so the first address
            ' line never begins with a stray comma.
            a = LSet(IIf(Trim(dr("DoorNo") & "") = "", "", dr("DoorNo") & "" & ", ") & _
            IIf(Trim(dr("add1") & "") = "", "", dr("add1") & ""), 38)
            If Trim(a) <> "" Then PrintLine(1, Chr(27) & Chr(18) & a)
            a = LSet(IIf(Trim(dr("add2") & "") = "", "", _
            dr("add2") & ""), 38)

            If Trim(a) <> "" Then PrintLine(1, Chr(27) & Chr(18) & a)
            a = LSet(IIf(Trim(dr("add3") & "") = "", "", _
            dr("add3") & ""), 38)

            If Trim(a) <> "" Then PrintLine(1, Chr(27) & Chr(18) & a)
            a = LSet(IIf(Trim(dr("area") & "") = "", "", _
           dr("area") & ""), 38)
            If Trim(a) <> "" Then PrintLine(1, Chr(27) & Chr(18) & a)

            ' The hyphen means this line is never blank, so it prints even when both city and
            ' pincode are empty.
            a = LSet(dr("city") & "" & "-" & dr("Pincode") & "", 38)
            If Trim(a) <> "" Then PrintLine(1, Chr(27) & Chr(18) & a)

            a = LSet(dr("Cell") & "", 38)
            If Trim(a) <> "" Then PrintLine(1, Chr(27) & Chr(18) & a)

            PrintLine(1, "----------------------------------------------")
        End If
        ' The reader is closed before any more output so the connection is free for other queries.
        dr.Close()

        ' The title and column heading depend on the upper-cased, trimmed BillType of row 0; "EXR"
        ' prints the same title as "PUR", and any other value gets the "NEW ITEM" layout with Pcs
        ' and M.C columns.
        If UCase(Trim(DataSalView.Item("BillType", 0).Value & "")) = "PU" Then
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "WORN_OUT ESTIMATE" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalView.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalView.Item("GRATE", 0).Value, "0.00"), 11))
            PrintLine(1, "TIME : " & RSet(DataSalView.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalView.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        ElseIf UCase(Trim(DataSalView.Item("BillType", 0).Value & "")) = "SR" Then
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "SALES RETURN ESTIMATE" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalView.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalView.Item("GRATE", 0).Value, "0.00"), 11))
            PrintLine(1, "TIME : " & LSet(DataSalView.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalView.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        ElseIf UCase(Trim(DataSalView.Item("BillType", 0).Value & "")) = "PUR" Then
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalView.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalView.Item("GRATE", 0).Value, "0.00"), 11))
            PrintLine(1, "TIME : " & RSet(DataSalView.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalView.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        ElseIf UCase(Trim(DataSalView.Item("BillType", 0).Value & "")) = "EXR" Then
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalView.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalView.Item("GRATE", 0).Value, "0.00"), 11))
            PrintLine(1, "TIME : " & RSet(DataSalView.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalView.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        Else
            a = "NEW ITEM"
            ' The centring pad is 17 minus half the title length, so "NEW ITEM" with 8 characters
            ' gets 17 - 4 = 13 spaces before the wide-print escape sequence.
            PrintLine(1, Space(Format(17 - Len(Trim(a)) / 2, "0")) & Chr(27) & Chr(33) & " " & Trim(a) & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, "")

            PrintLine(1, "DATE : " & Format(DataSalView.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalView.Item("GRATE", 0).Value, "0.00"), 11))
            PrintLine(1, "TIME : " & RSet(DataSalView.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalView.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Description   Pcs   Weight     M.C      Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        End If
        RowNo = 0
        ' The loop stops at RowCount - 2 and so leaves out the grid's last row.
        For RowNo = 0 To DataSalView.RowCount - 2
            ' This first pass handles only rows whose RecIss is "I"; receipt rows are printed in
            ' the second pass further down.
            If (UCase(Trim(DataSalView.Item("RecIss", RowNo).Value & "")) = "I") Then
                ' A group ends when StoneLine differs from the previous row's value. The [PS] line
                ' for the last main item is then printed and the per-group values are cleared
                ' before the next group's lines.
                If ((Val(DataSalView.Item("StoneLine", RowNo).Value & "") <> Rno) And Rno <> 0) Then
                    ProcRec(0) = LSet(RecVew, 17)
                    ProcRec(1) = RSet(TmpSPcs, 9)
                    ProcRec(2) = LSet(" Pcs", 9)
                    ProcRec(3) = RSet(Format(Val(TmpSNet1) + Val(TmpTDS), "0.00"), 11)
                    If Val(TmpPS) > 0 Then PrintLine(1, "[PS] " & Format(Val(TmpPS), "0.000"))
                    RecVew = ""
                    TmpSPcs = 0

                    MCS = ""
                    TmpSNet1 = 0
                    PrintLine(1, "")
                End If

                StrName = DataSalView.Item("Remarks", RowNo).Value & "" : StrOrd = Trim(DataSalView.Item("SalesSHName", RowNo).Value & "")
                ' StoneCalc picks the layout. Blank means a main item with weight and charges, "P"
                ' a line priced by pieces, "C" a line with pieces and a Ct weight, and "G" a line
                ' priced by stone weight.
                If Trim(DataSalView.Item("StoneCalc", RowNo).Value & "") = "" Then
                    ProcRec(0) = LSet(DataSalView.Item("ItemName", RowNo).Value & " @" & DataSalView.Item("Rate", RowNo).Value & "", 37)
                    ProcRec(1) = ""
                    RecVew = ""
                    ' TmpPS holds only the current item's PSWt for its [PS] line, while TmpTPS
                    ' adds every item's PSWt for the Tot.PSWt line at the end.
                    TmpPS = Val(DataSalView.Item("PSWt", RowNo).Value & "")
                    TmpTPS = Val(TmpTPS) + Val(DataSalView.Item("PSWt", RowNo).Value & "")
                    MCS = Trim(DataSalView.Item("TagTypeName", RowNo).Value & "")
                    TmpSPcs = Val(DataSalView.Item("Pieces", RowNo).Value & "")
                    TmpSPcs1 = TmpSPcs1 + TmpSPcs
                    TmpSWt1 = TmpSWt1 + Val(DataSalView.Item("Weight", RowNo).Value & "")
                    TmpNwt1 = TmpNwt1 + Val(DataSalView.Item("NetWeight", RowNo).Value & "")

                    PrintLine(1, ProcRec(0) & ProcRec(1))
                    ' RecVew is empty at this point, so the pieces line starts with three spaces
                    ' and then the count, for example "   2 Pcs".
                    PrintLine(1, RecVew & "   " & CStr(TmpSPcs) & " Pcs")

                    ProcRec(0) = LSet("Grs.Wt", 9)
                    ProcRec(1) = RSet(IIf(Val(DataSalView.Item("Weight", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Weight", RowNo).Value & ""), "0.000")), 9)

                    PrintLine(1, Space(8) & ProcRec(0) & ProcRec(1))
                    ' The LessWt line and its rule are printed only for a positive less weight, so
                    ' items without stones go straight from gross to net weight.
                    If Val(DataSalView.Item("LESSWEIGHT", RowNo).Value & "") > 0 Then
                        ProcRec(0) = LSet("LessWt", 9)
                        ProcRec(1) = RSet(IIf(Val(DataSalView.Item("LESSWEIGHT", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("LESSWEIGHT", RowNo).Value & ""), "0.000")), 9)
                        PrintLine(1, Space(8) & ProcRec(0) & ProcRec(1))
                        PrintLine(1, Space(8) & "------------------")
                    End If
                    ProcRec(0) = LSet("Net.Wt", 9)
                    ProcRec(1) = RSet(IIf(Val(DataSalView.Item("NetWeight", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("NetWeight", RowNo).Value & ""), "0.000")), 9)
                    ProcRec(2) = RSet(Format(Val(DataSalView.Item("Wastage", RowNo).Value & ""), "0.000"), 8)
                    ProcRec(3) = RSet(IIf(Val(DataSalView.Item("MakCharge", RowNo).Value & "") + Val(DataSalView.Item("HM", RowNo).Value & "") + Val(DataSalView.Item("OTHERS", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("MakCharge", RowNo).Value & "") + Val(DataSalView.Item("HM", RowNo).Value & "") + Val(DataSalView.Item("OTHERS", RowNo).Value & ""), "0")), 8)
                    ProcRec(3) = LSet("", 11)
                    ' The making-charge rate is taken from the first non-zero of MCPCS, MCGM,
                    ' MCFIX and MCPER, in that order, and a "%" is added for MCPER. With MCPCS 0
                    ' and MCGM 350 it shows "@350.00" right-aligned in 11 characters; when
                    ' MakCharge is zero the column stays blank.
                    If Val(DataSalView.Item("MakCharge", RowNo).Value & "") <> 0 Then
                        If Val(DataSalView.Item("MCPCS", RowNo).Value & "") <> 0 Then
                            ProcRec(3) = RSet("@" & Format(Val(DataSalView.Item("MCPCS", RowNo).Value & ""), "0.00"), 11)
                        ElseIf Val(DataSalView.Item("MCGM", RowNo).Value & "") <> 0 Then
                            ProcRec(3) = RSet("@" & Format(Val(DataSalView.Item("MCGM", RowNo).Value & ""), "0.00"), 11)
                        ElseIf Val(DataSalView.Item("MCFIX", RowNo).Value & "") <> 0 Then
                            ProcRec(3) = RSet("@" & Format(Val(DataSalView.Item("MCFIX", RowNo).Value & ""), "0.00"), 11)
                        ElseIf Val(DataSalView.Item("MCPER", RowNo).Value & "") <> 0 Then
                            ProcRec(3) = RSet("@" & Format(Val(DataSalView.Item("MCPER", RowNo).Value & ""), "0.00") & "%", 11)
                        End If
                    End If
                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("Amount", RowNo).Value) - Val(DataSalView.Item("StoneAmt", RowNo).Value) - Val(DataSalView.Item("DiamondAmt", RowNo).Value) - Val(DataSalView.Item("MakCharge", RowNo).Value & "") - Val(DataSalView.Item("HM", RowNo).Value & "") - Val(DataSalView.Item("OTHERS", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", RowNo).Value) - Val(DataSalView.Item("StoneAmt", RowNo).Value) - Val(DataSalView.Item("DiamondAmt", RowNo).Value) - Val(DataSalView.Item("MakCharge", RowNo).Value & "") - Val(DataSalView.Item("HM", RowNo).Value & "") - Val(DataSalView.Item("OTHERS", RowNo).Value & ""), "0.00")), 11)


                    PrintLine(1, Space(8) & ProcRec(0) & ProcRec(1) & ProcRec(3))
                    PrintLine(1, Space(8) & LSet("Wastage", 10) & ProcRec(2))
                    PrintLine(1, Space(8) & "------------------")

                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("AmtBeforeDisc", RowNo).Value) - Val(DataSalView.Item("StoneAmt", RowNo).Value) - Val(DataSalView.Item("DiamondAmt", RowNo).Value) + Val(Val(DataSalView.Item("TaxBeforeDisc", RowNo).Value & "") - Val(DataSalView.Item("Tax", RowNo).Value & "")) = 0, "", Format(Val(DataSalView.Item("AmtBeforeDisc", RowNo).Value) - Val(DataSalView.Item("StoneAmt", RowNo).Value) - Val(DataSalView.Item("DiamondAmt", RowNo).Value) + Val(Val(DataSalView.Item("TaxBeforeDisc", RowNo).Value & "") - Val(DataSalView.Item("Tax", RowNo).Value & "")), "0.00")), 11)
                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("AmtBeforeDisc", RowNo).Value) - Val(DataSalView.Item("StoneAmt", RowNo).Value) - Val(DataSalView.Item("DiamondAmt", RowNo).Value) = 0, "", Format(Val(DataSalView.Item("AmtBeforeDisc", RowNo).Value) - Val(DataSalView.Item("StoneAmt", RowNo).Value) - Val(DataSalView.Item("DiamondAmt", RowNo).Value), "0.00")), 11)
                    ProcRec(4) = RSet(Format(Val(DataSalView.Item("AmtBeforeDisc", RowNo).Value & ""), "0.00"), 11)
                    ' Total Wt is wastage plus net weight. For example, net 10.000 and wastage
                    ' 0.800 print 10.800, followed by AmtBeforeDisc in the amount column.
                    PrintLine(1, Space(8) & LSet("Total Wt", 9) & RSet(Format(Val(DataSalView.Item("Wastage", RowNo).Value & "") + Val(DataSalView.Item("NetWeight", RowNo).Value & ""), "0.000"), 9) & Space(9) & RSet(Format(Val(DataSalView.Item("AmtBeforeDisc", RowNo).Value & ""), "0.00"), 11))
                    If Val(DataSalView.Item("HM", RowNo).Value & "") <> 0 Then

                        ProcRec(0) = LSet("Hallmark", 9)
                        ' The hallmark basis is taken from the first non-zero of HMPCS, HMGM,
                        ' HMFIX and HMPER. FIX shows no rate, and the HM amount is always printed
                        ' in the last column.
                        If Val(DataSalView.Item("HMPCS", RowNo).Value & "") <> 0 Then
                            ProcRec(1) = RSet("PER PCS", 9)
                            ProcRec(2) = RSet(IIf(Val(DataSalView.Item("HMPCS", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("HMPCS", RowNo).Value & ""), "0.00")), 8)
                        ElseIf Val(DataSalView.Item("HMGM", RowNo).Value & "") <> 0 Then
                            ProcRec(1) = RSet("PER GM", 9)
                            ProcRec(2) = RSet(IIf(Val(DataSalView.Item("HMGM", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("HMGM", RowNo).Value & ""), "0.00")), 8)
                        ElseIf Val(DataSalView.Item("HMFIX", RowNo).Value & "") <> 0 Then
                            ProcRec(1) = RSet("FIX", 9)
                            ProcRec(2) = ""
                        ElseIf Val(DataSalView.Item("HMPER", RowNo).Value & "") <> 0 Then
                            ProcRec(1) = RSet("HM %", 9)
                            ProcRec(2) = RSet(IIf(Val(DataSalView.Item("HMPER", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("HMPER", RowNo).Value & ""), "0.00")), 8)
                        Else
                            ProcRec(1) = RSet("", 9)
                            ProcRec(2) = RSet("", 9)
                        End If
                        ProcRec(4) = RSet(IIf(Val(DataSalView.Item("HM", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("HM", RowNo).Value & ""), "0.00")), 11)
                        PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(4))
                    End If
                    If Val(DataSalView.Item("OTHERS", RowNo).Value & "") <> 0 Then
                        ProcRec(0) = LSet("OTHERS", 9)
                        ProcRec(1) = RSet("", 9)
                        ProcRec(2) = RSet("", 9)
                        ProcRec(4) = RSet(IIf(Val(DataSalView.Item("OTHERS", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("OTHERS", RowNo).Value & ""), "0.00")), 11)
                        PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(4))
                    End If
                    ProcRec(4) = RSet(IIf(Val((Val(DataSalView.Item("Amount", RowNo).Value))) - Val(DataSalView.Item("StoneAmt", RowNo).Value) - Val(DataSalView.Item("DiamondAmt", RowNo).Value) = 0, "", Format(Val((Val(DataSalView.Item("Amount", RowNo).Value))) - Val(DataSalView.Item("StoneAmt", RowNo).Value) - Val(DataSalView.Item("DiamondAmt", RowNo).Value), "0.00")), 11)
                    ' The charge lines above reuse ProcRec(4), so it is set back to AmtBeforeDisc
                    ' here. The row-total step below then adds the amount before discount for a
                    ' main item.
                    ProcRec(4) = RSet(Format(Val(DataSalView.Item("AmtBeforeDisc", RowNo).Value & ""), "0.00"), 11)
                ElseIf Trim(DataSalView.Item("StoneCalc", RowNo).Value & "") = "P" Then
                    ProcRec(0) = LSet(DataSalView.Item("ItemName", RowNo).Value & "", 9)
                    ' For "IGI CHARGES" only the name and amount print, with the quantity and rate
                    ' columns blank.
                    If UCase(Trim(DataSalView.Item("ItemName", RowNo).Value & "")) = "IGI CHARGES" Then
                        ProcRec(1) = RSet("", 9)
                        ProcRec(2) = RSet("", 8)
                    Else
                        ' The quantity shows pieces to one decimal. When pieces are zero it shows
                        ' the stone weight with a "G" prefix, for example "G0.250", and when both
                        ' are zero it is blank.
                        ProcRec(1) = RSet(IIf(Val(DataSalView.Item("Pieces", RowNo).Value & "") = 0, IIf(Val(DataSalView.Item("stnwt", RowNo).Value & "") = 0, "", "G" & Format(Val(DataSalView.Item("stnwt", RowNo).Value & ""), "0.000")), Format(Val(DataSalView.Item("Pieces", RowNo).Value & ""), "0.0")), 9)
                        ProcRec(2) = RSet(IIf(Val(DataSalView.Item("Rate", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", RowNo).Value & ""), "0")), 8)
                    End If
                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("Amount", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", RowNo).Value & ""), "0.00")), 11)

                    PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(4))
                ElseIf Trim(DataSalView.Item("StoneCalc", RowNo).Value & "") = "C" Then
                    ProcRec(0) = LSet(DataSalView.Item("ItemName", RowNo).Value, 9)
                    ProcRec(1) = RSet("", 9)
                    ProcRec(2) = RSet("", 8)
                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("Amount", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", RowNo).Value & ""), "0.00")), 11)
                    PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(4))

                    ' The second line of a "C" row joins "Pcs n " and "Ct w.www", each only when
                    ' non-zero, in 18 characters, followed by the rate in 8.
                    PrintLine(1, LSet(IIf(Val(DataSalView.Item("Pieces", RowNo).Value & "") = 0, "", "Pcs " & Val(DataSalView.Item("Pieces", RowNo).Value & "") & " ") & IIf(Val(DataSalView.Item("DiaWtCt", RowNo).Value & "") = 0, "", "Ct " & Format(Val(DataSalView.Item("DiaWtCt", RowNo).Value & ""), "0.000")), 18) & RSet(IIf(Val(DataSalView.Item("Rate", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", RowNo).Value & ""), "0")), 8))
                ElseIf Trim(DataSalView.Item("StoneCalc", RowNo).Value & "") = "G" Then
                    ProcRec(0) = LSet(DataSalView.Item("ItemName", RowNo).Value, 9)
                    ProcRec(1) = RSet(IIf(Val(DataSalView.Item("stnwt", RowNo).Value & "") = 0, "", "G" & Format(Val(DataSalView.Item("stnwt", RowNo).Value & ""), "0.000")), 9)
                    ProcRec(2) = RSet(IIf(Val(DataSalView.Item("Rate", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", RowNo).Value & ""), "0")), 8)
                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("Amount", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", RowNo).Value & ""), "0.00")), 11)
                    PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(4))
                End If
                ' Only rows whose Sno reads as 0, blank included, add to the totals. Val reads
                ' back the padded text in ProcRec(4), so a blank amount adds 0.
                If Val(Trim(DataSalView.Item("Sno", RowNo).Value & "")) = 0 Then
                    TmpSNet1 = Val(TmpSNet1) + Val(ProcRec(4))
                    TmpSNet = Val(TmpSNet) + Val(ProcRec(4))
                    TmpTDS = 0.0#
                    ' PrnDiscount grows by the printed amount minus the row's Total. With
                    ' ProcRec(4) at "12500.00" and Total 12000 it rises by 500, and it is not
                    ' reset in this method.
                    PrnDiscount = PrnDiscount + Val(Val(ProcRec(4)) - Val(DataSalView.Item("Total", RowNo).Value & ""))
                End If
                ' This row's StoneLine is stored so the next issue row can detect a group break.
                Rno = Val(DataSalView.Item("StoneLine", RowNo).Value & "")
            End If
        Next RowNo
        ' The summary prints only when there was some issue weight, pieces or amount; the last
        ' group's [PS] line is printed here because no later row triggers the break.
        If Val(TmpSWt1) <> 0 Or Val(TmpSPcs1) <> 0 Or Trim(TmpSNet) <> 0 Then
            ProcRec(3) = RSet(Format(Val(TmpSNet1) + Val(TmpTDS), "0.00"), 11)
            If Val(TmpPS) > 0 Then PrintLine(1, "[PS] " & Format(Val(TmpPS), "0.000"))

            PrintLine(1, "")
            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TmpSWt1), "0.000"), 9))
            If Val(TmpTPS) > 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.PSWt:", 9) & RSet(Format(Val(TmpTPS), "0.000"), 9))
            End If
            PrintLine(1, "")
        End If
        If Val(TmpTDS) <> 0 Then
            If i = 12 Then
                ProcRec(0) = LSet("CGST   6%", 9)
            Else
                ProcRec(0) = LSet("CGST 1.5%", 9)
            End If
            ProcRec(1) = RSet("", 1)
            ProcRec(3) = RSet(Format(TmpTDS, "0.00"), 9)
            PrintLine(1, ProcRec(0) & ProcRec(3))

            If i = 12 Then
                ProcRec(0) = LSet("SGST   6%", 9)
            Else
                ProcRec(0) = LSet("SGST 1.5%", 9)
            End If
            ProcRec(1) = RSet("", 1)
            ProcRec(3) = RSet(Format(TmpTDS, "0.00"), 9)
            PrintLine(1, ProcRec(0) & ProcRec(3))
            ProcRec(0) = LSet("TOTAL", 17)
            ProcRec(1) = RSet("", 9)
            TmpStnRTo = 0
            ' Format with "0" rounds the taxed total to a whole number. For example 1234.56
            ' becomes 1235, and Round Off prints 0.44.
            TmpStnRTo = Format(Val(TmpTDS) + Val(TmpSNet), "0")
            If Not TmpStnRTo = Val(TmpTDS) + Val(TmpSNet) Then
                PrintLine(1, LSet("Round Off", 9) & RSet(Format(TmpStnRTo - (Val(TmpTDS) + Val(TmpSNet)), "0.00"), 9))
            End If
            ' From here on TmpSNet holds the rounded total, which the total line, the balance and
            ' the final round-off use.
            TmpSNet = TmpStnRTo
            ProcRec(3) = RSet(Format(Val(TmpSNet), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
        Else
            PrintLine(1, "----------------------------------------------")
        End If
        RecVew = "" : TmpSPcs = 0
        MCS = ""
        TmpSNet1 = 0
        ProcRec(0) = LSet("Tot.Wt", 9)
        ' When the net weight total is zero the weight column shows "Total" instead of 0.000, and
        ' ProcRec(2) holds the issue piece count.
        ProcRec(1) = RSet(IIf(Val(TmpNwt1) = 0, "Total", Format(Val(TmpNwt1), "0.000")), 9)
        ProcRec(2) = RSet(TmpSPcs1, 8)
        ProcRec(3) = RSet(Format(Val(TmpSNet), "0.00"), 20)
        If Val(TmpSWt1) <> 0 Or Val(TmpSPcs1) <> 0 Or Trim(TmpSNet) <> 0 Then
            PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(3))
            PrintLine(1, "----------------------------------------------")
        End If
        StrName = ""
        Rno = 0
        ' The second pass walks the same rows for receipts, RecIss "R", after StrName and Rno are
        ' cleared so the group break starts fresh.
        For RowNo = 0 To DataSalView.RowCount - 2

            If (UCase(Trim(DataSalView.Item("RecIss", RowNo).Value & "")) = "R") Then
                ' The PURCHASE heading is printed only when the issue side has a non-zero total
                ' and nothing has yet been added to TmpPrnAmt on the receipt side.
                If ((Val(TmpSNet) <> 0) And (TmpPrnAmt = 0)) Then
                    PrintLine(1, "")
                    PrintLine(1, "PURCHASE")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "")
                End If
                ' The receipt group break works like the issue one. It clears the group's pieces,
                ' purity, tag and amount when StoneLine changes.
                If ((Val(DataSalView.Item("StoneLine", RowNo).Value & "") <> Rno) And Rno <> 0) Then
                    ProcRec(0) = LSet("", 17)
                    ProcRec(1) = RSet(CStr(TmpPrnPcs), 9)
                    ProcRec(2) = RSet("", 9)
                    ProcRec(3) = RSet(Format(Val(TmpPurAmt), "0.00"), 11)
                    StrTagId = ""
                    TmpPrnPcs = 0
                    TmpPuri = ""
                    TmpPurAmt = 0
                    PrintLine(1, "")
                End If
                StrName = DataSalView.Item("Remarks", RowNo).Value & ""
                If Trim(DataSalView.Item("StoneCalc", RowNo).Value & "") = "" Then
                    ' The description is Remarks when present, else ItemName, else StockType,
                    ' padded to 20 characters and followed by "@" and the rate in 10.
                    ProcRec(0) = LSet((IIf(Trim(StrName) = "", IIf(Trim(DataSalView.Item("ItemName", RowNo).Value & "") = "", DataSalView.Item("StockType", RowNo).Value & "", DataSalView.Item("ItemName", RowNo).Value & ""), (StrName))), 20)
                    ProcRec(1) = LSet("@" & DataSalView.Item("Rate", RowNo).Value & "", 10)

                    StrTagId = Trim(DataSalView.Item("TagId", RowNo).Value & "")
                    ' Purity is blank for metal "S", and blank for "WORN OUT SILVER" stock at 100.
                    ' Otherwise it is the purity with "%", so 91.6 prints "91.6%".
                    If UCase(Trim(DataSalView.Item("Metal", RowNo).Value & "")) = "S" Then
                        TmpPuri = ""
                    ElseIf Trim(DataSalView.Item("StockType", RowNo).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(DataSalView.Item("Purity", RowNo).Value & "")) = 100 Then
                            TmpPuri = ""
                        Else
                            TmpPuri = Val(Trim(DataSalView.Item("Purity", RowNo).Value & "")) & "%"
                        End If
                    Else
                        TmpPuri = Val(Trim(DataSalView.Item("Purity", RowNo).Value & "")) & "%"
                    End If

                    TmpPrnPcs = Val(DataSalView.Item("Pieces", RowNo).Value & "")

                    TmpPrnPcs1 = TmpPrnPcs1 + TmpPrnPcs
                    TmpSWt = TmpSWt + Val(DataSalView.Item("Weight", RowNo).Value & "")

                    ' Each net weight is rounded to three decimals before it is added, so the
                    ' Total line matches the sum of the printed figures.
                    TmpNwt = TmpNwt + Val(Format(Val(DataSalView.Item("NetWeight", RowNo).Value & ""), "0.000"))
                    PrintLine(1, ProcRec(0) & ProcRec(1) & "Purity :" & RSet(TmpPuri, 8))
                    ProcRec(0) = LSet(Val(DataSalView.Item("Pieces", RowNo).Value & ""), 9)
                    ProcRec(1) = RSet(IIf(Val(DataSalView.Item("Weight", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Weight", RowNo).Value & ""), "0.000")), 9)
                    ' For the listed company codes the third column shows the wastage weight,
                    ' falling back to the less weight when wastage is zero. Other codes show
                    ' WasPer with "%" when set, else the wastage weight.
                    If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                        ProcRec(2) = RSet(IIf(Val(DataSalView.Item("Wastage", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Wastage", RowNo).Value & ""), "0.000")), 9)
                        If Trim(ProcRec(2)) = "" Then ProcRec(2) = RSet(IIf(Val(DataSalView.Item("LESSWEIGHT", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("LESSWEIGHT", RowNo).Value & ""), "0.000")), 9)
                    Else
                        If Val(DataSalView.Item("WasPer", RowNo).Value & "") <> 0 Then
                            ProcRec(2) = RSet(DataSalView.Item("WasPer", RowNo).Value & "%", 9)
                        Else
                            ProcRec(2) = RSet(IIf(Val(DataSalView.Item("Wastage", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Wastage", RowNo).Value & ""), "0.000")), 9)
                        End If
                    End If
                    ProcRec(3) = RSet(IIf(Val(DataSalView.Item("MakCharge", RowNo).Value & "") + Val(DataSalView.Item("HM", RowNo).Value & "") + Val(DataSalView.Item("OTHERS", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("MakCharge", RowNo).Value & "") + Val(DataSalView.Item("HM", RowNo).Value & "") + Val(DataSalView.Item("OTHERS", RowNo).Value & ""), "0")), 8)
                    ' The fourth column ends up as the net weight in 8 characters, blank when
                    ' zero.
                    ProcRec(3) = RSet(IIf(Val(DataSalView.Item("NetWeight", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("NetWeight", RowNo).Value & ""), "0.000")), 8)
                    ProcRec(4) = RSet("@" & DataSalView.Item("Rate", RowNo).Value & "", 11)
                    ' The amount excludes stone and diamond values, which print on their own "P",
                    ' "C" or "G" rows. Amount 50000 with StoneAmt 2000 and no diamond shows
                    ' 48000.00.
                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("Amount", RowNo).Value & "") - Val(DataSalView.Item("StoneAmt", RowNo).Value & "") - Val(DataSalView.Item("DiamondAmt", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", RowNo).Value & "") - Val(DataSalView.Item("StoneAmt", RowNo).Value & "") - Val(DataSalView.Item("DiamondAmt", RowNo).Value & ""), "0.00")), 11)

                    PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(3) & ProcRec(4))
                    ' A Stone Weight line follows the item only when StoneWt is non-zero.
                    If Val(DataSalView.Item("StoneWt", RowNo).Value & "") <> 0 Then
                        PrintLine(1, LSet("Stone Weight", 18) & RSet(Format(Val(DataSalView.Item("StoneWt", RowNo).Value & ""), "0.000"), 9))
                    End If
                ElseIf Trim(DataSalView.Item("StoneCalc", RowNo).Value & "") = "P" Then
                    ProcRec(0) = LSet(DataSalView.Item("ItemName", RowNo).Value, 9)
                    ProcRec(1) = RSet(IIf(Val(DataSalView.Item("Pieces", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Pieces", RowNo).Value & ""), "0.0")), 9)
                    ProcRec(2) = RSet(IIf(Val(DataSalView.Item("Rate", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", RowNo).Value & ""), "0")), 8)
                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("Amount", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", RowNo).Value & ""), "0.00")), 11)
                    PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(4))
                ElseIf Trim(DataSalView.Item("StoneCalc", RowNo).Value & "") = "C" Then
                    ProcRec(0) = LSet(DataSalView.Item("ItemName", RowNo).Value, 9)
                    ProcRec(1) = RSet("", 9)
                    ProcRec(2) = RSet("", 8)
                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("Amount", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", RowNo).Value & ""), "0.00")), 11)
                    PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(4))
                    PrintLine(1, LSet(IIf(Val(DataSalView.Item("Pieces", RowNo).Value & "") = 0, "", "Pcs " & Val(DataSalView.Item("Pieces", RowNo).Value & "") & " ") & IIf(Val(DataSalView.Item("DiaWtCt", RowNo).Value & "") = 0, "", "Ct " & Format(Val(DataSalView.Item("DiaWtCt", RowNo).Value & ""), "0.000")), 18) & RSet(IIf(Val(DataSalView.Item("Rate", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", RowNo).Value & ""), "0")), 8))
                ElseIf Trim(DataSalView.Item("StoneCalc", RowNo).Value & "") = "G" Then
                    ProcRec(0) = LSet(DataSalView.Item("ItemName", RowNo).Value, 9)
                    ProcRec(1) = RSet(IIf(Val(DataSalView.Item("StnWt", RowNo).Value & "") = 0, "", "G" & Format(Val(DataSalView.Item("StnWt", RowNo).Value & ""), "0.000")), 9)
                    ProcRec(2) = RSet(IIf(Val(DataSalView.Item("Rate", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", RowNo).Value & ""), "0")), 8)
                    ProcRec(4) = RSet(IIf(Val(DataSalView.Item("Amount", RowNo).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", RowNo).Value & ""), "0.00")), 11)
                    PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(4))
                End If

                ' Each receipt row's printed amount is read back and added to both the group and
                ' the side total, and its Tax cell adds to TmpBFixPrn for the GST line.
                TmpPurAmt = Val(TmpPurAmt) + Val(ProcRec(4))
                TmpPrnAmt = Val(TmpPrnAmt) + Val(ProcRec(4))
                TmpBFixPrn = Val(TmpBFixPrn) + Val(DataSalView.Item("Tax", RowNo).Value & "")
                Rno = Val(DataSalView.Item("StoneLine", RowNo).Value & "")
            End If
        Next RowNo
        ProcRec(0) = LSet("", 17)
        ProcRec(1) = RSet(CStr(TmpPrnPcs), 9)
        ProcRec(2) = RSet("", 9)
        ProcRec(3) = RSet(Format(Val(TmpPurAmt), "0.00"), 11)
        ' The closing rule after the last receipt group prints only if that group left any amount,
        ' pieces, purity or tag.
        If Val(TmpPurAmt) <> 0 Or Val(TmpPrnPcs) <> 0 Or Trim(TmpPuri) <> "" Or Trim(StrTagId) <> "" Then

            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        StrTagId = ""
        TmpPrnPcs = 0
        TmpPuri = ""
        TmpPurAmt = 0
        ProcRec(0) = LSet("Total", 9)
        ProcRec(2) = RSet(IIf(Val(TmpNwt) = 0, "Total", Format(Val(TmpNwt), "0.000")), 9)
        ProcRec(1) = RSet(CStr(TmpPrnPcs1), 8)
        ' The receipt Total line ends with gross weight in ProcRec(1), a blank ProcRec(2), net
        ' weight in ProcRec(3) and the amount in ProcRec(4); the earlier values in those slots are
        ' replaced.
        ProcRec(1) = RSet(Format(Val(TmpSWt), "0.000"), 9)
        ProcRec(2) = RSet("", 9)
        ProcRec(3) = RSet(Format(Val(TmpNwt), "0.000"), 8)
        ProcRec(4) = RSet(Format(Val(TmpPrnAmt), "0.00"), 11)
        If Val(TmpSWt) <> 0 Or Val(TmpPrnPcs1) <> 0 Or Trim(TmpPrnAmt) <> 0 Then
            PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(2) & ProcRec(3) & ProcRec(4))
            PrintLine(1, "----------------------------------------------")
        End If
        ProcRec(2) = ""
        ' When receipt rows carried tax, one combined GST line prints the summed tax, and then a
        ' line prints the receipt amount plus that tax.
        If Val(TmpBFixPrn) <> 0 Then
            If i = 12 Then
                ProcRec(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                ProcRec(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            ProcRec(1) = RSet("", 1)
            ProcRec(3) = RSet(Format(TmpBFixPrn, "0.00"), 20)
            PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(3))
            ProcRec(0) = LSet("", 17)
            ProcRec(1) = RSet("", 9)
            ProcRec(3) = RSet(Format(TmpBFixPrn + Val(TmpPrnAmt), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(3))
        End If
        ' BALANCE prints only when both sides have amounts. It is the issue total minus the
        ' receipt amount and tax, so 60000 against 48000 with no tax shows 12000.00.
        If Val(TmpPrnAmt) <> 0 And Val(TmpSNet) <> 0 Then
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
            PrintLine(1, "")
            ProcRec(0) = LSet("BALANCE", 17)
            ProcRec(1) = RSet("", 9)
            ProcRec(3) = RSet(Format(Val(Val(TmpSNet)) - Val((TmpBFixPrn + Val(TmpPrnAmt))), "0.00"), 20)
            PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(3))
        End If
        If Val(PrnDiscount) <> 0 Then
            ProcRec(0) = LSet("Discount", 17)
            ProcRec(1) = RSet("", 9)
            ProcRec(3) = RSet(Format(Val(PrnDiscount), "0.00"), 20)
            PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(3))
        End If
        TmpRndoff = 0
        ' This round-off uses the issue total after discount and prints only its fractional gap.
        ' For example 60000.40 rounds to 60000 and prints -0.40.
        TmpRndoff = CDbl(Format(Val(TmpSNet) - Val(PrnDiscount), "0"))
        If Not TmpRndoff = Val(TmpSNet) - Val(PrnDiscount) Then
            PrintLine(1, LSet("Round Off", 17) & Space(9) & RSet(Format(TmpRndoff - (Val(TmpSNet) - Val(PrnDiscount)), "0.00"), 20))
        End If
        TmpSAmt = 0 : TmpSAmt1 = 0
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        ' DataColl lists payment lines. Receipt-side amounts are summed into TmpSAmt, and all
        ' other amounts except issued ORDER lines go into TmpSAmt1, which feeds the order-booking
        ' balance.
        With DataColl
            For RowNo = 0 To .RowCount - 2
                ' Details is trimmed and cut to 7 characters, so the later checks against "ORDER",
                ' "CASH" and "PURCHAS" compare only that prefix.
                ProcRec(0) = LSet(Trim(.Item("Details", RowNo).Value & ""), 7)
                If (UCase(Trim(.Item("RecIss", RowNo).Value & "")) = "R") Then
                    TmpSAmt = Val(TmpSAmt) + Val(Trim(.Item("Amounts", RowNo).Value & ""))
                ElseIf UCase(Trim(ProcRec(0))) = "ORDER" And UCase(Trim(.Item("RecIss", RowNo).Value & "")) = "I" Then
                Else
                    TmpSAmt1 = Val(TmpSAmt1) + Val(Trim(.Item("Amounts", RowNo).Value & ""))
                End If
                a = Trim(.Item(0, 0).Value & "")
                If UCase(Trim(.Item("RecIss", RowNo).Value & "")) = "R" Then
                    ' On the receipt side a CASH line is relabelled "TO PAY", and every receipt
                    ' amount prints negated, so 500 shows as -500.00.
                    If UCase(Trim(ProcRec(0))) = "CASH" Then
                        ProcRec(0) = LSet("TO PAY", 7)
                    End If
                    ProcRec(1) = RSet(IIf(Val(Trim(.Item("Amounts", RowNo).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", RowNo).Value & "")) * -1, "0.00")), 11)
                Else
                    ProcRec(1) = RSet(IIf(Val(Trim(.Item("Amounts", RowNo).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", RowNo).Value & "")), "0.00")), 11)
                End If
                a = ProcRec(0) & " " & ProcRec(1)
                ' Lines starting with "PURCHAS" and received ORDER lines are not printed. Issued
                ' ORDER lines print as "ADVANCE", indented 28 spaces after the escape sequence.
                If UCase(Trim(Mid(ProcRec(0), 1, 7))) <> "PURCHAS" Then
                    If UCase(Trim(ProcRec(0))) = "ORDER" And UCase(Trim(.Item("RecIss", RowNo).Value & "")) = "R" Then
                    Else
                        If UCase(Trim(ProcRec(0))) = "ORDER" And UCase(Trim(.Item("RecIss", RowNo).Value & "")) = "I" Then ProcRec(0) = LSet(Trim("ADVANCE"), 7)
                        PrintLine(1, Chr(27) & Chr(18) & Space(28) & ProcRec(0) & ProcRec(1))
                    End If
                End If
            Next RowNo
            ' In the "ORDER BOOKING" view a Balance line prints PrnTotal minus TmpSAmt1, but only
            ' when that difference is not zero.
            If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                If Not Val(PrnTotal) - Val(TmpSAmt1) = 0 Then
                    ProcRec(0) = LSet("Balance", 7)
                    ProcRec(1) = RSet(Format((Val(PrnTotal) - Val(TmpSAmt1)), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & Space(28) & ProcRec(0) & ProcRec(1))
                End If
            End If
        End With

        If Trim(StrTMetal) <> "" Then
            PrintLine(1, "----------------------------------------------")
            ProcRec(0) = LSet(Trim(StrTMetal), 17)
            ProcRec(1) = RSet("", 9)
            ProcRec(3) = RSet(IIf(Val(NoS) = 0, "", Format(Val(NoS), "0.00")), 20)
            PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(3))
        End If

        If Val(NoS) <> 0 Then
            PrintLine(1, "----------------------------------------------")
            ProcRec(0) = LSet("Remaining", 17)
            ProcRec(1) = RSet("", 9)
            ProcRec(3) = RSet(Format(Val(Val(TmpSNet)) - Val((TmpBFixPrn + Val(TmpPrnAmt) + Val(NoS))), "0.00"), 20)
            PrintLine(1, ProcRec(0) & ProcRec(1) & ProcRec(3))
        End If
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        PrintLine(1, "")
        ' Twelve lines of escape sequences and spaces advance the paper past the printed block
        ' before the final escape sequence.
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & " " & " " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & "i")
        ' The file must be closed before the batch runs, so the text is complete when it is typed
        ' to the printer.
        FileClose(1)
        ' The batch file is written only when it does not exist, so an existing SKBill.Bat is
        ' reused unchanged. It types SKBill.txt to the Prn device and exits.
        If Dir(conset.SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        Dim NoCop As Integer, j2 As Integer, j1 As Integer
        ' The copy count comes from an input box with a default of 1, and Val of an empty reply
        ' gives 0, in which case nothing is printed.
        NoCop = Val(InputBox("Enter The Copys", "M.Ravi", 1))
        For RowNo = 1 To NoCop
            ' From the second copy on, empty nested loops pause before the batch is launched
            ' again.
            If RowNo > 1 Then
                For j2 = 1 To 10000
                    For j1 = 1 To 150000
                    Next j1
                Next j2
            End If
            ' Shell starts the batch minimized and returns at once, so each copy is a separate
            ' launch of the same file.
            Call Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
        Next RowNo
        DataSalView = Nothing
    End Sub

End Class
