' Builds a plain-text bill for the current sale and sends it to the printer through a batch file.
' RecPrintSRRP0 reads header values from row 0 of DataSalView, one customer record through
' conset.SKDATA, item rows from DataSalView and payment rows from DataColl. It writes everything
' to SKBill.txt on file number 1, in this order: shop header chosen by conset.compcode, customer
' block, bill-type heading, issued ("I") rows with their totals, received ("R") rows as a purchase
' section, then payment lines and trailer. Running totals live in locals, and NetAmount is carried
' from the sales section into the purchase and payment sections. The method also uses the
' form-level PrnDiscount and PrnTotal, and finally runs SKBill.Bat once or several times.
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports C1.Win.C1BarCode
Imports System.Management
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form
#Region "Bill Printing"

    ''' <summary>
    ''' StrEstNosPrint is printed near the end of the bill, and only for three company codes and
    ''' only when it is not blank.
    ''' </summary>
    Private Sub RecPrintSRRP0(ByVal StrEstNosPrint As String)
        Dim prnVat As Double = 0, mName As String = "", tEmpName As String = "", stnline As Integer = 0
        ' PrnDiscount is not declared in this method, so it belongs to the form; it is zeroed here
        ' so discounts from an earlier print are not added into this bill's discount line.
        PrnDiscount = 0.0
        Dim PrnTotAmount As Double, OrdStr As Double, CollAmount As Double
        Dim slNo As Integer, ChqAmt As Integer
        Dim TotStnAmt As Double, StnPcs As Double, TotNetWt As Double, StWt As Double, PrnStnWt As Double
        Dim PurTagNo As String, VatAmt As Double, TotWt As Double, TotStnWt As Double, MatClar As String
        Dim TotTaxAmt As Double, StrRemarks As String, DataRed As SqlDataReader, GrandTotal As Double, ChqDetails As String
        Dim TagNo As String, NetAmount As Double, TtlNetContWt As Double, TtlGrsContWt As Double, TtlCTPsc As Double, StnCalc As String
        Dim TotalTax As Double, RetTax As Double
        ' Inside this block every .Item call reads the sales grid; bill-wide values such as
        ' BillType, RDate, GRATE and RecIssNo are always taken from row 0.
        With DataSalView
            ' The six slots of ret are reused as column buffers for every printed line, so each
            ' print step must set all the slots it joins before calling PrintLine.
            Dim ret(5) As String
            TagNo = ""
            PurTagNo = ""
            StrRemarks = ""
            StnCalc = ""
            MatClar = ""
            ChqDetails = ""
            StnPcs = 0.0 : StWt = 0.0 : TtlCTPsc = 0.0 : TotStnWt = 0.0 : PrnStnWt = 0.0 : PrnTotAmount = 0.0
            TotStnAmt = 0.0 : TotalTax = 0.0 : TotTaxAmt = 0.0 : NetAmount = 0.0 : VatAmt = 0.0
            TtlGrsContWt = 0.0 : TtlNetContWt = 0.0 : TotWt = 0.0 : ChqAmt = 0 : GrandTotal = 0.0 : TotNetWt = 0.0
            ' PRINT NEW BILLS 
            FileOpen(1, conset.SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The shop header depends only on the company code; a code not listed in this chain
            ' gets no shop header, and the bill starts with the customer block.
            If UCase(Trim(conset.compcode)) = "SRRP0" Then
                mName = "SHOP ONE"
                ' The shop name sits between two ESC ! print-mode commands, so only the name uses
                ' the first mode and the following lines use the second; the name gets no centring
                ' spaces.
                PrintLine(1, Chr(27) & "!" & Chr(32) & Trim(mName) & Chr(27) & "!" & Chr(2))
                mName = "No. 1, First Street,"
                ' Each address line is centred on a 46-column line: a 20-character text gives (46
                ' - 20) / 2 = 13 leading spaces. A text longer than 46 characters would give a
                ' negative count, and Space would then raise an error.
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "Sample Nagar,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "SAMPLE CITY - 600 001."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "PHONE : 0000 - 000 0001"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "CELL  : 90000 00001, 90000 00002"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "GSTIN : 00AAAAA0001A1Z1"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Then
                mName = "SHOP TWO"
                PrintLine(1, Chr(27) & "!" & Chr(32) & Trim(mName) & Chr(27) & "!" & Chr(2))
                mName = "No. 2, Second Street,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "SAMPLE TOWN - 600 002."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "CELL : 90000 00003"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "GSTIN : 00AAAAA0002A1Z2"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Then
                mName = "SHOP THREE"
                PrintLine(1, Chr(27) & "!" & Chr(32) & Trim(mName) & Chr(27) & "!" & Chr(2))
                mName = "No. 3, Third Street,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "SAMPLE CITY - 600 003."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "CELL : 90000 00004"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "GSTIN : 00AAAAA0003A1Z3"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(conset.compcode)) = "SRRB2" Then
                mName = "SHOP FOUR"
                PrintLine(1, Chr(27) & "!" & Chr(32) & Trim(mName) & Chr(27) & "!" & Chr(2))
                mName = "No. 4, Fourth Street,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "SAMPLE CITY - 600 004."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "CELL : 90000 00005"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "GSTIN : 00AAAAA0004A1Z4"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "IIIII" Then
                mName = "SHOP FIVE"
                PrintLine(1, Chr(27) & "!" & Chr(32) & Trim(mName) & Chr(27) & "!" & Chr(2))
                mName = "No. 5, Sample Complex,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "Fifth Street,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "Near Sample Park,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "Sample City - 600 005."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "Ph : 0000 0000005"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "GSTIN : 00AAAAA0005A1Z5"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "RRRRR" Then
                mName = "SHOP SIX"
                PrintLine(1, Chr(27) & "!" & Chr(32) & Trim(mName) & Chr(27) & "!" & Chr(2))
                mName = "No. 6, Sixth Street,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "Sample City - 600 006."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "Ph : 0000-0000006, 90000 00006"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "GSTIN : 00AAAAA0006A1Z6"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                PrintLine(1, "----------------------------------------------")

            ElseIf UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "JJJJJ" Then
                mName = "SHOP SEVEN"
                PrintLine(1, Chr(27) & "!" & Chr(32) & Trim(mName) & Chr(27) & "!" & Chr(2))
                mName = "No. 7, SEVENTH STREET,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "SAMPLE AREA, SAMPLE CITY - 600 007."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "Ph : 90000 00007"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                mName = "GSTIN : 00AAAAA0007A1Z7"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(mName))) / 2, "0"))) & Trim(mName))
                PrintLine(1, "----------------------------------------------")
            End If
            ' The customer code goes through Val before being joined into the query, so only a
            ' number reaches the SQL text; a blank code becomes 0.
            DataRed = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), conset.MainCon)
            ' If no customer row is found, the whole customer block and its rule line are skipped,
            ' and the reader is still closed below.
            If DataRed.Read Then
                ' A blank salutation prints as "Mr/Ms"; LSet pads or truncates each customer line
                ' to exactly 38 characters.
                mName = LSet(IIf(Trim(DataRed("Salutation") & "") = "", "Mr/Ms", Trim(DataRed("Salutation") & "")) & " : " & DataRed("Cusname") & "", 38)
                PrintLine(1, Chr(27) & Chr(18) & mName)
                ' Door number and first address line are joined with ", " only when the door
                ' number is present; when both are blank the padded line trims to empty and is not
                ' printed.
                mName = LSet(IIf(Trim(DataRed("DoorNo") & "") = "", "", DataRed("DoorNo") & "" & ", ") & IIf(Trim(DataRed("add1") & "") = "", "", DataRed("add1") & ""), 38)
                If Trim(mName) <> "" Then
                    PrintLine(1, Chr(27) & Chr(18) & mName)
                End If
                mName = LSet(IIf(Trim(DataRed("add2") & "") = "", "", DataRed("add2") & ""), 38)
                If Trim(mName) <> "" Then
                    PrintLine(1, Chr(27) & Chr(18) & mName)
                End If
                mName = LSet(IIf(Trim(DataRed("add3") & "") = "", "", DataRed("add3") & ""), 38)
                If Trim(mName) <> "" Then
                    PrintLine(1, Chr(27) & Chr(18) & mName)
                End If
                mName = LSet(IIf(Trim(DataRed("area") & "") = "", "", DataRed("area") & ""), 38)
                If Trim(mName) <> "" Then
                    PrintLine(1, Chr(27) & Chr(18) & mName)
                End If
                ' City and pincode are always joined with "-", so this line never trims to empty
                ' and prints even when both fields are blank.
                mName = LSet(DataRed("city") & "" & "-" & DataRed("Pincode") & "", 38)
                If Trim(mName) <> "" Then
                    PrintLine(1, Chr(27) & Chr(18) & mName)
                End If
                mName = LSet(DataRed("Cell") & "", 38)
                If Trim(mName) <> "" Then
                    PrintLine(1, Chr(27) & Chr(18) & mName)
                End If
                PrintLine(1, "----------------------------------------------")
            End If
            ' The reader is closed on both paths, before the connection is used again by later
            ' code.
            DataRed.Close()
            ' Worn-out, sales-return, purchase and exchange bills get a centred title but no bill
            ' number, and use the purity column layout; all other bill types fall to the invoice
            ' or estimate heading.
            If UCase(Trim(.Item("BillType", 0).Value & "")) = "PU" Then
                PrintLine(1, Chr(27) & "!" & Chr(32) & Space(2) & "WORN_OUT " & Chr(27) & "!" & Chr(1))
                PrintLine(1, "----------------------------------------------")
                ' Date and time come from the first grid row; "hh:mm tt" gives 12-hour time with
                ' AM/PM.
                PrintLine(1, "DATE : " & Format(.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(.Item("UpTime", 0).Value, "hh:mm tt"))
                ' The gold rate is padded to 11 characters so the silver rate always starts at the
                ' same column.
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "SR" Then
                PrintLine(1, Chr(27) & "!" & Chr(32) & Space(2) & "SALES RETURN " & Chr(27) & "!" & Chr(1))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DATE : " & Format(.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(.Item("UpTime", 0).Value, "hh:mm tt"))
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "PUR" Then
                PrintLine(1, Chr(27) & "!" & Chr(32) & Space(2) & "PURCHASE " & Chr(27) & "!" & Chr(1))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DATE : " & Format(.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(.Item("UpTime", 0).Value, "hh:mm tt"))
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")

            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "EXR" Then
                ' Exchange bills print the same purchase title and columns as PUR bills.
                PrintLine(1, Chr(27) & "!" & Chr(32) & Space(2) & "PURCHASE " & Chr(27) & "!" & Chr(1))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DATE : " & Format(.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(.Item("UpTime", 0).Value, "hh:mm tt"))
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            Else
                ' Only the listed company codes print the word INVOICE; every other code prints
                ' ESTIMATE with the same layout.
                If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Then
                    mName = " INVOICE "
                Else
                    mName = "ESTIMATE "
                End If
                ' Here only the text length is halved before subtracting from 17: "ESTIMATE" has 8
                ' characters, giving 17 - 4 = 13 leading spaces before the print-mode command.
                PrintLine(1, Space(CInt(Format(17 - Len(Trim(mName)) / 2, "0"))) & Chr(27) & "!" & " " & Trim(mName) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "NO   : " & Trim(.Item("RecIssNo", 0).Value & ""))
                PrintLine(1, "DATE : " & Format(.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(.Item("UpTime", 0).Value, "hh:mm tt"))
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                ' Columns of the sales layout: description and weights, wastage, making-charge
                ' rate, and amount.
                PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            End If
            slNo = 0
            ' The loop stops at RowCount - 2, so the grid's last row is never read; this loop
            ' handles only issued rows, and the received rows are printed by the second loop
            ' below.
            For slNo = 0 To .RowCount - 2
                If UCase(Trim(.Item("RecIss", slNo).Value & "")) = "I" Then

                    ' Rows sharing a StoneLine value form one item group. When the value changes
                    ' from a non-zero previous one, the finished group's summary line (tag,
                    ' pieces, summed amount) is printed first; for StoneLine 1, 1, 2 the summary
                    ' of group 1 prints on reaching the third row. The first row never triggers
                    ' this because stnline starts at 0.
                    If Val(.Item("StoneLine", slNo).Value & "") <> stnline And stnline <> 0 Then
                        ret(0) = LSet(TagNo, 17) : ret(1) = RSet(StnPcs, 9) : ret(2) = LSet(" Pcs", 9) : ret(3) = RSet(Format(Val(PrnTotAmount), "0.00"), 11)
                        PrintLine(1, ret(0) & ret(1) & ret(2) & ret(3))
                        If Val(PrnStnWt) > 0.0 Then
                            PrintLine(1, "[PS] " & Format(Val(PrnStnWt), "0.000"))
                        End If
                        TagNo = "" : StnPcs = 0 : StnCalc = "" : PrnTotAmount = 0
                        ' tEmpName still holds the previous group's salesperson here, because it
                        ' is only refreshed after this block; moving that assignment above would
                        ' print the wrong name.
                        PrintLine(1, "[E-" & tEmpName & "]")
                        PrintLine(1, "")
                    End If
                    StrRemarks = .Item("Remarks", slNo).Value & ""
                    tEmpName = Trim(.Item("SalesSHName", slNo).Value & "")
                    ' A blank StoneCalc marks the main metal row of a group; "P", "C" and "G" mark
                    ' stone or diamond rows priced per piece, by carat, or by gram.
                    If Trim(.Item("StoneCalc", slNo).Value & "") = "" Then
                        ' For metal codes G, D and P the karat name is added in brackets after a
                        ' 23-character item name, except for the company codes listed below, which
                        ' print the 29-character name alone.
                        If UCase(.Item("Metal", slNo).Value & "") = "G" Or UCase(.Item("Metal", slNo).Value & "") = "D" Or UCase(.Item("Metal", slNo).Value & "") = "P" Then

                            If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                                ret(0) = LSet(.Item("ItemName", slNo).Value & "", 29)
                            Else
                                ret(0) = LSet(.Item("ItemName", slNo).Value & "", 23) & "(" & LSet(.Item("KaratName", slNo).Value & "", 4) & ")"
                            End If
                        Else
                            ret(0) = LSet(.Item("ItemName", slNo).Value & "", 29)
                        End If
                        ret(1) = RSet("@" & .Item("Rate", slNo).Value & "", 8)
                        ' A row without a tag id is shown with the tag "[H]" on its group summary
                        ' line.
                        TagNo = Trim(.Item("TagId", slNo).Value & "")
                        PrnStnWt = Val(.Item("PSWt", slNo).Value & "")
                        If Trim(TagNo) = "" Then TagNo = "[H]"
                        ' StnCalc is only checked after the loop, to decide whether a last group
                        ' summary must still be printed.
                        StnCalc = Trim(.Item("TagTypeName", slNo).Value & "")
                        StnPcs = Val(.Item("Pieces", slNo).Value & "")
                        ' Pieces and weights are added to the bill totals only for main metal
                        ' rows, never for stone rows.
                        TtlCTPsc = TtlCTPsc + StnPcs
                        TtlGrsContWt = TtlGrsContWt + Val(.Item("Weight", slNo).Value & "")
                        TtlNetContWt = TtlNetContWt + Val(.Item("NetWeight", slNo).Value & "")
                        PrintLine(1, ret(0) & ret(1))
                        ' A zero gross weight prints as blanks instead of 0.000; the same
                        ' blank-on-zero rule is used for most columns below.
                        ret(0) = LSet("Grs.Wt", 9) : ret(1) = RSet(IIf(Val(.Item("Weight", slNo).Value & "") = 0.0, "", Format(Val(.Item("Weight", slNo).Value & ""), "0.000")), 9)
                        PrintLine(1, ret(0) & ret(1))
                        ' The less-weight line appears only for a positive value, so a zero or
                        ' negative entry leaves it out.
                        If Val(.Item("LESSWEIGHT", slNo).Value & "") > 0.0 Then
                            ret(0) = LSet("LessWt", 9) : ret(1) = RSet(IIf(Val(.Item("LESSWEIGHT", slNo).Value & "") = 0.0, "", Format(Val(.Item("LESSWEIGHT", slNo).Value & ""), "0.000")), 9) : PrintLine(1, ret(0) & ret(1))
                        End If
                        ret(0) = LSet("Net.Wt", 9) : ret(1) = RSet(IIf(Val(.Item("NetWeight", slNo).Value & "") = 0.0, "", Format(Val(.Item("NetWeight", slNo).Value & ""), "0.000")), 9)
                        'ADD WAST PER 28/12/2022
                        If UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                            If Val(.Item("ValueAdd", slNo).Value & "") = 0.0 Then
                                ret(2) = RSet(IIf(Val(.Item("Wastage", slNo).Value & "") = 0.0, "", Format(Val(.Item("Wastage", slNo).Value & ""), "0.000")), 8)
                            Else
                                If UCase(.Item("Metal", slNo).Value & "") = "G" Then
                                    ret(2) = RSet(IIf(Val(.Item("ValueAdd", slNo).Value & "") = 0.0, "", Format(Val(.Item("ValueAdd", slNo).Value & ""), "0.00") & "%"), 8)
                                Else

                                    ret(2) = RSet(IIf(Val(.Item("ValueAdd", slNo).Value & "") = 0.0, "", Format(Val(.Item("ValueAdd", slNo).Value & ""), "0.00")), 8)
                                End If
                            End If
                        Else
                            ret(2) = RSet(IIf(Val(.Item("Wastage", slNo).Value & "") = 0.0, "", Format(Val(.Item("Wastage", slNo).Value & ""), "0.000")), 8)
                        End If
                        ret(3) = RSet(IIf(Val(.Item("MakCharge", slNo).Value & "") + Val(.Item("HM", slNo).Value & "") + Val(.Item("OTHERS", slNo).Value & "") = 0.0, "", Format(Val(.Item("MakCharge", slNo).Value & "") + Val(.Item("HM", slNo).Value & "") + Val(.Item("OTHERS", slNo).Value & ""), "0")), 8)
                        ret(3) = LSet("", 11)
                        ' The making-charge rate shown is the first non-zero of per-piece,
                        ' per-gram, fixed and percentage, in that order; a percentage rate gets a
                        ' trailing "%".
                        If Val(.Item("MakCharge", slNo).Value & "") <> 0.0 Then
                            If Val(.Item("MCPCS", slNo).Value & "") <> 0.0 Then
                                ret(3) = RSet("@" & Format(Val(.Item("MCPCS", slNo).Value & ""), "0.00"), 11)
                            ElseIf Val(.Item("MCGM", slNo).Value & "") <> 0.0 Then
                                ret(3) = RSet("@" & Format(Val(.Item("MCGM", slNo).Value & ""), "0.00"), 11)
                            ElseIf Val(.Item("MCFIX", slNo).Value & "") <> 0.0 Then
                                ret(3) = RSet("@" & Format(Val(.Item("MCFIX", slNo).Value & ""), "0.00"), 11)
                            ElseIf Val(.Item("MCPER", slNo).Value & "") <> 0.0 Then
                                ret(3) = RSet("@" & Format(Val(.Item("MCPER", slNo).Value & ""), "0.00") & "%", 11)
                            End If
                        End If
                        If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                            ret(4) = RSet(IIf(Val(.Item("Amtbeforedisc", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value) - Val(.Item("MakCharge", slNo).Value & "") - Val(.Item("HM", slNo).Value & "") - Val(.Item("OTHERS", slNo).Value & "") = 0.0, "", Format(Val(.Item("Amtbeforedisc", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value) - Val(.Item("MakCharge", slNo).Value & "") - Val(.Item("HM", slNo).Value & "") - Val(.Item("OTHERS", slNo).Value & ""), "0.00")), 11)
                        Else
                            ret(4) = RSet(IIf(Val(.Item("Amount", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value) - Val(.Item("MakCharge", slNo).Value & "") - Val(.Item("HM", slNo).Value & "") - Val(.Item("OTHERS", slNo).Value & "") = 0.0, "", Format(Val(.Item("Amount", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value) - Val(.Item("MakCharge", slNo).Value & "") - Val(.Item("HM", slNo).Value & "") - Val(.Item("OTHERS", slNo).Value & ""), "0.00")), 11)
                        End If
                        ' The net-weight line carries the label, net weight, wastage text and
                        ' making-charge rate; the row's amount is not printed here but appears in
                        ' the group summary.
                        PrintLine(1, ret(0) & ret(1) & ret(2) & ret(3))
                        ' The hallmark line names the charge basis from the first non-zero of
                        ' HMPCS, HMGM, HMFIX and HMPER and always prints the HM amount; a fixed
                        ' charge shows no rate.
                        If Val(.Item("HM", slNo).Value & "") <> 0.0 Then
                            ret(0) = LSet("Hallmark", 9)
                            If Val(.Item("HMPCS", slNo).Value & "") <> 0.0 Then
                                ret(1) = RSet("PER PCS", 9)
                                ret(2) = RSet(IIf(Val(.Item("HMPCS", slNo).Value & "") = 0.0, "", Format(Val(.Item("HMPCS", slNo).Value & ""), "0.00")), 8)
                            ElseIf Val(.Item("HMGM", slNo).Value & "") <> 0.0 Then
                                ret(1) = RSet("PER GM", 9)
                                ret(2) = RSet(IIf(Val(.Item("HMGM", slNo).Value & "") = 0.0, "", Format(Val(.Item("HMGM", slNo).Value & ""), "0.00")), 8)
                            ElseIf Val(.Item("HMFIX", slNo).Value & "") <> 0.0 Then
                                ret(1) = RSet("FIX", 9) : ret(2) = ""
                            ElseIf Val(.Item("HMPER", slNo).Value & "") <> 0.0 Then
                                ret(1) = RSet("HM %", 9)
                                ret(2) = RSet(IIf(Val(.Item("HMPER", slNo).Value & "") = 0.0, "", Format(Val(.Item("HMPER", slNo).Value & ""), "0.00")), 8)
                            Else
                                ret(1) = RSet("", 9) : ret(2) = RSet("", 9)
                            End If
                            ret(4) = RSet(IIf(Val(.Item("HM", slNo).Value & "") = 0.0, "", Format(Val(.Item("HM", slNo).Value & ""), "0.00")), 11)
                            PrintLine(1, ret(0) & ret(1) & ret(2) & ret(4))
                        End If
                        If Val(.Item("OTHERS", slNo).Value & "") <> 0.0 Then
                            ret(0) = LSet("OTHERS", 9) : ret(1) = RSet("", 9) : ret(2) = RSet("", 9)
                            ret(4) = RSet(IIf(Val(.Item("OTHERS", slNo).Value & "") = 0.0, "", Format(Val(.Item("OTHERS", slNo).Value & ""), "0.00")), 11)
                            PrintLine(1, ret(0) & ret(1) & ret(2) & ret(4))
                        End If

                        ' For the listed codes the amount that is summed is the value before
                        ' discount minus stone and diamond amounts, plus the tax lost to discount:
                        ' 50000 - 2000 - 0 + (1500 - 1470) gives 48030.00. Stone values are
                        ' removed because stone rows add their own Amount.
                        If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                            If Val(.Item("TaxBeforeDisc", slNo).Value & "") <> 0.0 Then
                                ret(4) = RSet(IIf(Val(.Item("AmtBeforeDisc", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value) + Val(Val(.Item("TaxBeforeDisc", slNo).Value & "") - Val(.Item("Tax", slNo).Value & "")) = 0.0, "", Format(Val(.Item("AmtBeforeDisc", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value) + Val(Val(.Item("TaxBeforeDisc", slNo).Value & "") - Val(.Item("Tax", slNo).Value & "")), "0.00")), 11)

                            Else
                                ret(4) = RSet(IIf(Val(.Item("AmtBeforeDisc", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value) = 0.0, "", Format(Val(.Item("AmtBeforeDisc", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value), "0.00")), 11)

                            End If
                        Else
                            ' Other company codes sum the row Amount less stone and diamond
                            ' amounts, with no before-discount adjustment.
                            ret(4) = RSet(IIf(Val(.Item("Amount", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value) = 0.0, "", Format(Val(.Item("Amount", slNo).Value) - Val(.Item("StoneAmt", slNo).Value) - Val(.Item("DiamondAmt", slNo).Value), "0.00")), 11)
                        End If

                    ElseIf Trim(.Item("StoneCalc", slNo).Value & "") = "P" Then
                        ret(0) = LSet(.Item("ItemName", slNo).Value & "", 9)
                        ' This one named charge item prints with its weight and rate columns
                        ' blank, leaving only its amount.
                        If UCase(Trim(.Item("ItemName", slNo).Value & "")) = "IGI CHARGES" Then
                            ret(1) = RSet("", 9) : ret(2) = RSet("", 8)
                        Else
                            ' Stone pieces show with one decimal; without pieces the stone weight
                            ' shows with a "G" prefix, so 0 pieces and 0.35 weight prints
                            ' "G0.350".
                            ret(1) = RSet(IIf(Val(.Item("Pieces", slNo).Value & "") = 0.0, IIf(Val(.Item("stnwt", slNo).Value & "") = 0.0, "", "G" & Format(Val(.Item("stnwt", slNo).Value & ""), "0.000")), Format(Val(.Item("Pieces", slNo).Value & ""), "0.0")), 9)
                            ret(2) = RSet(IIf(Val(.Item("Rate", slNo).Value & "") = 0.0, "", Format(Val(.Item("Rate", slNo).Value & ""), "0")), 8)
                        End If
                        ret(4) = RSet(IIf(Val(.Item("Amount", slNo).Value & "") = 0.0, "", Format(Val(.Item("Amount", slNo).Value & ""), "0.00")), 11)
                        PrintLine(1, ret(0) & ret(1) & ret(2) & ret(4))

                    ElseIf Trim(.Item("StoneCalc", slNo).Value & "") = "C" Then
                        ret(0) = LSet(.Item("ItemName", slNo).Value, 9)
                        ret(1) = RSet("", 9) : ret(2) = RSet("", 8)
                        ret(4) = RSet(IIf(Val(.Item("Amount", slNo).Value & "") = 0.0, "", Format(Val(.Item("Amount", slNo).Value & ""), "0.00")), 11)
                        PrintLine(1, ret(0) & ret(1) & ret(2) & ret(4))
                        ' Carat-priced stones take a second line: pieces and carat weight padded
                        ' to 18 characters, then the rate, e.g. "Pcs 12 Ct 0.450" followed by the
                        ' right-aligned rate.
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", slNo).Value & "") = 0.0, "", "Pcs " & Val(.Item("Pieces", slNo).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", slNo).Value & "") = 0.0, "", "Ct " & Format(Val(.Item("DiaWtCt", slNo).Value & ""), "0.000")), 18) & RSet(IIf(Val(.Item("Rate", slNo).Value & "") = 0.0, "", Format(Val(.Item("Rate", slNo).Value & ""), "0")), 8))
                    ElseIf Trim(.Item("StoneCalc", slNo).Value & "") = "G" Then
                        ret(0) = LSet(.Item("ItemName", slNo).Value, 9)
                        ret(1) = RSet(IIf(Val(.Item("stnwt", slNo).Value & "") = 0.0, "", "G" & Format(Val(.Item("stnwt", slNo).Value & ""), "0.000")), 9)
                        ret(2) = RSet(IIf(Val(.Item("Rate", slNo).Value & "") = 0.0, "", Format(Val(.Item("Rate", slNo).Value & ""), "0")), 8)
                        ret(4) = RSet(IIf(Val(.Item("Amount", slNo).Value & "") = 0.0, "", Format(Val(.Item("Amount", slNo).Value & ""), "0.00")), 11)
                        PrintLine(1, ret(0) & ret(1) & ret(2) & ret(4))
                    End If

                    ' Amounts are summed by parsing the padded text in ret(4); Val skips the
                    ' leading spaces and a blank zero column adds 0. This works because "0.00"
                    ' formatting adds no thousands separators.
                    PrnTotAmount = Val(PrnTotAmount) + Val(ret(4))
                    NetAmount = Val(NetAmount) + Val(ret(4))
                    ' Tax is added only from rows whose Sno is 0, so other rows in a group do not
                    ' add tax a second time.
                    If Val(.Item("Sno", slNo).Value & "") = 0.0 Then TotalTax = Val(TotalTax) + Val(.Item("Tax", slNo).Value & "")
                    PrnDiscount = PrnDiscount + Val(.Item("Discount", slNo).Value & "")
                    ' stnline is updated only for issued rows, so received rows in between do not
                    ' break a sales group.
                    stnline = Val(.Item("StoneLine", slNo).Value & "")
                End If
            Next
            ' The loop prints a group only when the next one starts, so the last group's summary
            ' is printed here if it holds any amount, pieces, tag type or tag.
            ret(0) = LSet(TagNo, 17) : ret(1) = RSet(StnPcs, 9) : ret(2) = LSet(" Pcs", 9) : ret(3) = RSet(Format(Val(PrnTotAmount), "0.00"), 11)
            If Val(PrnTotAmount) <> 0.0 Or Val(StnPcs) <> 0.0 Or Trim(StnCalc) <> "" Or Trim(TagNo) <> "" Then
                PrintLine(1, ret(0) & ret(1) & ret(2) & ret(3))
                If Val(PrnStnWt) > 0.0 Then
                    PrintLine(1, "[PS] " & Format(Val(PrnStnWt), "0.000"))
                End If
                PrintLine(1, "[E-" & tEmpName & "]")
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TtlGrsContWt), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            ElseIf Val(TtlGrsContWt) <> 0.0 Or Val(TtlCTPsc) <> 0.0 Or Trim(NetAmount) <> 0.0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TtlGrsContWt), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
            TagNo = "" : StnPcs = 0 : StnCalc = "" : PrnTotAmount = 0
            ret(0) = LSet("Tot.Wt", 9)
            ' The total line shows net weight ("Total" when zero), total pieces and the summed
            ' sales amount, padded to widths 9, 8 and 20.
            ret(1) = RSet(IIf(Val(TtlNetContWt) = 0.0, "Total", Format(Val(TtlNetContWt), "0.000")), 9)
            ret(2) = RSet(TtlCTPsc, 8)
            ret(3) = RSet(Format(Val(NetAmount), "0.00"), 20)
            If Val(TtlGrsContWt) <> 0.0 Or Val(TtlCTPsc) <> 0.0 Or Trim(NetAmount) <> 0.0 Then
                PrintLine(1, ret(0) & ret(1) & ret(2) & ret(3))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
            ' Only these company codes print the summed row discounts as a separate DISCOUNT line.
            If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Then
                If PrnDiscount <> 0.0 Then
                    ret(0) = LSet("DISCOUNT", 25) : ret(1) = RSet("", 1)
                    ret(3) = RSet(Format(PrnDiscount, "0.00"), 20)
                    PrintLine(1, ret(0) & ret(1) & ret(3))
                End If
            End If


            If Val(TotalTax) <> 0.0 Then
                ' For these codes the summed tax is printed as a single line under the DISCOUNT
                ' label; other codes split it into two equal halves.
                If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                    ret(0) = LSet("DISCOUNT", 25) : ret(1) = RSet("", 1)
                    ret(3) = RSet(Format(TotalTax, "0.00"), 20)
                    PrintLine(1, ret(0) & ret(1) & ret(3))
                Else
                    If prnVat = 12 Then
                        ' Each half is printed separately, e.g. a tax total of 300 gives two lines
                        ' of 150.00.
                        ret(0) = LSet("CGST 6%", 25) : ret(1) = RSet("", 1) : ret(3) = RSet(Format(Val(TotalTax) / 2, "0.00"), 20)
                        PrintLine(1, ret(0) & ret(1) & ret(3))
                        ret(0) = LSet("SGST 6%", 25) : ret(1) = RSet("", 1) : ret(3) = RSet(Format(Val(TotalTax) / 2, "0.00"), 20)
                        PrintLine(1, ret(0) & ret(1) & ret(3))
                    Else
                        ret(0) = LSet("CGST 1.5%", 25) : ret(1) = RSet("", 1) : ret(3) = RSet(Format(Val(TotalTax) / 2, "0.00"), 20)
                        PrintLine(1, ret(0) & ret(1) & ret(3))
                        ret(0) = LSet("SGST 1.5%", 25) : ret(1) = RSet("", 1) : ret(3) = RSet(Format(Val(TotalTax) / 2, "0.00"), 20)
                        PrintLine(1, ret(0) & ret(1) & ret(3))
                    End If
                End If
            End If
            ' A rounded grand total is printed only when there is tax or discount; otherwise the
            ' total line above stands as the bill total.
            If Val(TotalTax) <> 0.0 Or Val(PrnDiscount) <> 0.0 Then
                ret(0) = LSet("TOTAL", 17) : ret(1) = RSet("", 9) : RetTax = 0.0
                If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                    ' For these codes the tax is negated, so the rounded total becomes the net
                    ' amount minus the tax sum: 48030 - 300 gives 47730.
                    TotalTax = Val(TotalTax) * -1
                    RetTax = Format(Val(TotalTax) + Val(NetAmount), "0")
                ElseIf UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Then
                    ' These codes take the discount off before rounding: 48030 + 1440.90 - 500
                    ' gives 48970.90, which rounds to 48971.
                    RetTax = Format(Val(TotalTax) + Val(Val(NetAmount) - Val(PrnDiscount)), "0")
                Else
                    RetTax = Format(Val(TotalTax) + Val(NetAmount), "0")
                End If
                ' The Round Off line shows the rounded total minus the exact sum, 48971 - 48970.90
                ' giving 0.10, and is left out when no rounding happened.
                If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Then
                    If RetTax <> Val(TotalTax) + Val(Val(NetAmount) - Val(PrnDiscount)) Then
                        PrintLine(1, LSet("Round Off", 26) & RSet(Format(RetTax - (Val(TotalTax) + Val(Val(NetAmount) - Val(PrnDiscount))), "0.00"), 20))
                    End If
                Else
                    If RetTax <> Val(TotalTax) + Val(NetAmount) Then
                        PrintLine(1, LSet("Round Off", 26) & RSet(Format(RetTax - (Val(TotalTax) + Val(NetAmount)), "0.00"), 20))
                    End If
                End If
                ' From here on NetAmount holds the rounded total, so the payment section below
                ' uses the rounded figure.
                NetAmount = RetTax
                ret(3) = RSet(Format(Val(NetAmount), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, ret(0) & ret(1) & ret(3))
            End If
            StrRemarks = ""
            ' stnline is reset so that the purchase loop starts its own grouping and does not
            ' close a sales group.
            stnline = 0

            '''''''''''''''' Purchase 
            For slNo = 0 To .RowCount - 2
                ' This loop prints only received rows, which form the purchase or worn-out
                ' section.
                If UCase(Trim(.Item("RecIss", slNo).Value & "")) = "R" Then
                    ' When the bill already has a sales amount, a PURCHASE sub-heading with purity
                    ' columns is printed before the first purchase row; bills without sales rely
                    ' on the heading printed at the top.
                    If Val(NetAmount) <> 0.0 And VatAmt = 0.0 Then PrintLine(1, "") : PrintLine(1, "PURCHASE") : PrintLine(1, "----------------------------------------------") : PrintLine(1, "DESC/WT                        PURITY   AMOUNT") : PrintLine(1, "----------------------------------------------")
                    ' Same group-break rule as the sales loop: a change of non-zero StoneLine
                    ' prints the previous purchase group's pieces and summed amount.
                    If Val(.Item("StoneLine", slNo).Value & "") <> stnline And stnline <> 0 Then
                        ret(0) = LSet("", 17) : ret(1) = RSet(StWt, 9) : ret(2) = RSet("", 9) : ret(3) = RSet(Format(Val(TotStnAmt), "0.00"), 11)
                        PrintLine(1, ret(0) & ret(1) & ret(2) & ret(3))
                        PurTagNo = "" : StWt = 0 : MatClar = "" : TotStnAmt = 0
                        PrintLine(1, "")
                    End If
                    StrRemarks = .Item("Remarks", slNo).Value & ""
                    If Trim(.Item("StoneCalc", slNo).Value & "") = "" Then
                        '###################################################################################################'
                        ret(0) = LSet(IIf(Trim(StrRemarks) = "", IIf(Trim(.Item("ItemName", slNo).Value & "") = "", .Item("StockType", slNo).Value & "", Trim(.Item("ItemName", slNo).Value & "")), StrRemarks & IIf(Trim(.Item("ItemName", slNo).Value & "") = "", .Item("StockType", slNo).Value & "", Trim(.Item("ItemName", slNo).Value & ""))), 29)
                        ret(1) = LSet("@" & .Item("Rate", slNo).Value & "", 10)
                        '**************************************************************************************************'
                        PurTagNo = Trim(.Item("TagId", slNo).Value & "")
                        ' Worn-out silver at 100 purity prints no purity; any other purity prints
                        ' as a percentage, so 91.6 prints "91.6%".
                        If Trim(.Item("StockType", slNo).Value & "") = "WORN OUT SILVER" Then
                            If Val(Trim(.Item("Purity", slNo).Value & "")) = 100.0 Then
                                MatClar = ""
                            Else
                                MatClar = Val(Trim(.Item("Purity", slNo).Value & "")) & "%"
                            End If
                        Else
                            MatClar = Val(Trim(.Item("Purity", slNo).Value & "")) & "%"
                        End If

                        ' Despite its name StWt holds the row's pieces, and TotStnWt therefore
                        ' sums pieces.
                        StWt = Val(.Item("Pieces", slNo).Value & "")
                        TotStnWt += StWt
                        TotWt += Val(.Item("Weight", slNo).Value & "")
                        ' Each net weight is rounded to three decimals before it is added, so the
                        ' printed total matches the sum of the printed row weights.
                        TotNetWt = TotNetWt + Val(Format(Val(.Item("NetWeight", slNo).Value & ""), "0.000"))
                        PrintLine(1, ret(0) & RSet(MatClar, 8))
                        ret(0) = RSet("", 8) : ret(1) = RSet(IIf(Val(.Item("Weight", slNo).Value & "") = 0.0, "", Format(Val(.Item("Weight", slNo).Value & ""), "0.000")), 9)
                        ' For these codes the second column shows wastage weight, or less weight
                        ' when wastage is zero; other codes show WasPer with "%" when set, else
                        ' the wastage weight.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                            ret(2) = RSet(IIf(Val(.Item("Wastage", slNo).Value & "") = 0.0, "", Format(Val(.Item("Wastage", slNo).Value & ""), "0.000")), 9)
                            If Trim(ret(2)) = "" Then ret(2) = RSet(IIf(Val(.Item("LESSWEIGHT", slNo).Value & "") = 0.0, "", Format(Val(.Item("LESSWEIGHT", slNo).Value & ""), "0.000")), 9)
                        Else
                            If Val(.Item("WasPer", slNo).Value & "") <> 0.0 Then
                                ret(2) = RSet(.Item("WasPer", slNo).Value & "%", 9)
                            Else
                                ret(2) = RSet(IIf(Val(.Item("Wastage", slNo).Value & "") = 0.0, "", Format(Val(.Item("Wastage", slNo).Value & ""), "0.000")), 9)
                            End If
                        End If
                        ret(3) = RSet(IIf(Val(.Item("MakCharge", slNo).Value & "") + Val(.Item("HM", slNo).Value & "") + Val(.Item("OTHERS", slNo).Value & "") = 0.0, "", Format(Val(.Item("MakCharge", slNo).Value & "") + Val(.Item("HM", slNo).Value & "") + Val(.Item("OTHERS", slNo).Value & ""), "0")), 8)
                        ret(3) = RSet(IIf(Val(.Item("NetWeight", slNo).Value & "") = 0.0, "", Format(Val(.Item("NetWeight", slNo).Value & ""), "0.000")), 8)
                        ret(4) = RSet("@" & .Item("Rate", slNo).Value & "", 11)
                        ' The weight line holds gross weight, wastage text, net weight and
                        ' "@rate"; the row amount is not printed here but appears in the group
                        ' summary.
                        PrintLine(1, ret(1) & ret(2) & ret(3) & ret(4))

                        ' The purchase row amount is its Amount less stone and diamond amounts,
                        ' since stone rows add their own amounts to the group.
                        ret(4) = RSet(IIf(Val(.Item("Amount", slNo).Value & "") - Val(.Item("StoneAmt", slNo).Value & "") - Val(.Item("DiamondAmt", slNo).Value & "") = 0.0, "", Format(Val(.Item("Amount", slNo).Value & "") - Val(.Item("StoneAmt", slNo).Value & "") - Val(.Item("DiamondAmt", slNo).Value & ""), "0.00")), 11)

                        '**************************************************************************************************'
                    ElseIf Trim(.Item("StoneCalc", slNo).Value & "") = "P" Then
                        ' Purchase stone rows priced per piece show only pieces, with no
                        ' gram-weight fallback, unlike the sales section.
                        ret(0) = LSet(.Item("ItemName", slNo).Value, 9)
                        ret(1) = RSet(IIf(Val(.Item("Pieces", slNo).Value & "") = 0.0, "", Format(Val(.Item("Pieces", slNo).Value & ""), "0.0")), 9)
                        ret(2) = RSet(IIf(Val(.Item("Rate", slNo).Value & "") = 0.0, "", Format(Val(.Item("Rate", slNo).Value & ""), "0")), 8)
                        ret(4) = RSet(IIf(Val(.Item("Amount", slNo).Value & "") = 0.0, "", Format(Val(.Item("Amount", slNo).Value & ""), "0.00")), 11)
                        PrintLine(1, ret(0) & ret(1) & ret(2) & ret(4))
                    ElseIf Trim(.Item("StoneCalc", slNo).Value & "") = "C" Then
                        ret(0) = LSet(.Item("ItemName", slNo).Value, 9)
                        ret(1) = RSet("", 9) : ret(2) = RSet("", 8)
                        ret(4) = RSet(IIf(Val(.Item("Amount", slNo).Value & "") = 0.0, "", Format(Val(.Item("Amount", slNo).Value & ""), "0.00")), 11)
                        PrintLine(1, ret(0) & ret(1) & ret(2) & ret(4))
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", slNo).Value & "") = 0.0, "", "Pcs " & Val(.Item("Pieces", slNo).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", slNo).Value & "") = 0.0, "", "Ct " & Format(Val(.Item("DiaWtCt", slNo).Value & ""), "0.000")), 18) & RSet(IIf(Val(.Item("Rate", slNo).Value & "") = 0.0, "", Format(Val(.Item("Rate", slNo).Value & ""), "0")), 8))
                    ElseIf Trim(.Item("StoneCalc", slNo).Value & "") = "G" Then
                        ret(0) = LSet(.Item("ItemName", slNo).Value, 9)
                        ret(1) = RSet(IIf(Val(.Item("StnWt", slNo).Value & "") = 0.0, "", "G" & Format(Val(.Item("StnWt", slNo).Value & ""), "0.000")), 9)
                        ret(2) = RSet(IIf(Val(.Item("Rate", slNo).Value & "") = 0.0, "", Format(Val(.Item("Rate", slNo).Value & ""), "0")), 8)
                        ret(4) = RSet(IIf(Val(.Item("Amount", slNo).Value & "") = 0.0, "", Format(Val(.Item("Amount", slNo).Value & ""), "0.00")), 11)
                        PrintLine(1, ret(0) & ret(1) & ret(2) & ret(4))
                    End If
                    ' TotStnAmt is the current group's amount, VatAmt the whole purchase amount,
                    ' and TotTaxAmt adds every received row's tax without the Sno check used for
                    ' sales.
                    TotStnAmt = Val(TotStnAmt) + Val(ret(4))
                    VatAmt = Val(VatAmt) + Val(ret(4))
                    TotTaxAmt = Val(TotTaxAmt) + Val(.Item("Tax", slNo).Value & "")
                    stnline = Val(.Item("StoneLine", slNo).Value & "")
                End If
            Next
            ' As in the sales section, the last purchase group is printed here because the loop
            ' only prints a group when the next one begins.
            ret(0) = LSet("", 17) : ret(1) = RSet(StWt, 9) : ret(2) = RSet("", 9) : ret(3) = RSet(Format(Val(TotStnAmt), "0.00"), 11)
            If Val(TotStnAmt) <> 0.0 Or Val(StWt) <> 0.0 Or Trim(MatClar) <> "" Or Trim(PurTagNo) <> "" Then
                PrintLine(1, ret(0) & ret(1) & ret(2) & ret(3))
                PrintLine(1, "----------------------------------------------")
            End If
            PurTagNo = "" : StWt = 0 : MatClar = "" : TotStnAmt = 0
            ret(0) = LSet("Total", 8)
            ' The purchase total line prints gross weight, net weight, pieces and amount, in that
            ' order; zero weights print as "Total".
            ret(0) = RSet(IIf(Val(TotWt) = 0.0, "Total", Format(Val(TotWt), "0.000")), 9)
            ret(2) = RSet(IIf(Val(TotNetWt) = 0.0, "Total", Format(Val(TotNetWt), "0.000")), 9)
            ret(1) = RSet(TotStnWt, 8)
            ret(3) = RSet(Format(Val(VatAmt), "0.00"), 20)
            If Val(TotWt) <> 0.0 Or Val(TotStnWt) <> 0.0 Or Trim(VatAmt) <> 0.0 Then
                PrintLine(1, ret(0) & ret(2) & ret(1) & ret(3))
            End If
            ret(2) = ""
            ' Purchase tax prints as one combined line followed by the purchase amount with tax,
            ' e.g. 20000.00 + 300.00 printed as 20300.00.
            If Val(TotTaxAmt) <> 0.0 Then
                If prnVat = 12 Then
                    ret(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    ret(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                ret(1) = RSet("", 1) : ret(3) = RSet(Format(TotTaxAmt, "0.00"), 20)
                PrintLine(1, ret(0) & ret(1) & ret(3))
                ret(0) = LSet("", 17) : ret(1) = RSet("", 9) : ret(3) = RSet(Format(TotTaxAmt + Val(VatAmt), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, ret(0) & ret(1) & ret(3))
            End If
            ' OrdStr sums received payment amounts and CollAmount sums all other payment rows
            ' except issued ORDER rows.
            OrdStr = 0 : CollAmount = 0
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
            ' This nested block switches .Item to the payment grid; the sales grid becomes the
            ' target again after End With.
            With DataColl
                For slNo = 0 To .RowCount - 2
                    If UCase(Trim(.Item("RecIss", slNo).Value & "")) = "R" Then
                        OrdStr = Val(OrdStr) + Val(Trim(.Item("Amounts", slNo).Value & ""))
                    Else
                        If UCase(Trim(.Item("Details", slNo).Value & "")) = "ORDER" And UCase(Trim(.Item("RecIss", slNo).Value & "")) = "I" Then
                        Else
                            CollAmount = Val(CollAmount) + Val(Trim(.Item("Amounts", slNo).Value & ""))
                        End If


                    End If
                    mName = Trim(.Item(0, 0).Value & "")
                    ' Details are cut to 7 characters, so "PURCHASE" becomes "PURCHAS" and
                    ' "ADVANCE" fits exactly; the comparisons below rely on this width.
                    ret(0) = LSet(Trim(.Item("Details", slNo).Value & ""), 7)
                    If UCase(Trim(.Item("RecIss", slNo).Value & "")) = "R" Then
                        ' Received cash is relabelled "TO PAY", and received amounts print
                        ' negated, so a 500 row prints as -500.00.
                        If UCase(Trim(ret(0))) = "CASH" Then ret(0) = LSet("TO PAY", 7)
                        ret(1) = RSet(IIf(Val(Trim(.Item("Amounts", slNo).Value & "")) = 0.0, "", Format(Val(Trim(.Item("Amounts", slNo).Value & "")) * -1, "0.00")), 11)
                    Else
                        ret(1) = RSet(IIf(Val(Trim(.Item("Amounts", slNo).Value & "")) = 0.0, "", Format(Val(Trim(.Item("Amounts", slNo).Value & "")), "0.00")), 11)
                    End If
                    mName = ret(0) & " " & ret(1)
                    ' Purchase payment rows and received ORDER rows are not printed; issued ORDER
                    ' rows print as "ADVANCE", and all printed payment rows are indented 28
                    ' spaces.
                    If UCase(Trim(Mid(ret(0), 1, 7))) <> "PURCHAS" Then
                        If UCase(Trim(ret(0))) = "ORDER" And UCase(Trim(.Item("RecIss", slNo).Value & "")) = "R" Then
                        Else
                            If UCase(Trim(ret(0))) = "ORDER" And UCase(Trim(.Item("RecIss", slNo).Value & "")) = "I" Then ret(0) = LSet(Trim("ADVANCE"), 7)
                            PrintLine(1, Chr(27) & Chr(18) & Space(28) & ret(0) & ret(1))
                        End If

                    End If
                Next
                ' Order-booking bills add a Balance line equal to the form's PrnTotal minus the
                ' collected amount, 10000 - 4000 printing 6000.00, and skip it when the difference
                ' is zero.
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    If Val(PrnTotal) - Val(CollAmount) <> 0.0 Then
                        ret(0) = LSet("Balance", 7) : ret(1) = RSet(Format(Val(PrnTotal) - Val(CollAmount), "0.00"), 11)
                        PrintLine(1, Chr(27) & Chr(18) & Space(28) & ret(0) & ret(1))
                    End If

                End If
            End With
            If Trim(ChqDetails) <> "" Then
                PrintLine(1, "----------------------------------------------")
                ret(0) = LSet(Trim(ChqDetails), 17) : ret(1) = RSet("", 9) : ret(3) = RSet(IIf(Val(ChqAmt) = 0.0, "", Format(Val(ChqAmt), "0.00")), 20)
                PrintLine(1, ret(0) & ret(1) & ret(3))
            End If
            If Val(ChqAmt) <> 0.0 Then
                PrintLine(1, "----------------------------------------------")
                ret(0) = LSet("Remaining", 17) : ret(1) = RSet("", 9) : ret(3) = RSet(Format(Val(Val(NetAmount)) - Val(TotTaxAmt + Val(VatAmt) + Val(ChqAmt)), "0.00"), 20)
                PrintLine(1, ret(0) & ret(1) & ret(3))
            End If
            '###################################################################################################
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
            PrintLine(1, "")

            ' Estimate numbers passed in by the caller are printed only for these three codes.
            If UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                If Trim(StrEstNosPrint) <> "" Then
                    PrintLine(1, "Est Nos : " & StrEstNosPrint)
                    PrintLine(1, "")
                    PrintLine(1, "")
                End If
            End If
            ' Each of these lines sets and resets the print mode around a blank, feeding paper;
            ' three are always printed, and the code check below adds none, four or nine more.
            PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))

            If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
            ElseIf UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Then
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
            Else
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & Chr(32) & Chr(27) & "!" & Chr(2))
            End If
            ' ESC i ends the bill; printers following ESC/POS treat it as a paper cut.
            PrintLine(1, Chr(27) & Chr(105))
            ' The file is closed before the batch file runs so that all written lines are flushed
            ' and the file is not held open.
            FileClose(1)
            ' The batch file is written only when it does not exist, so an existing SKBill.Bat is
            ' reused unchanged.
            If Dir(conset.SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
                FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' The batch copies SKBill.txt to the PRN device with "type" and then closes its
                ' command window.
                PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If


            ' These codes always print one copy, with no prompt.
            If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
            Else
                Dim PrCopy As Integer
                Dim loopCount As Integer, Loopcount2 As Integer
                ' The copy count comes from an input box with 1 as default; a blank, cancelled or
                ' non-numeric entry gives 0 and nothing is printed.
                PrCopy = CInt(Val(InputBox("Enter The Copys", "J.Doe", 1)))
                For slNo = 1 To PrCopy
                    If slNo > 1 Then
                        ' Before each copy after the first, the empty nested loops run 1.5 billion
                        ' iterations, adding a delay between copies.
                        For loopCount = 1 To 10000
                            For Loopcount2 = 1 To 150000

                            Next
                        Next
                    End If
                    ' Shell starts the batch minimized and returns without waiting, so the delay
                    ' above is what spaces out successive copies.
                    Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
                Next

            End If
        End With
    End Sub
#End Region

End Class
