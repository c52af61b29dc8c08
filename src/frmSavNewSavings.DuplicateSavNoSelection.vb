' Looks up a customer by a duplicate savings number and checks the receipt date when Enter is
' pressed on the new-savings form. Choosing a savings number runs one parameterised query through
' the command and reader shared on MainForm. The result fills the address list view, sets
' form-level values (customer name, mobile number, picture file name) and loads the photo and
' signature images. The date handler rejects a receipt date later than the server date unless the
' company code is in an exempt list, then moves focus to the scheme box. Both handlers read the
' shared compcode value.
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub cboDubSavNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDubSavNo.SelectedIndexChanged
        Dim SA As String = ""
        Dim TSKFlx As ListView
        Dim SKAddress() As String

        ' Runs only when the chosen savings number is not blank after trimming. The query returns
        ' the customer whose code is on the first SavMaster row with that number not marked de =
        ' 'Y'. It puts in front a Balance column taken from PB on the first row with that number,
        ' or '' when there is no such row.
        If Not Trim(cboDubSavNo.Text) = "" Then
            ' TSKFlx is only a local alias for the cusflx list view, so setting it to Nothing at
            ' the end leaves the control itself in place.
            TSKFlx = cusflx
            PICTPATH = TxtPictPath.Text
            MainForm.StrSql = New SqlClient.SqlCommand("select isnull((Select Top 1 PB from SavMaster where SavNo=@SavNo),'') Balance,* from " & MAINDB & ".Dbo.Customer" & _
            " where cuscode=(select top 1 cuscode from SavMaster where Savno=@SavNo  and isnull(de,'')<>'Y' )", TranCon)
            MainForm.StrSql.Parameters.AddWithValue("@SavNo", Trim(cboDubSavNo.Text))
            ' Closing the shared connection first lets Open succeed whatever state an earlier
            ' handler left it in, since opening an already open connection throws.
            If (MainForm.StrSql.Connection.State <> ConnectionState.Closed) Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' R counts the rows read. It stays 0 when no active SavMaster row or customer matches,
            ' and that triggers the invalid-party message below.
            R = 0
            While MainForm.RSS.Read
                ' The list is cleared for each row, so if several rows match, only the last one's
                ' lines remain. The customer name becomes the single 500-pixel column header.
                TSKFlx.Clear()
                ' Appending an empty string turns DBNull into "", so each IIf treats a null field
                ' and an empty one the same way.
                TSKFlx.Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                CustomerName = IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname)
                Salutation = IIf(MainForm.RSS!Salutation & "" = "", "", MainForm.RSS!Salutation)
                ' Company codes in this list keep the bare name. For any other code, the
                ' salutation and a dot go in front, e.g. salutation "Dr" and name "ABC" give
                ' "Dr.ABC", or "Mr/Ms.ABC" when no salutation is stored.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                Else
                    If Not Trim(Salutation) = "" Then
                        CustomerName = Salutation + "." + CustomerName
                    Else
                        CustomerName = "Mr/Ms." + CustomerName
                    End If
                End If
                ' Each non-blank field becomes one list line, in this order: sof, cof, door
                ' number, three address lines, area, city with pincode, phone, then cell.
                SA = ""
                SA = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof)
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                End If
                SA = ""
                SA = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof)
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                End If
                SA = ""
                SA = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno)
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                End If
                SA = ""
                SA = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1)
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                End If
                SA = ""
                SA = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2)
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                End If
                SA = ""
                SA = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3)
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                End If
                SA = ""
                SA = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area)
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                End If
                SA = ""
                ' City and pincode share one line, three spaces apart. Trim removes the gap when
                ' either part is missing, e.g. a blank city with pincode "600001" gives "600001",
                ' and the line is skipped only when both are empty.
                SA = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) _
                & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode)
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                End If
                SA = ""
                SA = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone)
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                End If
                SA = ""
                ' The box is cleared before each row and ticked only when the trimmed Balance
                ' value is "Y" in upper or lower case.
                ChkBalance.Checked = False
                SA = IIf(MainForm.RSS!Balance & "" = "", "", MainForm.RSS!Balance)
                If UCase(Trim(SA)) = "Y" Then
                    ChkBalance.Checked = True
                End If
                SA = ""
                SA = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell)
                ' MobileNo is reset for each row, so it stays "" when the cell field is blank.
                MobileNo = ""
                If Not Trim(SA) = "" Then
                    TSKFlx.Items.Add(Trim(SA))
                    MobileNo = Trim(SA)
                End If
                PictSavname = ""
                ' With a stored picture name, the photo and signature come from PICTPATH, with the
                ' signature file named "Sign" plus the same name. A missing file or a null name
                ' falls back to sksun.jpg in SKCurDir, and each image is loaded into two picture
                ' boxes.
                If Not MainForm.RSS!pictpath Is System.DBNull.Value Then
                    PictSavname = MainForm.RSS!pictpath
                    If Not Dir(PICTPATH & "\" & PictSavname) = "" Then
                        PhotoPicture.Load(PICTPATH & "/" & PictSavname)
                        PhotoPicture1.Load(PICTPATH & "/" & PictSavname)
                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        PhotoPicture1.Load(SKCurDir & "\sksun.jpg")
                    End If
                    If Not Dir(PICTPATH & "\Sign" & PictSavname) = "" Then
                        PhotoSignature.Load(PICTPATH & "/Sign" & PictSavname)
                        PhotoSignature1.Load(PICTPATH & "/Sign" & PictSavname)
                    Else
                        PhotoSignature.Load(SKCurDir & "\sksun.jpg")
                        PhotoSignature1.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    PhotoPicture1.Load(SKCurDir & "\sksun.jpg")
                    PhotoSignature.Load(SKCurDir & "\sksun.jpg")
                    PhotoSignature1.Load(SKCurDir & "\sksun.jpg")
                End If
                R = R + 1
            End While

            ' No row was read, so no active savings record linked to a customer was found for this
            ' number.
            If R = 0 Then
                MsgBox("Party Name Invalid")
            End If
            TSKFlx = Nothing

        End If
    End Sub

    Private Sub Label19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label19.Click

    End Sub

    Private Sub cboAgent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgent.Leave
        ' Passes the agent combo and 0 to BackColorSk when focus leaves it.
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboAgent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgent.SelectedIndexChanged

    End Sub

    Private Sub DtpRecDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRecDate.KeyDown
        ' Only the Enter key validates the date and moves on. Other keys reach the picker
        ' unchanged.
        If e.KeyCode = Keys.Enter Then
            ' Company codes in this list may enter any date. For all others, a date later than the
            ' server date on MainForm shows a message and keeps focus on the picker. The check
            ' compares the full Value, time of day included.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then

            Else
                If DtpRecDate.Value > MainForm.DtpServerDate.Value Then
                    MsgBox("Not Accept Future Date ")
                    DtpRecDate.Focus()
                    Exit Sub
                End If
            End If

            ' Reached only for an accepted date, so focus moves on to the scheme box only after
            ' validation passes.
            CboScheme.Focus()
        End If
    End Sub

    Private Sub Label34_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label34.Click

    End Sub

End Class
