' Handles keys and focus for the product filter combos and the tag entry fields of a tray-loading
' form. Enter in the subgroup combo fills the product combo with active subproducts, filtered by
' the most specific of subgroup, product group, stock group or metal. F1 there instead refills the
' subgroup combo and opens its list. Enter in the stone weight box moves the scanned tag and its
' stone rows into the entered tray in one transaction, then adds a grid row and calls Calc and
' CmdAdd_Click. Each code is read from the combo text after a backtick.
Imports System.Data.SqlClient
Partial Public Class FrmTagedScan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ElseIf chain means only the first non-empty combo in the order subgroup, product group,
    ''' stock group, metal sets the filter. A non-empty combo without a backtick stops the chain and
    ''' adds no filter at all.
    ''' </summary>
    Private Sub CboProductSubGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductSubGroup.KeyDown
        Dim strSql As String
        Dim strSql1 As String
        If e.KeyCode = Keys.Enter Then
            strSql = ""
            If Trim(CboProductSubGroup.Text) <> "" Then
                If InStr(Trim(CboProductSubGroup.Text), "`") > 0 Then
                    ' For "Rings`12", InStr gives 6 and Mid from 7 yields "12", so the filter is "
                    ' and ProCode=12 ". Non-numeric text after the backtick gives Val 0.
                    strSql = strSql & " and ProCode=" & Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1))) & " "
                End If
            ElseIf Trim(CboProductGroup.Text) <> "" Then
                If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                    strSql = strSql & " and ProCode in(Select Procode from Product where isnull(Active,'')<>'N' and ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & ") "
                End If
            ElseIf Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    strSql = strSql & " and ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ")) "
                End If
            ElseIf Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    ' The metal is matched by code, so apostrophes are doubled to keep the quoted
                    ' literal intact.
                    strSql = strSql & " and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(SKPickCode(cboMetal.Text), "'", "''") & "')"
                End If
            End If
            ' With an empty strSql, every active subproduct is listed. The combo returned by
            ' FillComboBox replaces the field.
            CboProduct = FillComboBox(CboProduct, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' " & strSql & " order by SubProName", MainCon, "")
            CboProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 applies the same precedence one level up, starting from product group, since it
            ' fills the subgroup list itself.
            strSql1 = ""
            If Trim(CboProductGroup.Text) <> "" Then
                If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                    strSql1 = strSql1 & " and ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & " "
                End If
            ElseIf Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    strSql1 = strSql1 & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ") "
                End If
            ElseIf Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    ' This walks from the metal code to Metal_Code, then StockType, StockGroup and
                    ' ProductGroup, and skips inactive stock and product groups. If metal codes
                    ' repeat, top 1 picks one of them.
                    strSql1 = strSql1 & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(SKPickCode(cboMetal.Text), "'", "''") & "')))) "
                End If
            End If
            CboProductSubGroup = FillComboBox(CboProductSubGroup, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & strSql1 & " order by Name", MainCon, "")
            ' F4 opens the dropdown of the focused combo so the new list shows at once.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboProductSubGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductSubGroup.Leave
        ' Leave handlers pass 0 to BackColorSk and Enter handlers pass 1.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNetWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRateId_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtStWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtStWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStWt.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            With MsfAdd
                ' Val of blank or non-numeric text is 0, so a tray number is required before any
                ' database work.
                If Val(TxtTrayNo.Text) = 0 Then
                    MsgBox("Invalid TrayNo")
                    Exit Sub
                End If
                Dim I As Integer = 0
                ' Column 1 holds tag numbers, so a tag already in the grid is rejected before the
                ' database is touched.
                For I = 0 To .Rows.Count - 1
                    If Trim(.Item(I, 1)) = Trim(TxtTagNo.Text) Then
                        MsgBox("This TagNo Already Exist ")
                        TxtTagNo.Focus()
                        TxtTagNo.SelectionStart = 0
                        TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                        Exit Sub
                    End If
                Next
                ' From here, any runtime error jumps to TranErr, which rolls back and closes the
                ' connection.
                On Error GoTo TranErr
                Dim TxRead As SqlDataReader
                Dim SqlTransaction As SqlTransaction
                Dim SqlCommand As SqlCommand
                Dim SqlConnection As SqlConnection = New SqlConnection(TranStr)
                SqlConnection.Open()
                SqlCommand = New SqlCommand("Select * from sysobjects", SqlConnection)
                TxRead = SqlCommand.ExecuteReader
                ' The reader is closed before BeginTransaction, because the connection cannot
                ' start other work while a reader is open on it.
                If TxRead.IsClosed = False Then TxRead.Close()
                SqlTransaction = SqlConnection.BeginTransaction
                ' J stays 1 while a rollback is still due. It is set to 0 only after Commit.
                Dim J As Integer = 1
                SqlCommand.Transaction = SqlTransaction
                ' The one parameter serves both updates, because they reuse the same command
                ' object.
                SqlCommand.Parameters.AddWithValue("@TagId", Trim(TxtTagNo.Text))
                ' Only rows that have no IDate, no tray yet, and de not 'Y' are moved. The time
                ' parts are not zero-padded, so 9:05:03 is stored as 9:5:3.
                SqlCommand.CommandText = "update Taged Set Transfered='',TrayNo=" & Val(TxtTrayNo.Text) & ",TrayUpStaff=" & Val(lblUserCode.Text) & ",TrayUpDate='" & Now.ToString("dd/MMM/yyyy") & "',TrayUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(IDate,'')='' and isnull(TrayNo,0)=0 and isnull(de,'')<>'Y' "
                Dim Moved As Integer = SqlCommand.ExecuteNonQuery()
                ' Stones get the same tray, staff, stamp and conditions as their tag, inside the
                ' same transaction. A stone tag has rows in TagStone only.
                SqlCommand.CommandText = "update TagStone Set Transfered='',TrayNo=" & Val(TxtTrayNo.Text) & ",TrayUpStaff=" & Val(lblUserCode.Text) & ",TrayUpDate='" & Now.ToString("dd/MMM/yyyy") & "',TrayUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId=@TagId and isnull(IDate,'')='' and isnull(TrayNo,0)=0 and isnull(de,'')<>'Y' "
                ' The tag is valid if either table changed. A tag already in tray 4 matches
                ' neither update, so the sum is 0 and nothing is kept.
                If Moved + SqlCommand.ExecuteNonQuery() = 0 Then
                    SqlTransaction.Rollback()
                    SqlConnection.Dispose()
                    MsgBox("Invalid TagNo")
                    TxtTagNo.Focus()
                    Exit Sub
                End If
' Normal flow also falls through to this label. Err.Description is empty then, so execution goes
' on to Commit.
TranErr:        If Trim(Err.Description) <> "" Then
                    If J = 1 Then SqlTransaction.Rollback()
                    If Not SqlConnection Is Nothing Then SqlConnection.Dispose()
                    MsgBox(Err.Description)
                    TxtStWt.Focus()
                    Exit Sub
                End If
                SqlTransaction.Commit()
                J = 0
                SqlConnection.Dispose()
                ' The grid grows only after Commit, so rows match tags that were actually moved.
                ' Column 0 gets the row index as a serial number.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(TxtTagNo.Text)
                .Item(.Row, 2) = Trim(TxtPieces.Text)
                .Item(.Row, 3) = Trim(TxtGrsWt.Text)
                .Item(.Row, 4) = Trim(TxtNetWt.Text)
                .Item(.Row, 5) = Trim(TxtDiaPcs.Text)
                .Item(.Row, 6) = Trim(TxtDiaWt.Text)
                .Item(.Row, 7) = Trim(TxtStnPcs.Text)
                .Item(.Row, 8) = Trim(TxtStWt.Text)
                ' The name is the text before the backtick, or the whole text when there is no
                ' backtick.
                .Item(.Row, 9) = Trim(Split(CboProduct.Text, "`")(0))
                ' The subgroup name is cut at the backtick just as the product name is.
                .Item(.Row, 10) = Trim(Split(CboProductSubGroup.Text, "`")(0))
                .Item(.Row, 11) = Trim(TxtPictName.Text)
                ' Calc is called only after all eleven columns of the new row are filled.
                Calc()
                .TopRow = .Row
            End With
            ' The add handler is invoked directly with CmdAdd as sender and SKClick as the event
            ' argument.
            CmdAdd_Click(CmdAdd, SKClick)
            ' Clearing and refocusing readies the box for the next scan. The selection length is 0
            ' on the empty text.
            TxtTagNo.Text = ""
            TxtTagNo.Focus()
            TxtTagNo.SelectionStart = 0
            TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
        End If
    End Sub
    Private Sub TxtStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Enter
        ' Selecting all text on entry lets a new scan overwrite the previous tag number.
        BackColorSk(sender, 1)
        TxtTagNo.SelectionStart = 0
        TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
    End Sub

End Class
