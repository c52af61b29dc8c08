' Handles keyboard and selection events for the purchase-entry grid MsfPU on the sales form, and
' reprints a record from MsfView. Pressing Enter on the salesman box checks the code, writes it
' into the grid, and moves to the next row, adding a row when needed. The method combo fills the
' rate column 13 from bullionJewel, using the stock type in column 1 and the cash or exchange
' choice. The grid's edit handlers pass Enter to MsfPU_KeyDown with E1 and block typing in some
' columns. The reprint writes a small key:value file, then calls RecPrint while DuplicatePrint is
' True.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Management
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A blank code or "0" skips the lookup but still advances to the next row. An unknown code
    ''' shows a message and leaves the cursor where it is.
    ''' </summary>
    Private Sub TxtSalManCodeP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalManCodeP.KeyDown
        Dim Rs As SqlDataReader
        Dim I As Integer


        If e.KeyCode = Keys.Enter Then
            TxtSalManCodeP.Text = Trim(TxtSalManCodeP.Text)
            If Trim(TxtSalManCodeP.Text) = "" Or Trim(TxtSalManCodeP.Text) = "0" Then
            Else
                ' Only operators whose DE and RETD are not 'Y' are accepted. A missing value
                ' counts as not 'Y' through ISNULL.
                Rs = SKDATA("SELECT * FROM Operator with (nolock) where OPER_SHNAME='" & Replace(Trim(TxtSalManCodeP.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y' AND ISNULL(RETD,'')<>'Y' ", MainCon)
                If Rs.Read = False Then
                    MsgBox("INVALID SALESMAN")
                    Exit Sub
                End If
                ' Replaces the typed short name with the operator's numeric Oper_Code and stores
                ' it in column 17. Val gives 0 when Oper_Code is not numeric.
                TxtSalManCodeP.Text = Val(Rs!Oper_Code & "")
                MsfPU.Item(MsfPU.Row, 17) = TxtSalManCodeP.Text
            End If
            With MsfPU
                ' The current row is saved because calc1, the row growth and SnoFill run before
                ' the cursor moves to row I + 1.
                I = .Row
                calc1()
                ' A new row is appended only when the cursor is on the last row, so row I + 1
                ' always exists when it is selected.
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                End If
                SnoFill(MsfPU)
                .Row = I + 1
                .Col = 1
                .Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rate logic as CboMethod_SelectedIndexChanged, so a change to one must be made
    ''' in the other as well.
    ''' </summary>
    Private Sub CboMethod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMethod.KeyDown
        Dim Rate As Double
        Dim Rs As SqlDataReader
        Dim StockCode As Integer
        If e.KeyCode = Keys.Enter Then
            ' The FormStarted check stops the rate lookup from running before the form has
            ' finished loading.
            If Trim(CboMethod.Text) <> "" And FormStarted = True Then
                StockCode = 0
                ' The stock type comes from column 1 of the current row. If no StockType row
                ' matches, StockCode stays 0 and is still passed to bullionJewel.
                CboStockType.Text = Trim(MsfPU.Item(MsfPU.Row, 1) & "")
                Rs = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                If Rs.Read Then
                    StockCode = Val(Rs!StockTypeCode & "")
                End If
                Rs.Close()
                If Trim(CboCashExchange.Text) = "" Then
                    MsgBox("Invalid Selection CASH / EXCHANGE")
                    Exit Sub
                ElseIf Trim(CboCashExchange.Text) = "EXCHANGE" Then
                    ' For "BY %", the percentage is read first. When it is positive, rate =
                    ' ServerGRate × percent / 100, rounded to a whole number by the "0" format.
                    ' For example, ServerGRate 6000 and 92 give 5520. When the percentage is zero,
                    ' the flat ERate is used instead.
                    If UCase(Trim(CboMethod.Text)) = "BY %" Then
                        Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "ERatePer")), "0.00")
                        If Val(Rate) > 0 Then
                            Rate = Format(Val(Val(ServerGRate) * Val(Rate)) / 100, "0")
                        Else
                            Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "ERate")), "0.00")
                        End If
                    Else
                        Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "ERate")), "0.00")
                    End If
                Else
                    ' The cash branch works the same way as exchange, but reads the CRatePer and
                    ' CRate fields.
                    If UCase(Trim(CboMethod.Text)) = "BY %" Then
                        Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "CRatePer")), "0.00")
                        If Val(Rate) > 0 Then
                            Rate = Format(Val(Val(ServerGRate) * Val(Rate)) / 100, "0")
                        Else
                            Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "CRate")), "0.00")
                        End If
                    Else
                        Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "CRate")), "0.00")
                    End If
                End If
                ' The rate is written into column 13 with two decimals, whichever path produced
                ' it.
                MsfPU.Item(MsfPU.Row, 13) = Format(Rate, "0.00")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Does the same work as CboMethod_KeyDown, but runs when the selection changes rather than on
    ''' Enter.
    ''' </summary>
    Private Sub CboMethod_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMethod.SelectedIndexChanged
        Dim Rate As Double
        Dim Rs As SqlDataReader
        Dim StockCode As Integer
        If Trim(CboMethod.Text) <> "" And FormStarted = True Then
            StockCode = 0
            CboStockType.Text = Trim(MsfPU.Item(MsfPU.Row, 1) & "")
            Rs = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
            If Rs.Read Then
                StockCode = Val(Rs!StockTypeCode & "")
            End If
            Rs.Close()
            If Trim(CboCashExchange.Text) = "" Then
                MsgBox("Invalid Selection CASH / EXCHANGE")
                Exit Sub
            ElseIf Trim(CboCashExchange.Text) = "EXCHANGE" Then
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "ERatePer")), "0.00")
                    If Val(Rate) > 0 Then
                        Rate = Format(Val(Val(ServerGRate) * Val(Rate)) / 100, "0")
                    Else
                        Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "ERate")), "0.00")
                    End If
                Else
                    Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "ERate")), "0.00")
                End If
            Else
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "CRatePer")), "0.00")
                    If Val(Rate) > 0 Then
                        Rate = Format(Val(Val(ServerGRate) * Val(Rate)) / 100, "0")
                    Else
                        Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "CRate")), "0.00")
                    End If
                Else
                    Rate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockCode, "CRate")), "0.00")
                End If
            End If
            MsfPU.Item(MsfPU.Row, 13) = Format(Rate, "0.00")
        End If
    End Sub


    ''' <summary>
    ''' The branches are checked in order and the first match wins. Column 24 is therefore always
    ''' handled by the earlier column-24 branch, not by the combined check further down.
    ''' </summary>
    Private Sub MsfPU_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfPU.KeyDownEdit
        Dim pname As String
        With MsfPU
            ' The column Cols.Count - 9 moves with the grid width. With 30 columns, for example,
            ' it is column 21.
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 9 Then
                .Focus()
                MsfPU_KeyDown(MsfPU, E1)
            ElseIf e.KeyCode = Keys.Enter And .Col = 17 Then
                ' Enter in column 17 jumps straight to column 24, skipping columns 18 to 23.
                .Col = 24
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 24 Then
                .Col = 26
                .Focus()
                ' For these company codes, Enter in column 24 also runs the row handling in
                ' MsfPU_KeyDown right after moving to column 26.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    MsfPU_KeyDown(MsfPU, E1)
                End If
            ElseIf e.KeyCode = Keys.Enter And .Col = 3 Then
                .Focus()
                MsfPU_KeyDown(MsfPU, E1)
            ElseIf e.KeyCode = Keys.Enter And (.Col = 24 Or .Col = .Cols.Count - 1) Then
                .Focus()
                ' Column 24 must not be blank before the row is handed on. If it is, the cursor
                ' goes back to column 24.
                pname = Trim(.Item(.Row, 24) & "")
                If Trim(pname) = "" Then
                    MsgBox("Invalid Purchase Details", MsgBoxStyle.OkOnly)
                    .Col = 24
                    .Focus()
                    Exit Sub
                End If
                MsfPU_KeyDown(MsfPU, E1)
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 9 Then
                e.Handled = True
                .Item(.Row, 16) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                .Item(.Row, 14) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                If .Col = 1 Or .Col = 8 Or .Col = 13 Or .Col = 16 Then
                    .Focus()
                    MsfPU_KeyDown(MsfPU, E1)
                Else
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If

            ElseIf e.KeyCode = Keys.Enter Then
                .Focus()
                MsfPU_KeyDown(MsfPU, E1)
            ' Keys other than Enter are swallowed in columns 9 to 12, 14 and 15, so the keyboard
            ' cannot edit them.
            ElseIf .Col = 9 Or .Col = 11 Or .Col = 12 Or .Col = 14 Or .Col = 15 Then
                e.Handled = True
            ElseIf .Col = 10 Then
                e.Handled = True
            End If

        End With
    End Sub

    ''' <summary>
    ''' Blocks typed characters in columns 9 to 12 and 14 to 16. Column 13 is blocked only for the
    ''' listed company codes, so for them the rate comes from the method combo.
    ''' </summary>
    Private Sub MsfPU_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfPU.KeyPressEdit
        With MsfPU
            If .Col = 9 Or .Col = 11 Or .Col = 12 Or .Col = 14 Or .Col = 15 Then
                e.Handled = True
            ElseIf .Col = 13 Then
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    e.Handled = True
                End If
            ElseIf .Col = 16 Then
                e.Handled = True
            ElseIf .Col = 10 Then
                e.Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the current MsfView row's reference, bill number, year control and date to
    ''' SupSalPrint.txt in SKCurDir. The labels are padded so each colon sits in the same column.
    ''' RecPrint is then called with DuplicatePrint set to True.
    ''' </summary>
    Private Sub cmdlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogin.Click
        On Error GoTo ErrHand
        With MsfView
            ' File number 1 is fixed. The error handler also closes it, so a failure part-way
            ' through does not leave the file open.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Val turns a blank or non-numeric cell into 0.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BillNo") & ""))
            ' BillType is always written as "I", whatever the row holds.
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))

            FileClose(1)
            ' DuplicatePrint is True only for the duration of the RecPrint call.
            DuplicatePrint = True
            RecPrint()
            DuplicatePrint = False
        End With
        Exit Sub
ErrHand:
        ' The flag is reset on error so that later prints are not treated as duplicates.
        DuplicatePrint = False
        MsgBox(Err.Description)
        FileClose(1)

    End Sub


End Class
