' Handles keyboard and selection events that drive row entry in the MsfPU purchase grid on the
' estimate form. Enter in the grid editor is routed either to the next column or to the grid's own
' MsfPU_KeyDown handler, and the salesman text box finishes a row by recalculating, adding a row
' when needed and moving to the next line. The method combo fills column 13 with a rate looked up
' from the row's stock type, the bill date and the cash or exchange choice. KeyPressEdit blocks
' typing in the computed columns.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter here validates the salesman short name, stores the operator code in column 27,
    ''' recalculates and moves to column 1 of the next row.
    ''' </summary>
    Private Sub TxtSalManCodeP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalManCodeP.KeyDown
        If e.KeyCode = 13 Then
            Dim rs As SqlDataReader
            TxtSalManCodeP.Text = Trim(TxtSalManCodeP.Text)
            If Trim(TxtSalManCodeP.Text) = "" Then
                ' A blank salesman is rejected only for the listed company codes; for any other
                ' code it is accepted and column 27 is left as it was.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    MsgBox("Invalid SalesMan")
                    With MsfPU
                        .Row = .Row
                        .Col = 17
                        .Focus()
                    End With
                    Exit Sub
                End If
            Else
                ' Single quotes are doubled so a name containing an apostrophe stays inside the
                ' SQL string literal; operators with DE or RETD set to 'Y' are not matched.
                rs = SKDATA("SELECT * FROM Operator with (nolock) where OPER_SHNAME='" & Replace(Trim(TxtSalManCodeP.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y' AND ISNULL(RETD,'')<>'Y' ", MainCon)
                If rs.Read = False Then
                    MsgBox("INVALID SALESMAN")
                    With MsfPU
                        .Row = .Row
                        .Col = 17
                        .Focus()
                    End With
                    Exit Sub
                End If
                ' The typed short name is replaced by the numeric Oper_Code; Val turns a
                ' non-numeric code into 0.
                TxtSalManCodeP.Text = Val(rs!Oper_Code & "")
                MsfPU.Item(MsfPU.Row, 27) = TxtSalManCodeP.Text
            End If
            With MsfPU
                Dim RowCurrent As Integer
                ' The row is saved before calc1 and SnoFill run, so focus can be moved to the row
                ' below this one afterwards.
                RowCurrent = .Row
                calc1()
                ' On the last row a new row is added, and its salesman cell is copied from column
                ' 17 of the row just finished.
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 17) = Trim(.Item(.Rows.Count - 2, 17))
                End If
                SnoFill(MsfPU)
                .Row = RowCurrent + 1
                .Col = 1
                .Focus()
            End With
        End If
    End Sub
    Private Sub MsfPU_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfPU.KeyDownEdit
        With MsfPU
            ' Enter in column 17 is passed to the grid's KeyDown handler.
            If e.KeyCode = 13 And .Col = 17 Then
                .Focus()
                Call MsfPU_KeyDown(MsfPU, E1)
            ElseIf e.KeyCode = 13 And .Col = 17 Then
                .Col = 24
                .Focus()
            ElseIf e.KeyCode = 13 And .Col = 24 Then
                ' Enter in column 24 jumps to column 26; for the listed company codes it is also
                ' passed to the grid's KeyDown handler.
                .Col = 26
                .Focus()
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    Call MsfPU_KeyDown(MsfPU, E1)
                End If
            ElseIf e.KeyCode = 13 And Not .Col = .Cols.Count - 1 Then
                e.Handled = True
                ' Column 16 is normalised to two decimals and copied to column 14, so "12.5"
                ' becomes "12.50" in both cells.
                .Item(.Row, 16) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                .Item(.Row, 14) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                ' Enter in columns 1, 8, 13 and 16 goes to the grid's KeyDown handler; Enter in
                ' any other column before the last simply moves one column right.
                If .Col = 1 Or .Col = 8 Or .Col = 13 Or .Col = 16 Then
                    .Focus()
                    Call MsfPU_KeyDown(MsfPU, E1)
                Else
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
            Else
                ' Enter in the last column is also passed to the grid's KeyDown handler.
                If e.KeyCode = Keys.Enter Then
                    .Focus()
                    Call MsfPU_KeyDown(MsfPU, E1)
                ' Other keys in these computed columns are marked handled, which keeps them out of
                ' the editor.
                ElseIf .Col = 9 Or .Col = 11 Or .Col = 12 Or .Col = 14 Or .Col = 15 Then
                    e.Handled = True
                ElseIf .Col = 10 Then
                    e.Handled = True
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Enter in the method combo sets the current row's rate in column 13, using the same lookup as
    ''' the selection-change handler.
    ''' </summary>
    Private Sub CboMethod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMethod.KeyDown
        If e.KeyCode = 13 Then
            ' Nothing runs while FormStarted is False or the method combo is blank.
            If Not Trim(CboMethod.Text) = "" And FormStarted Then
                Dim Per As Double, rs As SqlDataReader
                Dim StockTypeCode As Integer = 0
                CboStockType.Text = Trim(MsfPU.Item(MsfPU.Row, 1) & "")
                rs = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                ' StockTypeCode stays 0 when the row's stock type in column 1 is not found.
                If rs.Read Then StockTypeCode = Val(rs!StockTypeCode & "")
                If Trim(CboCashExchange.Text) = "" Then MsgBox("Invalid Selection CASH / EXCHANGE") : Exit Sub
                If Trim(CboCashExchange.Text) = "EXCHANGE" Then
                    ' "BY %" reads a percentage field and applies it to ServerGRate. With
                    ' ServerGRate 6000 and a percentage of 2, 6000*2/100 gives "120", which is
                    ' written as "120.00". A percentage of zero or less falls back to the plain
                    ' rate field.
                    If UCase(Trim(CboMethod.Text)) = "BY %" Then
                        Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERatePer")), "0.00")
                        If Val(Per) > 0 Then
                            Per = Format(Val((Val(ServerGRate)) * (Val(Per))) / 100, "0")
                        Else
                            Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERate")), "0.00")
                        End If
                    Else
                        ' Every method other than "BY %" uses the plain exchange rate for the bill
                        ' date.
                        Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERate")), "0.00")
                    End If
                Else
                    If UCase(Trim(CboMethod.Text)) = "BY %" Then
                        Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRatePer")), "0.00")
                        If Val(Per) > 0 Then
                            Per = Format(Val((Val(ServerGRate)) * (Val(Per))) / 100, "0")
                        Else
                            Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRate")), "0.00")
                        End If
                    Else
                        Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRate")), "0.00")
                    End If
                End If
                MsfPU.Item(MsfPU.Row, 13) = Format(Per, "0.00")
            End If
        End If
    End Sub
    Private Sub CboMethod_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMethod.Leave
    End Sub
    ''' <summary>
    ''' Runs the same rate lookup as CboMethod_KeyDown whenever the selection changes, so a choice
    ''' made with the mouse also fills column 13.
    ''' </summary>
    Private Sub CboMethod_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMethod.SelectedIndexChanged
        If Not Trim(CboMethod.Text) = "" And FormStarted Then
            Dim Per As Double, rs As SqlDataReader
            Dim StockTypeCode As Integer = 0
            CboStockType.Text = Trim(MsfPU.Item(MsfPU.Row, 1) & "")
            rs = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
            If rs.Read Then StockTypeCode = Val(rs!StockTypeCode & "")
            If Trim(CboCashExchange.Text) = "" Then MsgBox("Invalid Selection CASH / EXCHANGE") : Exit Sub
            If Trim(CboCashExchange.Text) = "EXCHANGE" Then
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERatePer")), "0.00")
                    If Val(Per) > 0 Then
                        Per = Format(Val((Val(ServerGRate)) * (Val(Per))) / 100, "0")
                    Else
                        Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERate")), "0.00")
                    End If
                Else
                    Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERate")), "0.00")
                End If
            Else
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRatePer")), "0.00")
                    If Val(Per) > 0 Then
                        Per = Format(Val((Val(ServerGRate)) * (Val(Per))) / 100, "0")
                    Else
                        Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRate")), "0.00")
                    End If
                Else
                    Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRate")), "0.00")
                End If
            End If
            MsfPU.Item(MsfPU.Row, 13) = Format(Per, "0.00")
        End If
    End Sub
    Private Sub MsfPU_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfPU.KeyPress
    End Sub
    Private Sub MsfPU_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfPU.KeyPressEdit
        With MsfPU
            ' Typing is blocked in columns 9 to 12, 14, 15 and 16.
            If .Col = 9 Or .Col = 11 Or .Col = 12 Or .Col = 14 Or .Col = 15 Then
                e.Handled = True
            ElseIf .Col = 13 Then
                ' The rate in column 13 is read-only only for these company codes; for any other
                ' code it can be typed over.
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
    ''' When attached as a KeyPress handler, this converts each typed character in column 24 to
    ''' upper case.
    ''' </summary>
    Protected Sub Handle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If MsfPU.Col = 24 Then
            e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
        End If
    End Sub
End Class
