' Resolves the delivery party typed into CboDelivery and shows its address in LstAddress. Pressing
' Enter on text without a backtick searches AcHeadMaster by DealerSeal. It tries an exact match
' first and then a prefix match. One hit is written into the combo and handed back to the same
' handler, and several hits open the dropdown. Text with a backtick is read as "label`code": the
' customer row for that code is loaded into LstAddress, and focus moves on to DtpDueDate. F1 fills
' the combo with every party instead.
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

#Region "Form Control Events"
    Private Sub CboDelivery_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDelivery.KeyDown
        If e.KeyCode = 13 Then
            Dim addr As String
            Dim fil As String
            addr = ""
            addr = ""
            ' InStr returns 0 when there is no backtick, so this branch is the search. For
            ' example, "AB12" searches, while "Ravi`125" skips to the address load for code 125.
            If Val(InStr(Trim(CboDelivery.Text), "`")) <= 0 Then
                ' The trimmed text is kept before the combo is refilled, so the fallback prefix
                ' search below uses what was typed.
                fil = Trim(CboDelivery.Text)
                If Trim(CboDelivery.Text) <> "" Then
                    ' The first pass is an exact match on DealerSeal, with single quotes doubled
                    ' to keep the SQL literal valid. The name comes from the customer table in the
                    ' MAINDB database, and rows whose de flag is 'Y' are left out.
                    Me.CboDelivery = FillComboBox1(CboDelivery, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CboDelivery.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    If CboDelivery.Items.Count = 1 Then
                        CboDelivery.Text = CboDelivery.Items(0)
                        ' A single match is re-entered through this handler with E1, so the chosen
                        ' text is checked again rather than accepted as typed.
                        CboDelivery_KeyDown(CboDelivery, E1)
                        Exit Sub
                    ElseIf CboDelivery.Items.Count > 1 Then
                        CboDelivery.Focus()
                        ' SendKeys sends to the focused control, so Focus comes first. F4 then
                        ' drops the list open for the user to choose.
                        SendKeys.Send("{F4}")
                        Exit Sub
                    Else
                        ' If the exact pass finds nothing, a LIKE 'text%' pass follows. For
                        ' example, "AB" can match "AB12" and "AB7".
                        Me.CboDelivery = FillComboBox1(CboDelivery, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(fil, "'", "''") & "%' Order By Name", TranCon, "", 1)
                        If CboDelivery.Items.Count = 1 Then
                            CboDelivery.Text = CboDelivery.Items(0)
                            CboDelivery_KeyDown(CboDelivery, E1)
                            Exit Sub
                        ElseIf CboDelivery.Items.Count > 1 Then
                            CboDelivery.Focus()
                            SendKeys.Send("{F4}")
                            Exit Sub
                        End If
                    End If
                End If
                ' Reached when the text is blank or when both passes return no rows.
                MsgBox("Delivery Address Invalid")
                CboDelivery.Focus()
            Else
                ' Mid takes everything after the first backtick, and Val turns it into the numeric
                ' code. For "Ravi`125" this gives 125, and text that is not numeric gives 0.
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CboDelivery.Text, InStr(Trim(CboDelivery.Text), "`") + 1))), MainCon)
                ' State 0 is Closed. Any other state is closed first so Open does not fail on a
                ' connection that is already open.
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                With LstAddress
                    .Items.Clear()
                    ' On a ListView, Clear drops both columns and items. The Clear inside the loop
                    ' repeats this for each row, so with several rows only the last one stays
                    ' visible.
                    .Clear()
                    r = 0
                    While MainForm.RSS.Read
                        .Clear()


                        ' The customer name becomes the single 500-pixel column header. Each
                        ' address part below is added as a separate line item.
                        .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)

                        addr = ""
                        ' Appending "" turns a database null into an empty string. Each field is
                        ' added only if it is not blank after trimming.
                        addr = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                        If Trim(addr) <> "" Then

                            .Items.Add(Trim(addr))

                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        addr = ""
                        ' City and pincode share one line, joined by three spaces. If both are
                        ' empty, "   " trims to nothing and no line is added. If only the pincode
                        ' "600001" is present, the line becomes "600001".
                        addr = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If


                        addr = ""
                        addr = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                        If Trim(addr) <> "" Then
                            .Items.Add("Pan No : " & Trim(addr))
                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                        If Trim(addr) <> "" Then
                            .Items.Add("Tin No : " & Trim(addr))
                        End If
                        addr = ""
                        ' The " A/c No" suffix appears only when BankAcNo is present. A bank name
                        ' with no account number shows on its own.
                        addr = IIf(MainForm.RSS("BankName") & "" = "", "", MainForm.RSS("BankName")) & IIf(MainForm.RSS("BankAcNo") & "" = "", "", "  A/c No " & MainForm.RSS("BankAcNo"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        addr = ""
                        addr = IIf(MainForm.RSS("IFSCCODE") & "" = "", "", "IFSC : " & MainForm.RSS("IFSCCODE"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If

                        addr = ""
                        addr = IIf(MainForm.RSS("contactperson") & "" = "", "", "Contact   : " & MainForm.RSS("contactperson"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If

                        addr = ""
                        addr = IIf(MainForm.RSS("contactpersoncell") & "" = "", "", "ContactNo : " & MainForm.RSS("contactpersoncell"))
                        If Trim(addr) <> "" Then
                            .Items.Add(Trim(addr))
                        End If
                        ' r counts customer rows read. A value of zero after the loop means the
                        ' code matched no customer.
                        r = r + 1
                    End While
                    MainForm.RSS.Close()
                    ' Exiting here keeps focus in the combo instead of moving to the due date.
                    If r = 0 Then MsgBox("Delivery Address Invalid") : Exit Sub
                End With
                DtpDueDate.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists every party whose de flag is not 'Y' in both AcHeadMaster and customer,
            ' sorted by customer name. Unlike Enter, it applies no DealerSeal filter.
            CboDelivery = FillComboBox1(CboDelivery, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon, "", 1)
        End If
    End Sub
    Private Sub CboDelivery_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDelivery.Leave
        ' Runs on every loss of focus, including when Enter moves focus to DtpDueDate.
        BackColorSk(sender, 0)
    End Sub
#End Region

End Class
