' Validates a chosen savings number for a gift issue, then loads its scheme settings, the next
' instalment number, the customer's photo, name and address, and a grid of past payments. Before
' any history query runs, the payment history is copied from savtran and savtranl into a per-node
' work table in the report database. Both the instalment count and the payment grid read from that
' table, so it must be rebuilt first. The key handlers let the operator delete rows from the gift
' and savings lists, which renumbers the rows and recalculates totals, and move focus between
' inputs.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Image

Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs each time a savings number is picked. It works through checks for closed accounts,
    ''' gifts already issued, and a missing, duplicated or customer-less master row, and the first
    ''' one that fails shows a message and exits. Only after every check passes are the payment grid
    ''' and address list loaded.
    ''' </summary>
    Private Sub CboSavNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSavNo.SelectedIndexChanged
        Dim DR As SqlDataReader = Nothing
        Dim SqlS As String
        Dim cons As String
        Dim k As Integer
        k = 0
        SqlS = ""
        ' These flags are set before any check, so they change even when a check below exits
        ' early.
        RestrictAmountTF = True
        If Trim(CboSavNo.Text) <> "" Then
            HomePassBook = False
            cons = ""
            k = 0
            tcuscode = 0
            '************************ This is for Subscheme *******************************
            If Not SchemeSelect Then
                ' With no scheme chosen yet, the combo is refilled with the scheme of this savings
                ' number, taken from the non-deleted master row. The first item is then selected
                ' so the scheme code can be parsed from its text below.
                CboScheme = FillComboBox(CboScheme, "SELECT SCHEMENAME NAME,SCHEMECODE CODE FROM " & MAINDB & ".DBO.SCHEME WHERE SCHEMECODE=(select SCHEMECODE from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y') ", TranCon, "")
                If CboScheme.Items.Count > 0 Then
                    CboScheme.Text = CboScheme.Items(0)
                End If
            End If
            '************************ CHECK closed *******************************
            DR = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", TranCon)
            If DR.Read Then
                MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Closed On " & Format(DR.Item("ClosedDate"), "dd/MMM/yyyy"))
                ' The closed number is dropped from the combo so it cannot be picked again until
                ' the list is refilled.
                CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                CboSavNo.Focus()
                Exit Sub
            End If
            
            '************************ CHECK double enter *******************************
            DR = SKDATA("select * from GiftTrans where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(No_Ins,0)=" & Val(TxtNoIns.Text) & " and isnull(de,'')<>'Y' ", TranCon)
            If DR.Read Then
                MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Already Gift Issue On " & Format(DR.Item("GiftIssueDate"), "dd/MMM/yyyy"))
                CboSavNo.Focus()
                Exit Sub
            End If
            
            '************************ Savings Amt Take *******************************
            DR = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
            ' These values are cleared first, so a scheme code with no Scheme row leaves them
            ' empty rather than holding the previous selection's values.
            TxtAmount.Text = "" : SchemeYear = "" : SchemeWC = "" : SchemeMetal = ""
            If DR.Read Then
                If Not IsDBNull(DR!YearControl) Then SchemeYear = DR!YearControl
                If Not IsDBNull(DR!WeightCash) Then SchemeWC = DR!WeightCash
                If Not IsDBNull(DR!Metal) Then SchemeMetal = DR!Metal
            End If
            SKCLEAR("SKSavTran" & Node_ID, RepTranCon)
            ' SELECT INTO creates its target table, so SKCLEAR runs on the same name first. The
            ' Node_ID suffix keeps each node's work table separate. UNION ALL keeps the
            ' non-deleted rows of both savtran and savtranl, duplicates included.
            SqlS = "select * INTO  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all " & _
             "select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & _
             ""
            SKCREATE(SqlS, TranCon)
            '************************ Savings Amt Take *******************************
            DR = SKDATA("select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode) Qty,* " & _
                      "from savmaster S where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "   and isnull(s.de,'')<>'Y' ", TranCon)

            Do While DR.Read
                tcuscode = DR.Item("cuscode")
                ' The next instalment number is one past the row count, so four earlier payments
                ' give 5. It falls back to 1 when Qty is null.
                TxtNo_Ins.Text = 1
                If Not IsDBNull(DR!Qty) Then
                    TxtNo_Ins.Text = DR!Qty + 1
                End If
                k = k + 1
            Loop

            ' k counts the matching master rows: zero means the number is unknown, and more than
            ' one means the entry is duplicated.
            If k = 0 Then
                MsgBox("Invalid SavNo")
                Exit Sub
            ElseIf k > 1 Then
                MsgBox("Multy SavNo Please Check")
                Exit Sub
            End If

            If Val(tcuscode) = 0 Then
                MsgBox("CusCode Invalid in Savings Master Please Check")
                Exit Sub
            Else
                ' The photo is looked up only for a customer with a non-empty PictPath, and the
                ' file must exist under the PICTUREPATH folder. In every other case sksun.jpg from
                ' the current directory is shown.
                PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                cons = ""
                DR = SKDATA("select * from customer where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' and isnull(PictPath,'')<>'' ", MainCon)
                If DR.Read Then
                    If Not IsDBNull(DR!pictpath) Then
                        cons = DR!pictpath
                        If Dir(PICTPATH & "\" & cons) <> "" Then
                            PhotoPicture.Load(PICTPATH & "/" & cons)
                        Else
                            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        End If
                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
                DR.Close()
            End If
            cons = ""
            ' The savings customer code comes from ParamControl. A zero or non-numeric value stops
            ' the load before the grid is filled.
            cons = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
            If Val(cons) = 0 Then
                MsgBox("Please Set SAVINGSCODE in ParamControl")
                Exit Sub
            End If

            savCode = Val(cons)

            ' This separate connection is opened only to fill the dataset and is closed and
            ' disposed right after.
            Dim connection As New SqlConnection
            connection.ConnectionString = TranStr
            connection.Open()
            Dim adapter As SqlDataAdapter
            Dim dataset As DataSet
            ' Style 103 formats the dates as dd/mm/yyyy. TotWt is a running weight: it sums the
            ' rows whose instalment and receipt date are both no later than the current row's. For
            ' example, weights 2 and 3 show 2 on the first row and 5 on the second.
            SqlS = "Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt,UpStaff from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins"

            adapter = New SqlDataAdapter(SqlS, connection)
            dataset = New DataSet()
            adapter.Fill(dataset, "SKSavTranl" & Node_ID)
            connection.Close()
            connection.Dispose()
            With DataProduct
                ' Clearing DataSource first makes the grid rebind and rebuild its columns from the
                ' new table.
                .DataSource = Nothing
                .DataSource = dataset.Tables("SKSavTranl" & Node_ID)
                ' Only the first six columns get fixed widths, in query order: No, RDate, Amount,
                ' Weight, Rate and Flag.
                .Columns(0).Width = 25
                .Columns(1).Width = 75
                .Columns(2).Width = 60
                .Columns(3).Width = 50
                .Columns(4).Width = 50
                .Columns(5).Width = 20
                .RowsDefaultCellStyle.BackColor = Color.FromArgb(204, 225, 255)
                .Refresh()
            End With

            With LstAdd
                .Items.Clear()
                ' Both the items and the columns are emptied, so no address from the previous
                ' customer remains.
                .Clear()
                DR = SKDATA("select * from Customer where cuscode=" & Val(tcuscode), MainCon)
                k = 0
                Do While DR.Read
                    ' Clearing inside the loop means that if several customer rows match, only the
                    ' last one is shown.
                    .Clear()
                    ' The customer name becomes the single wide column header, and each address
                    ' line below is added as an item.
                    .Columns.Add(IIf(DR!cusname & "" = "", "", DR!cusname), 500, HorizontalAlignment.Left)
                    cons = ""
                    ' Concatenating with "" turns a DBNull into "", so null and blank fields are
                    ' both skipped.
                    cons = IIf(DR!sof & "" = "", "", DR!sof)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If
                    cons = ""
                    cons = IIf(DR!cof & "" = "", "", DR!cof)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If
                    cons = ""
                    cons = IIf(DR!doorno & "" = "", "", DR!doorno)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If
                    cons = ""
                    cons = IIf(DR!add1 & "" = "", "", DR!add1)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If
                    cons = ""
                    cons = IIf(DR!add2 & "" = "", "", DR!add2)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If

                    cons = ""
                    cons = IIf(DR!add3 & "" = "", "", DR!add3)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If

                    cons = ""
                    cons = IIf(DR!area & "" = "", "", DR!area)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If

                    cons = ""
                    ' City and pincode share one line. If both are blank, Trim leaves nothing and
                    ' the line is skipped.
                    cons = IIf(DR!city & "" = "", "", DR!city) & "   " & IIf(DR!pincode & "" = "", "", DR!pincode)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If

                    cons = ""
                    cons = IIf(DR!phone & "" = "", "", DR!phone)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If

                    ' SMS sending stays on unless the sms field is "N" in any letter case.
                    SMSSendYN = True
                    cons = ""
                    cons = IIf(DR!sms & "" = "", "", DR!sms)

                    If UCase(Trim(cons)) = "N" Then
                        SMSSendYN = False
                    End If

                    cons = ""
                    cons = IIf(DR!cell & "" = "", "", DR!cell)

                    If Trim(cons) <> "" Then
                        .Items.Add(Trim(cons))
                    End If

                    'EMAIL ID
                    CustEmailID = ""
                    cons = ""
                    cons = IIf(DR!Email & "" = "", "", DR!Email)
                    If Trim(cons) <> "" Then
                        CustEmailID = Trim(cons)
                    End If

                    k = k + 1
                Loop
                If k = 0 Then
                    MsgBox("Party Name Invalid")
                End If
            End With
        Else
            MsgBox("Please Fill Saving No")
            CboSavNo.Focus()
        End If

    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub

    ''' <summary>
    ''' Escape moves focus to the product combo. Delete removes only the first selected row, then
    ''' renumbers the rest and recalculates the gift totals.
    ''' </summary>
    Private Sub LstGift_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim Row As Integer
        With LstGift
            If e.KeyCode = Keys.Escape Then
                CmbProduct.Focus()

            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Renumbering writes 1 to n into each row's first column. For example, deleting
                ' row 2 of 3 turns the last row's 3 into 2.
                For Row = 1 To .Items.Count
                    .Items.Item(Row - 1).Text = Row
                Next
                GiftCalc()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Works the same way as the gift list, but recalculates with SavCalc and returns focus to the
    ''' savings number.
    ''' </summary>
    Private Sub LstSavings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSavings.KeyDown
        Dim Row As Integer
        With LstSavings
            If e.KeyCode = Keys.Escape Then
                CboSavNo.Focus()

            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For Row = 1 To .Items.Count
                    .Items.Item(Row - 1).Text = Row
                Next
                SavCalc()
            End If
        End With
    End Sub
   
    Private Sub CmbSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' TxtNoIns is enabled only here, when Enter is pressed in the project combo.
            TxtNoIns.Enabled = True
            TxtNoIns.Focus()
        End If
    End Sub

    Private Sub cboProject_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProject.SelectedIndexChanged


    End Sub

   
    Private Sub TxtRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRate.KeyPress

        ' Every key press is swallowed, so the rate cannot be typed and changes only when set by
        ' code.
        e.Handled() = True
    End Sub

End Class
