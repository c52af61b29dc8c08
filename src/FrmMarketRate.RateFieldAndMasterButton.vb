' Fills the market-rate grid and builds the rate message text for this form. When Enter is pressed
' in the rate box, each grid row that has a stock type code in column 8 gets a sales rate in
' column 3. That rate comes from the typed rate and a sales percentage looked up by the row's
' metal and karat. Columns 4 to 7 are then worked out from column 3 using purchase settings, so
' column 3 must be filled first. A separate button reads the day's gold and silver rates for the
' bill date and writes a company-specific message into the message box.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Drawing.Printing

Partial Public Class FrmMarketRate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Enter key triggers the recalculation. Other keys leave the grid as it is.
    ''' </summary>
    Private Sub TxtRate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Sno As Integer, Xper As Double = 0, SRS1 As SqlDataReader
            Xper = 0
            Sno = 0
            ' Saving is allowed once the grid has been recalculated at least once.
            cmdSave.Enabled = True
            With Msf
                ' Rows 0 to 2 are never touched. Recalculation starts at row 3 and runs to the
                ' last row.
                For Sno = 3 To .Rows.Count - 1
                    ' A blank or zero code in column 8 gives Val 0, so that row is skipped and
                    ' keeps whatever it showed before.
                    If Val(.Item(Sno, 8) & "") <> 0 Then
                        ' Columns 3 to 7 are cleared first, so a row whose stock type or settings
                        ' are not found ends up blank instead of holding old figures.
                        .Item(Sno, 3) = "" : .Item(Sno, 4) = "" : .Item(Sno, 5) = "" : .Item(Sno, 6) = "" : .Item(Sno, 7) = ""
                        ' The stock type row supplies the metal and karat codes. Those codes pick
                        ' one SalesRateSettings row, and only its first match is used.
                        SRS1 = conset.SKDATA("Select * from StockType D where StockTypeCode=" & Val(.Item(Sno, 8) & ""), conset.MainCon) : If SRS1.Read Then
                            '-- Sales Rate Assign
                            SRS1 = conset.SKDATA("Select (select top 1 MetalCode from Metal where Metal_code=D.Metal_code) Metal,* from SalesRateSettings D where Metal_code=" & Val(SRS1!Metal_Code & "") & " and karat_code=" & Val(SRS1!Karat_Code & ""), conset.MainCon) : If SRS1.Read Then
                                ' The sales rate is the typed rate scaled by this percentage. For
                                ' example, rate 6000 with percentage 91.6 gives 5496.
                                Xper = Val(SRS1!Percentage & "")
                                ' Rounding depends on the metal code: "S" rounds to one decimal,
                                ' "G" to whole units, and any other code to two decimals. The
                                ' result is always shown with two decimals, so 80.37 under "S"
                                ' becomes 80.4 and displays as "80.40".
                                If UCase(Trim(SRS1!Metal & "")) = "S" Then
                                    .Item(Sno, 3) = Format(Val(Format(Val(TxtRate.Text) * Val(Xper) / 100, "0.0")), "0.00")
                                ElseIf UCase(Trim(SRS1!Metal & "")) = "G" Then
                                    .Item(Sno, 3) = Format(Val(Format(Val(TxtRate.Text) * Val(Xper) / 100, "0")), "0.00")
                                Else
                                    .Item(Sno, 3) = Format(Val(Format(Val(TxtRate.Text) * Val(Xper) / 100, "0.00")), "0.00")
                                End If
                            End If
                        End If
                        ' The stock type is queried again because SRS1 was overwritten by the
                        ' sales-settings reader above. The purchase lookup needs the stock type's
                        ' own fields.
                        SRS1 = conset.SKDATA("Select * from StockType D where StockTypeCode=" & Val(.Item(Sno, 8) & ""), conset.MainCon) : If SRS1.Read Then
                            ' Metal_Code and StockTypeCode are read from the current reader before
                            ' SRS1 is reassigned to the purchase-settings result. The assignment
                            ' therefore uses the stock type's values.
                            SRS1 = conset.SKDATA("Select (select top 1 MetalCode from Metal where Metal_code=D.Metal_code) Metal,* from PurchaseRateSettings D where Metal_code=" & Val(SRS1!Metal_Code & "") & " and StockTypecode=" & Val(SRS1!StockTypeCode & ""), conset.MainCon) : If SRS1.Read Then
                                If UCase(Trim(SRS1!Metal & "")) = "S" Then
                                    ' Columns 5 and 7 subtract the fixed amounts EPR_Rate and
                                    ' CPR_Rate from the sales rate. For example, 5496 minus 100
                                    ' gives 5396.00. They use the same per-metal rounding as
                                    ' column 3.
                                    .Item(Sno, 5) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(SRS1!EPR_Rate & ""), "0.0")), "0.00")
                                    .Item(Sno, 7) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(SRS1!CPR_Rate & ""), "0.0")), "0.00")
                                ElseIf UCase(Trim(SRS1!Metal & "")) = "G" Then
                                    .Item(Sno, 5) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(SRS1!EPR_Rate & ""), "0")), "0.00")
                                    .Item(Sno, 7) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(SRS1!CPR_Rate & ""), "0")), "0.00")
                                Else
                                    .Item(Sno, 5) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(SRS1!EPR_Rate & ""), "0.00")), "0.00")
                                    .Item(Sno, 7) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(SRS1!CPR_Rate & ""), "0.00")), "0.00")
                                End If
                                ' Columns 4 and 6 take a percentage off the sales rate instead.
                                ' For example, 5496 with EPR_Per 2 gives 5496 − 109.92 = 5386.08,
                                ' which under "G" becomes "5386.00".
                                Xper = Val(SRS1!EPR_Per & "")
                                If UCase(Trim(SRS1!Metal & "")) = "S" Then
                                    .Item(Sno, 4) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(Val(Val(.Item(Sno, 3) & "") * Xper) / 100), "0.0")), "0.00")
                                ElseIf UCase(Trim(SRS1!Metal & "")) = "G" Then
                                    .Item(Sno, 4) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(Val(Val(.Item(Sno, 3) & "") * Xper) / 100), "0")), "0.00")
                                Else
                                    .Item(Sno, 4) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(Val(Val(.Item(Sno, 3) & "") * Xper) / 100), "0.00")), "0.00")
                                End If
                                ' CPR_Per is applied the same way as EPR_Per, and the result goes
                                ' to column 6.
                                Xper = Val(SRS1!CPR_Per & "")
                                If UCase(Trim(SRS1!Metal & "")) = "S" Then
                                    .Item(Sno, 6) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(Val(Val(.Item(Sno, 3) & "") * Xper) / 100), "0.0")), "0.00")
                                ElseIf UCase(Trim(SRS1!Metal & "")) = "G" Then
                                    .Item(Sno, 6) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(Val(Val(.Item(Sno, 3) & "") * Xper) / 100), "0")), "0.00")
                                Else
                                    .Item(Sno, 6) = Format(Val(Format(Val(.Item(Sno, 3) & "") - Val(Val(Val(.Item(Sno, 3) & "") * Xper) / 100), "0.00")), "0.00")
                                End If
                            End If

                        End If
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub cmdRate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRate.Click
        Dim Grate, SRate As Double
        Grate = 0 : SRate = 0
        ' For this group of company codes, the message carries the current date and time and
        ' quotes gold with no decimals.
        If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
            ' Both rates are looked up for the bill date using rate codes stored as parameters.
            ' The result is formatted to two decimals and converted back to Double on assignment.
            Grate = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
            SRate = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
            TxtSMS.Text = "Today GoldRate:Date " & Now.ToString("dd.MM.yyyy") & " at " & Now.ToString("hh:mm  tt") & " Gold 1 Gram(22ct):" & Format(Val(Grate), "0") & "/- Silver:" & Format(Val(SRate), "0.00") & "/- Sample Gold House,Main Road,Sample Town-600001.Ph:0000-0000000."
        ElseIf UCase(Trim(conset.compcode)) = "SRRP0" Then
            Grate = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
            SRate = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
            ' This company code gets its own wording, with both rates shown to two decimals.
            TxtSMS.Text = "Dear Customer, Today Gold Rate Rs." & Format(Val(Grate), "0.00") & ", Silver Rate Rs." & Format(Val(SRate), "0.00") & ", By GOLDEN LEAF ORNAMENTS, Riverside. Contact No: 0000000000."
        Else
            Grate = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
            SRate = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
            ' The generic message is built first. The company checks below either append a suffix
            ' to it or replace it entirely.
            TxtSMS.Text = "Today Gold Rate is Rs." & Format(Val(Grate), "0.00") & " and Silver Rate is Rs." & Format(Val(SRate), "0.00")
            ' For these codes the generic text is replaced, not extended. The gold figure quoted
            ' is Grate times 8, rounded to a whole number.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRAZ" Or UCase(Trim(conset.compcode)) = "SRRA1" Then
                TxtSMS.Text = "Dear Customer, Today Gold 1 SOVEREIGN :" & Format(Val(Grate) * 8, "0") & " Silver:" & Format(Val(SRate), "0.00")
                TxtSMS.Text &= " Chain 3%-9% Bangle 3%-10% Haram/Necklace 6%-12% Stud/Ring 8%-12% Thank you @ BRIGHT STAR GEMS"
            ElseIf UCase(Trim(conset.compcode)) = "ANNAI" Then
                ' Only a suffix is added here, so the generic rate wording is kept.
                TxtSMS.Text &= " By Silver Moon Ornaments"
            ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then
                TxtSMS.Text &= " By Lotus Ornaments"
            ElseIf UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRR93" Or UCase(Trim(conset.compcode)) = "SRR51" Or UCase(Trim(conset.compcode)) = "SRR52" Then
                ' These codes replace the message with a per-gram wording, showing gold rounded to
                ' whole units and silver to two decimals.
                TxtSMS.Text = "Dear Customer, CROWN GEMS Todays Gold Rate Rs." & Format(Val(Grate), "0") & "/gm and Silver Rate Rs." & Format(Val(SRate), "0.00") & "/gm."
            End If
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub cmdMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMaster.Click

    End Sub
End Class
