' Salesman and dealer-tag entry on the order estimate form. On Enter, a salesman short name is
' looked up in OPERATOR, skipping rows flagged DE or RETD as 'Y', and its numeric code goes into
' column 95 of the current MsfSA row. The grid then grows by one row when the cursor is on the
' last row. SnoFill renumbers the visible rows, and the cursor moves to column 78 of the next row.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Enter is handled; it moves focus to the product-name combo.
    ''' </summary>
    Private Sub TxtDealerTagID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDealerTagID.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            CboProName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Numbers visible rows from 1 upward, skipping header row 0 and hidden rows. For example, if
    ''' row 2 of rows 1–4 is hidden, the rows get 1, unchanged, 2, 3. The numbers go to column 0 for
    ''' MsfPU and column 77 for any other grid, then the cursor moves to the last row.
    ''' </summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim J As Integer = 0
        Dim SlNo As Integer = 0
        Dim WtSum As Double = 0
        For J = 1 To MsfFill.Rows.Count - 1
            If MsfFill.Rows(J).Visible = True Then
                SlNo = SlNo + 1
                If MsfFill.Name = "MsfPU" Then
                    MsfFill(J, 0) = SlNo
                Else
                    MsfFill(J, 77) = SlNo
                End If
            End If
        Next

        MsfFill.Row = MsfFill.Rows.Count - 1
        If MsfFill.Name = "MsfPU" Then
            MsfFill.Col = 1
        Else
            MsfFill.Col = 78
        End If
        MsfFill.Focus()
    End Sub

    ''' <summary>
    ''' backcolor is resolved at run time on whatever object is passed. Pattern 1 gives aqua and any
    ''' other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Highlights the salesman box while it has focus.
    ''' </summary>
    Private Sub TxtSalManCodes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalManCodeS.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSalManCodeS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalManCodeS.KeyDown
        Dim itemrs As SqlDataReader
        Dim stkupdate As String = ""
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' The trimmed text is written back, so the lookup and any later reads see it without
            ' surrounding spaces.
            TxtSalManCodeS.Text = Trim(TxtSalManCodeS.Text)
            If Trim(TxtSalManCodeS.Text) = "" Then
                ' A blank code is refused only for the company codes listed here. For any other
                ' company, a blank code falls through to the row advance without writing column
                ' 95.
                If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR86" Then
                    MsgBox("Invalid SalesMan")
                    Exit Sub
                End If
            Else
                ' Apostrophes are doubled so a short name containing one still forms a valid SQL
                ' literal.
                itemrs = conset.SKDATA("SELECT * FROM OPERATOR WHERE OPER_SHNAME='" & Replace(Trim(TxtSalManCodeS.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y' AND ISNULL(RETD,'')<>'Y' ", MainCon)
                If Not itemrs.Read Then
                    itemrs.Close()
                    MsgBox("INVALID SALESMAN")
                    Exit Sub
                Else
                    ' The short name in the box is replaced by the numeric operator code. Val
                    ' turns a non-numeric code into 0. The reader is closed before the grid is
                    ' written.
                    TxtSalManCodeS.Text = Val(itemrs.Item("Oper_Code") & "")
                    itemrs.Close()
                    MsfSA(MsfSA.Row, 95) = TxtSalManCodeS.Text
                End If
            End If
            With MsfSA
                Dim tmp As Integer
                ' The row is saved here because SnoFill moves the cursor to the last row.
                tmp = .Row
                ' A new row is added only when editing the last row. It inherits column 97 from
                ' the row above it.
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 97) = Trim(.Item(.Rows.Count - 2, 97))
                End If
                Call SnoFill(MsfSA)
                ' The saved row plus one always exists at this point, because the last row was
                ' extended just above.
                .Row = tmp + 1
                .Col = 78
                .Focus()
            End With
        Else
            Exit Sub
        End If
    End Sub

End Class
