' Handles the metal and party selectors, startup loading, and the amount grid where ledger rows
' are entered. On load it fills the combos and closes if no branch or cash counter exists. Picking
' a metal reloads the party list with accounts flagged for that metal. In the amount grid, column
' 1 takes a ledger picked from a pop-up lookup grid (MsfSaAmount) searched through CboSaAmount.
' Columns 2 and 3 give column 4 as their product divided by 100, and CalC runs after every edit,
' row add or row delete.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Enter reloads the party list for the chosen metal, then moves focus to the party combo.
    ''' GOLD, SILVER, OTHERS, PLATINUM and DIAMOND map to the Metals flags G, S, O, P and D. Any
    ''' other text leaves the party list as it was. Accounts deleted (de = 'Y') in either the
    ''' account-head table or the customer table are left out, and names come back sorted.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Return Then
            If Trim(CboMetal.Text) = "GOLD" Then
                Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('G') Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "SILVER" Then
                Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('S') Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "OTHERS" Then
                Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('O') Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "PLATINUM" Then
                Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('P') Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "DIAMOND" Then
                Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('D') Order By B.CusName", TranCon, "", 1)
            End If
            Me.CmbParty.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same metal-to-party reload as the Enter key, but leaves focus where it is, so
    ''' picking from the list also refreshes the parties.
    ''' </summary>
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        If Trim(CboMetal.Text) = "GOLD" Then
            Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('G') Order By B.CusName", TranCon, "", 1)
        ElseIf Trim(CboMetal.Text) = "SILVER" Then
            Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('S') Order By B.CusName", TranCon, "", 1)
        ElseIf Trim(CboMetal.Text) = "OTHERS" Then
            Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('O') Order By B.CusName", TranCon, "", 1)
        ElseIf Trim(CboMetal.Text) = "PLATINUM" Then
            Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('P') Order By B.CusName", TranCon, "", 1)
        ElseIf Trim(CboMetal.Text) = "DIAMOND" Then
            Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('D') Order By B.CusName", TranCon, "", 1)
        End If
    End Sub

    ''' <summary>
    ''' Shows the current clock time each tick; the timer is only started at the end of a successful
    ''' load.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = Now().ToLongTimeString
    End Sub

    ''' <summary>
    ''' Marks every typed character as handled, so keystrokes never edit this grid.
    ''' </summary>
    Private Sub MsfShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Both lookups below must return rows or the form closes before the timer starts and before
    ''' new-entry mode is set up.
    ''' </summary>
    Private Sub FrmSmithReceiptBalance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        With Me.CboConvertType
            .Items.Clear()
            .Items.Add("Cash To Weight")
            .Items.Add("Weight To Cash")
            ' Defaults the conversion type to the first entry, "Cash To Weight".
            .Text = .Items.Item(0)
        End With
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' Branches are limited to the current company code; cash counters below are limited to
        ' this node.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and CompCode='" & Trim(compcode) & "'", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'", MainCon, "")
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            Me.Close()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            Me.Close()
            Exit Sub
        End If
        SkTimer.Enabled = True
        ' Clicking RadioNew runs its Click handler, so the form opens in the same state as a
        ' manual click on that option.
        RadioNew.PerformClick()
    End Sub

    Private Sub MsfSaProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSaProduct.Click

    End Sub

    ''' <summary>
    ''' Enter moves through the columns and recomputes the row; Delete removes the current row; F3
    ''' appends a blank row and moves to it. CalC runs after each of the three, so it always sees
    ''' the grid as just changed.
    ''' </summary>
    Private Sub MsfAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfAmount.KeyDown
        If e.KeyCode = Keys.Return Then
            If MsfAmount.Col = MsfAmount.Cols.Count - 1 Then
                ' A new row is added only from the last column of the last row, and only when the
                ' amount in column 2 is above zero. Val of an empty cell is 0, so a blank amount
                ' sends the cursor back to column 3 instead.
                If MsfAmount.Row = MsfAmount.Rows.Count - 1 And Val(MsfAmount.Item(MsfAmount.Row, 2) & "") > 0 Then
                    MsfAmount.Rows.Count = MsfAmount.Rows.Count + 1
                    MsfAmount.Row = MsfAmount.Row + 1
                    MsfAmount.Col = 1
                    MsfAmount.Focus()
                Else
                    MsfAmount.Item(MsfAmount.Row, 2) = Format(Val(MsfAmount.Item(MsfAmount.Row, 2) & ""), "0.000")
                    ' Column 4 is column 2 times column 3 divided by 100, to three decimals. For
                    ' example, 1000 and 2.5 give 25.000.
                    MsfAmount.Item(MsfAmount.Row, 4) = Format((Val(Val(MsfAmount.Item(MsfAmount.Row, 2) & "") * Val(MsfAmount.Item(MsfAmount.Row, 3) & "")) / 100), "0.000")
                    MsfAmount.Col = 3
                    MsfAmount.Focus()
                End If
            ElseIf MsfAmount.Col = 2 Then
                MsfAmount.Item(MsfAmount.Row, 2) = Format(Val(MsfAmount.Item(MsfAmount.Row, 2) & ""), "0.000")
                MsfAmount.Item(MsfAmount.Row, 4) = Format((Val(Val(MsfAmount.Item(MsfAmount.Row, 2) & "") * Val(MsfAmount.Item(MsfAmount.Row, 3) & "")) / 100), "0.000")
                MsfAmount.Col = 3
                MsfAmount.Focus()
            ElseIf MsfAmount.Col = 3 Then
                MsfAmount.Item(MsfAmount.Row, 2) = Format(Val(MsfAmount.Item(MsfAmount.Row, 2) & ""), "0.000")
                MsfAmount.Item(MsfAmount.Row, 4) = Format((Val(Val(MsfAmount.Item(MsfAmount.Row, 2) & "") * Val(MsfAmount.Item(MsfAmount.Row, 3) & "")) / 100), "0.000")
                MsfAmount.Col = MsfAmount.Cols.Count - 1
                MsfAmount.Focus()
                ' After column 3 the cursor jumps to the last column, then the MsfSeperate key
                ' handler is invoked directly with the shared E1 argument.
                MsfSeperate_KeyDown(MsfSeperate, E1)
            Else
                MsfAmount.Row = MsfAmount.Row
                MsfAmount.Col = MsfAmount.Col + 1
                MsfAmount.Focus()
            End If
            CalC()
        ElseIf e.KeyCode = Keys.Delete Then
            Me.MsfAmount.Rows.Remove(MsfAmount.Row)
            CalC()
        ElseIf e.KeyCode = Keys.F3 Then
            Me.MsfAmount.Rows.Count = Me.MsfAmount.Rows.Count + 1
            Me.MsfAmount.Row = Me.MsfAmount.Rows.Count - 1
            CalC()
        End If
    End Sub

    Private Sub MsfAmount_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfAmount.KeyPressEdit
    End Sub

    ''' <summary>
    ''' Shows the lookup grid of cash and bank ledgers beside the current row, only while column 1
    ''' is active. Top is row × 17 + 30, with row 0 treated as 1, so row 3 gives 81. If the grid is
    ''' already visible it returns at once, so repeated keystrokes do not re-query. After loading,
    ''' focus goes to CboSaAmount for typing a search.
    ''' </summary>
    Private Sub FillAc()
        If Me.MsfAmount.Col = 1 Then
            With MsfSaAmount
                Dim j As Integer = 0
                j = Val(MsfAmount.Row)
                If j = 0 Then j = 1
                .Top = (j * 17) + 30
                .Width = 550
                .Height = 225
                .Left = 15
                If Not .Visible Then .Visible = True Else Exit Sub
            End With
            Dim MsfCn As SqlConnection
            Dim MsfDa As SqlDataAdapter
            Dim MsfDs As DataSet
            Dim r As Integer

            MsfCn = New SqlConnection
            MsfCn.ConnectionString = MainStr

            Dim b As String = ""
            b = ""
            ' Ledgers are customers whose code is in a non-deleted account head with a subgroup
            ' starting CASH or Bank. SNo, Ledgers, Description and CusCode become grid columns 0
            ' to 3.
            b = "Select 0 SNo,CusName Ledgers,'' Description,CusCode From Customer where CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y' AND (ISNULL(AcSubGroup,'') like 'CASH%' or ISNULL(AcSubGroup,'') like 'Bank%')) "
            b = b & " and isnull(de,'')<>'Y' "
            b = b & " order by CusName"
            MsfDa = New SqlDataAdapter(b, MsfCn)
            MsfDs = New DataSet
            ' SqlDataAdapter.Fill opens and closes the connection itself, which is why Open is
            ' never called. The table name carries Node_ID.
            MsfDa.Fill(MsfDs, "SKSalProduct" & Node_ID)
            MsfSaAmount.DataSource = Nothing
            MsfSaAmount.DataSource = MsfDs.Tables("SKSalProduct" & Node_ID)
            MsfSaAmount.Cols.Item(0).Width = 40
            MsfSaAmount.Cols.Item(1).Width = 350
            ' Description and CusCode are hidden, but CusCode stays in column 3 for
            ' MsfSaAmount_KeyDown to read.
            MsfSaAmount.Cols.Item(2).Visible = False
            MsfSaAmount.Cols.Item(3).Visible = False
            MsfSaAmount.Refresh()
            r = 0
            ' Replaces the query's constant 0 in SNo with running numbers 1..n.
            For r = 1 To MsfSaAmount.Rows.Count - 1
                MsfSaAmount.Item(r, 0) = r
            Next
            CboSaAmount.Focus()
        End If
    End Sub

    Private Sub MsfAmount_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfAmount.MouseDoubleClick
        If Me.MsfAmount.Col = 1 Then
            FillAc()
        End If
    End Sub

    Private Sub CboSaAmount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSaAmount.Click
        ' The double-click handler never reads its event argument, so the Nothing that TryCast
        ' gives for a plain click is never used.
        MsfAmount_MouseDoubleClick(MsfAmount, TryCast(e, System.Windows.Forms.MouseEventArgs))
    End Sub

    ''' <summary>
    ''' Enter picks the highlighted ledger while the lookup is open; otherwise it sends the cursor
    ''' to the amount column. Down arrow moves focus into the lookup so rows can be chosen with the
    ''' arrow keys.
    ''' </summary>
    Private Sub CboSaAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSaAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaAmount.Visible Then
                MsfSaAmount_KeyDown(MsfSaAmount, e)
            Else
                Me.MsfAmount.Col = 2
                MsfAmount.Focus()
                MsfAmount.Focus()
            End If
        ElseIf e.KeyCode = Keys.Down Then
            MsfSaAmount.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter is forwarded to the KeyDown handler with the shared E1 argument, and Escape does
    ''' nothing here. Any other character opens the lookup if it is hidden, though FillAc still acts
    ''' only when column 1 is current.
    ''' </summary>
    Private Sub CboSaAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSaAmount.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            CboSaAmount_KeyDown(CboSaAmount, E1)
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            Exit Sub
        ElseIf MsfSaAmount.Visible = False Then
            Call FillAc()
        End If
    End Sub

    ''' <summary>
    ''' Incremental search: the first row whose ledger name starts with the typed text, ignoring
    ''' case, becomes current. Rows are in name order, so typing "ca" lands on the alphabetically
    ''' first name beginning with "ca". Empty text or a hidden lookup does nothing.
    ''' </summary>
    Private Sub CboSaAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSaAmount.TextChanged
        Dim i As Integer
        If (Trim(CboSaAmount.Text) <> "") And (MsfSaAmount.Visible = True) Then
            With MsfSaAmount
                For i = 1 To .Rows.Count - 1
                    On Error Resume Next
                    If UCase(CboSaAmount.Text) = UCase(Mid(Trim(.Item(i, 1) & ""), 1, Len(CboSaAmount.Text))) Then
                        .Row = i
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Escape closes the lookup without changing the row. Enter writes the ledger name into column
    ''' 1 and the code from lookup column 3 into column 5, then hides the lookup. Val keeps only a
    ''' leading numeric part of that code, so a code without leading digits is stored as 0.
    ''' </summary>
    Private Sub MsfSaAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaAmount.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaAmount.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            Me.MsfAmount.Item(MsfAmount.Row, 1) = Me.MsfSaAmount.Item(MsfSaAmount.Row, 1) & ""
            Me.MsfAmount.Item(MsfAmount.Row, 5) = Val(Me.MsfSaAmount.Item(MsfSaAmount.Row, 3) & "")
            MsfAmount.Focus()
            MsfSaAmount.Visible = False
        End If
    End Sub
End Class
