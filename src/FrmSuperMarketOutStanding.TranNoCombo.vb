' Loads the outstanding account of one customer when Enter is pressed in CboTranNo, whose text
' carries a bill number and a customer code separated by a backtick. The handler parses that text,
' then fills three grids in turn: the bill's entries, every entry of the customer, and the
' customer's bills that still carry a balance. After each of the first two grids it sums receipts
' and issues into text boxes. It then fills the project combo from the bill and lists the
' customer's name and address in LstName. Finally it moves focus to CboColl.
Imports System.Data.SqlClient

Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Customer-wide sum of issue ('I') amounts across all bills, blank when zero.
    ''' </summary>
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Customer-wide sum of receipt ('R') amounts across all bills, blank when zero.
    ''' </summary>
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Replaced by the combo that conset.FillComboBox returns, holding the project of the selected
    ''' bill.
    ''' </summary>
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox

    Private Sub CboTranNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Rs As SqlDataReader
            Dim k As String
            ' All six totals are cleared first, so a blank or "NONE" entry, or a bill with zero or
            ' null sums, shows no figures from an earlier selection.
            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
            TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
            If (Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE") Then
                Rs = SKDATA("Select getdate() from Bcontrol", conset.TranCon)
                Rs.Close()

                ' The combo text is split at the first backtick. For "B101`25", the bill number is
                ' "B101", trimmed and with single quotes doubled for the SQL literal, and the
                ' customer code is Val("25") = 25.
                Dim DAPRODUCT0 As New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & conset.MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' Order By RDate ", conset.TranCon)
                Dim DSPRODUCT0 As New DataSet
                DAPRODUCT0.Fill(DSPRODUCT0, "SKOutStanding" & conset.Node_ID)
                Dim STYLE As DataGridViewCellStyle
                ' ColumnHeadersDefaultCellStyle is changed in place, so these settings apply
                ' straight to the grid's headers. The new font keeps the existing family and style
                ' flags, adds bold and sets 10 points.
                STYLE = DataProduct.ColumnHeadersDefaultCellStyle
                STYLE.Alignment = DataGridViewContentAlignment.TopLeft
                STYLE.BackColor = Color.Yellow
                STYLE.ForeColor = Color.Red
                STYLE.Font = New Font(STYLE.Font.FontFamily, 10, STYLE.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                With Me.DataProduct
                    .DataSource = DSPRODUCT0.Tables("SKOutStanding" & conset.Node_ID)
                    .Refresh()
                    ' The fixed widths follow the column order of the select: name, date, amount,
                    ' receipt/issue flag, bill.
                    .Columns(0).Width = 150
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                    .Columns(3).Width = 25
                    .Columns(4).Width = 75
                End With

                k = ""
                TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
                ' Receipts count as positive and issues as negative. For R 500 and I 300, Amount =
                ' 200, CrAmount = 500 and DrAmount = 300.
                Rs = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & conset.MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", conset.TranCon)
                If Rs.Read Then
                    ' SUM yields null when no row matches, so k stays empty. Val("") is 0, so the
                    ' box stays blank. A zero total also leaves the box blank rather than showing
                    ' 0.00.
                    k = "" : If (Rs("Amount") Is DBNull.Value) = False Then k = Rs("Amount")
                    If Val(k) <> 0 Then TxtBal.Text = Format(Val(k), "0.00")
                    k = "" : If (Rs("CrAmount") Is DBNull.Value) = False Then k = Rs("CrAmount")
                    If Val(k) <> 0 Then TxtCr.Text = Format(Val(k), "0.00")
                    k = "" : If (Rs("DrAmount") Is DBNull.Value) = False Then k = Rs("DrAmount")
                    If Val(k) <> 0 Then TxtDr.Text = Format(Val(k), "0.00")
                End If
                Rs.Close()

                ' This query has the same join as the bill query but no bill filter, so it lists
                ' every entry of the customer, ordered by date and then bill.
                Dim DAProductAll As New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & conset.MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", conset.TranCon)
                Dim DSProductAll As New DataSet
                DAProductAll.Fill(DSProductAll, "SKOutStanding1" & conset.Node_ID)
                Dim STYLE1 As DataGridViewCellStyle
                STYLE1 = DataAll.ColumnHeadersDefaultCellStyle
                STYLE1.Alignment = DataGridViewContentAlignment.TopLeft
                STYLE1.BackColor = Color.Yellow
                STYLE1.ForeColor = Color.Red
                STYLE1.Font = New Font(STYLE1.Font.FontFamily, 10, STYLE1.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                With Me.DataAll
                    .DataSource = DSProductAll.Tables("SKOutStanding1" & conset.Node_ID)
                    .Refresh()
                    .Columns(0).Width = 250
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                    .Columns(3).Width = 25
                    .Columns(4).Width = 150
                End With
                TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
                ' Same three sums as for the bill, but over all the customer's bills. They feed
                ' the Tot boxes.
                Rs = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & conset.MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", conset.TranCon)
                If Rs.Read Then
                    k = "" : If (Rs("Amount") Is DBNull.Value) = False Then k = Rs("Amount")
                    If Val(k) <> 0 Then TxtTotBal.Text = Format(Val(k), "0.00")
                    k = "" : If (Rs("CrAmount") Is DBNull.Value) = False Then k = Rs("CrAmount")
                    If Val(k) <> 0 Then TxtTotCr.Text = Format(Val(k), "0.00")
                    k = "" : If (Rs("DrAmount") Is DBNull.Value) = False Then k = Rs("DrAmount")
                    If Val(k) <> 0 Then TxtTotDr.Text = Format(Val(k), "0.00")
                End If
                Rs.Close()
                ' Groups entries by bill and keeps only bills whose net is not zero, each dated by
                ' its earliest entry. A bill with I 300 and R 300 nets 0 and is left out.
                Dim DABalAll As New SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", conset.TranCon)
                Dim DSBalAll As New DataSet
                ' The table name matches the one used for DataAll, but it is filled into a
                ' separate DataSet, so the two grids do not share data.
                DABalAll.Fill(DSBalAll, "SKOutStanding1" & conset.Node_ID)
                Dim STYLEBAL As DataGridViewCellStyle
                STYLEBAL = DataBal.ColumnHeadersDefaultCellStyle
                STYLEBAL.Alignment = DataGridViewContentAlignment.TopLeft
                STYLEBAL.BackColor = Color.Yellow
                STYLEBAL.ForeColor = Color.Red
                STYLEBAL.Font = New Font(STYLEBAL.Font.FontFamily, 10, STYLEBAL.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                With Me.DataBal
                    .Visible = True
                    .DataSource = DSBalAll.Tables("SKOutStanding1" & conset.Node_ID)
                    .Refresh()
                    .Columns(0).Width = 250
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                End With
                ' Takes the project code of the first Outstanding row with this bill number,
                ' matched on bill alone without the customer code, and loads that project's name
                ' and code.
                cboProject = conset.FillComboBox(Me.cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & conset.TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", conset.MainCon, "")
                If Me.cboProject.Items.Count > 0 Then Me.cboProject.Text = Me.cboProject.Items(0) Else MsgBox("Project Name Empty")
                With LstName
                    .Items.Clear()
                    ' On a ListView, Clear removes the columns as well as the items.
                    .Clear()
                    Rs = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), conset.MainCon)
                    r = 0
                    Do While Rs.Read
                        ' Clearing inside the loop means that, if several customer rows match,
                        ' only the last one's details remain.
                        .Clear()
                        ' The customer name becomes the single column header, 500 wide. Each
                        ' address part below becomes its own line.
                        .Columns.Add(IIf((Rs("cusname") & "") = "", "", Rs("cusname")), 500, HorizontalAlignment.Left)
                        k = ""
                        ' Appending "" turns a null field into an empty string for the test. Blank
                        ' or whitespace-only parts are skipped, and the rest are trimmed.
                        k = IIf((Rs("sof") & "") = "", "", Rs("sof")) : If Trim(k) <> "" Then .Items.Add(Trim(k))
                        k = "" : k = IIf((Rs("cof") & "") = "", "", Rs("cof")) : If Trim(k) <> "" Then .Items.Add(Trim(k))
                        k = "" : k = IIf((Rs("doorno") & "") = "", "", Rs("doorno")) : If Trim(k) <> "" Then .Items.Add(Trim(k))
                        k = "" : k = IIf((Rs("add1") & "") = "", "", Rs("add1")) : If Trim(k) <> "" Then .Items.Add(Trim(k))
                        k = "" : k = IIf((Rs("add2") & "") = "", "", Rs("add2")) : If Trim(k) <> "" Then .Items.Add(Trim(k))
                        k = "" : k = IIf((Rs("add3") & "") = "", "", Rs("add3")) : If Trim(k) <> "" Then .Items.Add(Trim(k))
                        k = "" : k = IIf((Rs("area") & "") = "", "", Rs("area")) : If Trim(k) <> "" Then .Items.Add(Trim(k))
                        ' City and pincode share one line, separated by three spaces. The line is
                        ' still added when only one of the two is present.
                        k = "" : k = IIf((Rs("city") & "") = "", "", Rs("city")) & "   " & IIf((Rs("pincode") & "") = "", "", Rs("pincode"))
                        If Trim(k) <> "" Then .Items.Add(Trim(k))
                        k = "" : k = IIf((Rs("phone") & "") = "", "", Rs("phone")) : If Trim(k) <> "" Then .Items.Add(Trim(k))
                        k = "" : k = IIf((Rs("cell") & "") = "", "", Rs("cell")) : If Trim(k) <> "" Then .Items.Add(Trim(k))
                        ' r counts customer rows read, so zero rows raises the invalid-party
                        ' message.
                        r = r + 1
                    Loop
                    If r = 0 Then MsgBox("Party Name Invalid")
                    Rs.Close()
                End With
                ' Requires CboColl to hold at least one item. It selects the first item and moves
                ' the user on to that combo.
                CboColl.Text = CboColl.Items(0) : CboColl.Focus()
            End If
        End If
    End Sub

    Private Sub CboTranNo_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboTranNo.Layout

    End Sub

    ''' <summary>
    ''' Runs on every focus loss, whether or not Enter loaded any data.
    ''' </summary>
    Private Sub CboTranNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
