' Loads a customer into the estimate form and keeps a running "Total" row in the customer items
' list. CusTotal rebuilds that row from LstCustomerThings and writes the grand total to
' TxtCusTotal. Pressing Enter in TxtCusCode fills the contact fields from the customer table on
' MainCon. It then shows the net outstanding balance read from TranCon. Escape hides cusflx and
' passes the key to TxtPanNo_KeyDown, which stores the typed code in cuscode.
Imports System.Data.SqlClient

Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes every row with a blank first cell, which includes the previous total row, then
    ''' appends a fresh total row, so the list ends with exactly one.
    ''' </summary>
    Private Sub CusTotal()
        Dim i As Integer
        Dim LstText As ListView
        TxtCusTotal.Text = ""
        LstText = LstCustomerThings
' The scan restarts after each removal because removing shifts the later rows down while the For
' bound was fixed when the loop began. Without the restart, rows would be skipped or the index
' would run past the end.
LoopStart:
        For i = 0 To LstText.Items.Count - 1
            If LstText.Items.Item(i).SubItems(0).Text = "" Then
                LstText.Items.Item(i).Selected = True
                LstText.Items.Item(i).Remove()
                GoTo LoopStart
            End If
        Next
        ' This row's first cell is blank, so the next call's cleanup removes it.
        LstText.Items.Add("")
        For i = 0 To 11
            ' Gives the new row 12 extra subitems, all blank, so columns 2 to 11 exist before they
            ' are written.
            LstText.Items.Item(LstText.Items.Count - 1).SubItems.Add(i).Text = ""
        Next
        Dim j As Integer
        ' Stops at Count - 2 so the new total row is not added to itself. With no data rows the
        ' loop never runs, and the row stays unlabelled with blank totals.
        For j = 0 To LstText.Items.Count - 2
            ' Val reads blank or non-numeric text as 0. For example, a row with "120.50" and a row
            ' with "79.5" give a total of 200.
            TxtCusTotal.Text = Val(TxtCusTotal.Text) + Val(LstText.Items.Item(j).SubItems(11).Text)
            LstText.Items.Item(LstText.Items.Count - 1).SubItems(2).Text = "Total"
            LstText.Items.Item(LstText.Items.Count - 1).SubItems(5).Text = Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(5).Text) + Val(LstText.Items.Item(j).SubItems(5).Text)
            LstText.Items.Item(LstText.Items.Count - 1).SubItems(6).Text = Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(6).Text) + Val(LstText.Items.Item(j).SubItems(6).Text)
            LstText.Items.Item(LstText.Items.Count - 1).SubItems(7).Text = Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(7).Text) + Val(LstText.Items.Item(j).SubItems(7).Text)
            LstText.Items.Item(LstText.Items.Count - 1).SubItems(8).Text = Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(8).Text) + Val(LstText.Items.Item(j).SubItems(8).Text)
            LstText.Items.Item(LstText.Items.Count - 1).SubItems(9).Text = Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(9).Text) + Val(LstText.Items.Item(j).SubItems(9).Text)
            LstText.Items.Item(LstText.Items.Count - 1).SubItems(10).Text = Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(10).Text) + Val(LstText.Items.Item(j).SubItems(10).Text)
            LstText.Items.Item(LstText.Items.Count - 1).SubItems(11).Text = Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(11).Text) + Val(LstText.Items.Item(j).SubItems(11).Text)
        Next
        ' A zero total shows as blank. Columns 6, 8 and 10 show three decimals, column 11 shows
        ' two, and columns 5, 7 and 9 show the plain number. For example, 2.5 in column 6 becomes
        ' "2.500".
        LstText.Items.Item(LstText.Items.Count - 1).SubItems(5).Text = IIf(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(5).Text) = 0, "", Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(5).Text))
        LstText.Items.Item(LstText.Items.Count - 1).SubItems(6).Text = IIf(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(6).Text) = 0, "", Format(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(6).Text), "0.000"))
        LstText.Items.Item(LstText.Items.Count - 1).SubItems(7).Text = IIf(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(7).Text) = 0, "", Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(7).Text))
        LstText.Items.Item(LstText.Items.Count - 1).SubItems(8).Text = IIf(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(8).Text) = 0, "", Format(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(8).Text), "0.000"))
        LstText.Items.Item(LstText.Items.Count - 1).SubItems(9).Text = IIf(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(9).Text) = 0, "", Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(9).Text))
        LstText.Items.Item(LstText.Items.Count - 1).SubItems(10).Text = IIf(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(10).Text) = 0, "", Format(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(10).Text), "0.000"))
        LstText.Items.Item(LstText.Items.Count - 1).SubItems(11).Text = IIf(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(11).Text) = 0, "", Format(Val(LstText.Items.Item(LstText.Items.Count - 1).SubItems(11).Text), "0.00"))
        ' An empty list gives "0.00".
        TxtCusTotal.Text = Format(Val(TxtCusTotal.Text), "0.00")

        LstText = Nothing
    End Sub

    Private Sub TxtCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        Dim dr As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Val turns non-numeric text into 0, so no query is run for it.
            If Val(TxtCusCode.Text) > 0 Then
                dr = SKDATA("select * from customer with (nolock) where cuscode=" & Val(TxtCusCode.Text) & "", MainCon)
                If dr.Read Then
                    TxtCo.Text = dr!cof & ""
                    TxtDoorNo.Text = dr!doorno & ""
                    TxtAddress1.Text = dr!add1 & ""
                    TxtAddress2.Text = dr!add2 & ""
                    TxtAddress3.Text = dr!add3 & ""
                    CboArea.Text = dr!area & ""
                    CboCity.Text = dr!city & ""
                    TxtPincode.Text = dr!pincode & ""
                    TxtPhone.Text = dr!phone & ""
                    TxtCellNo.Text = dr!cell & ""
                    TxtPanNo.Text = dr!PanNo & ""
                    ' The same PAN value fills both PAN fields.
                    TxtPanNo1.Text = dr!PanNo & ""
                    Ecuscode = dr!cuscode
                    TxtCusCode.Text = Val(Ecuscode)
                    TxtName.Text = dr!cusname & ""
                    TxtCusID.Text = dr!Oper_ShName & ""
                    ' A salutation is followed by a dot, so "Mr" and a name give "Mr." before the
                    ' trimmed name.
                    TxtNames.Text = IIf(Trim(dr!Salutation & "") = "", "", (Trim(dr!Salutation & "") & ".")) & Trim(dr!CusName & "")
                    TxtCell.Text = Trim(dr!Cell & "")
                    TxtPanNo.Focus()

                    cusflx.Visible = False
                    ' Closes the customer reader before dr is reused for the balance query.
                    dr.Close()
                    TxtCrOpeBalance.Text = ""
                    ' The net is issued amounts minus the other amounts, skipping rows whose de is
                    ' 'Y'. For example, issued 500 and received 300 give 200. HAVING drops a zero
                    ' net, so no row comes back and the field stays blank.
                    dr = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) Amount from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & "" & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<>0 ", TranCon)
                    If dr.Read Then
                        TxtCrOpeBalance.Text = Format(Val(dr!Amount & ""), "0.00")
                        ' A positive balance shows in red; anything else shows in green.
                        If Val(TxtCrOpeBalance.Text) > 0 Then TxtCrOpeBalance.ForeColor = Color.Red Else TxtCrOpeBalance.ForeColor = Color.Green
                    End If
                    dr.Close()
                Else
                    dr.Close()
                End If
            End If
            ' EntMode becomes 1 for any positive code, even when no customer was found. The focus
            ' move below overrides the earlier focus on TxtPanNo.
            If Val(TxtCusCode.Text) > 0 Then EntMode = 1
            TxtCo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            ' Reuses the PAN handler with the same key, so Escape still stores the code in
            ' cuscode.
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If
    End Sub

    Private Sub TxtPanNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter and Escape both store the current code; other keys do nothing.
            cuscode = Val(TxtCusCode.Text)
        ElseIf e.KeyCode = Keys.Escape Then
            cuscode = Val(TxtCusCode.Text)
        End If
    End Sub

End Class
