' Pressing Enter in the cell-number box looks up one customer by that number. It copies the
' customer's names, identity numbers and code into the form's text boxes, and puts each non-blank
' address and contact part on its own line in the address list. The list is cleared first, so each
' lookup replaces the previous one. Pressing F1 in the stock-type combo refills it from the
' StockType table, and both handlers query through conset with the MainCon connection.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim drv As SqlDataReader
            ' Single quotes in the typed number are doubled so they stay inside the SQL literal.
            ' Rows whose de flag is 'Y' are skipped, and a NULL flag counts as not 'Y'. Only the
            ' first matching row is read.
            drv = conset.SKDATA("Select * from customer where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            If drv.Read() = True Then
                TxtCusID.Text = Trim(drv("oper_ShName") & "")
                TxtNames.Text = Trim(drv("CusName") & "")
                With LstAddress
                    .Items.Clear()
                    Dim SM As String = ""
                    ' Each part is trimmed and added only when it is not blank, so empty columns
                    ' leave no blank lines in the list.
                    SM = Trim(drv("Sof") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If
                    ' The door number and first address line share one line, so "12" and "Main St"
                    ' give "12, Main St".
                    SM = Trim(drv("DoorNo") & "")
                    If Trim(SM) <> "" Then
                        SM = SM & ", "
                    End If
                    SM = SM & Trim(drv("Add1") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Add2") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Add3") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Area") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    ' City and pincode are joined by a space. If both are blank, the lone space
                    ' trims to empty and no line is added.
                    SM = Trim(drv("City") & "") & " " & Trim(drv("Pincode") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Phone") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If
                    SM = Trim(drv("Cell") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("Email") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If
                    SM = Trim(drv("TinNo") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("PanNo") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If

                    SM = Trim(drv("GstNos") & "")
                    If Trim(SM) <> "" Then
                        .Items.Add(SM)
                    End If
                    TxtPanNo1.Text = Trim(drv("Panno") & "")
                    TxtAadharNo.Text = Trim(drv("AadharNo") & "")
                    TxtGSTNo.Text = Trim(drv("GstNos") & "")
                    ' Val keeps only the leading number, so "12A" becomes 12 and a blank or NULL
                    ' code becomes 0.
                    TxtCusCode.Text = Val(drv("CusCode") & "")
                End With
            Else
                MsgBox("Invalid CustomerID")
            End If
            ' The reader is closed whether or not a row was found.
            drv.Close()
        End If
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub CboStockType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Lists only stock types not marked 'n' for Active and marked 'Y' for Purchase, in
            ' alphabetical order, and assigns the returned combo back to CboStockType.
            CboStockType = conset.FillComboBoxNormal(CboStockType, "Select StockType From StockType where isnull(Active,'')<>'n' and isnull(Purchase,'')='Y' order by StockType", MainCon, "")
        End If
    End Sub

End Class
