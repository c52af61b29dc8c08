' Handles key presses in the customer-ID box of the sales form. Enter looks up the typed ID in the
' customer table on MainCon and fills the name, address list and tax-number boxes. It keeps the
' customer code in the form-level cuscode, then shows the outstanding balance and an open-savings
' flag from TranCon. F6 works only for two company codes and lets the user set or replace the
' customer's PrivilegeId after several confirmations. F3 repeats the Enter lookup, then builds a
' per-bill sales summary for that customer in MsfCustomerDetails through a per-workstation work
' table, and Escape hides that grid.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Drawing.Color
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Keys other than Enter, F6, F3 and Escape do nothing. Every query in every branch goes
    ''' through the single reader variable rs, so each new SKDATA call replaces the reader that the
    ''' step before it used.
    ''' </summary>
    Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        Dim CustIds, Ref, MainCust, PrivilegeId As String
        Dim Str As String = ""
        Dim rs As SqlDataReader
        Dim CusNo As Double
        Dim LstGold, SaleWt As Double
        Dim rC As Double
        If e.KeyCode = Keys.Enter Then
            LblSavExist.Text = ""
            ' cuscode is zeroed before the lookup, so a failed lookup leaves 0 in it rather than
            ' the previous customer's code. The text boxes are not cleared, so after a miss they
            ' still show whatever an earlier lookup put there.
            cuscode = 0
            If Trim(TxtCusID.Text) = "" Then Exit Sub
            ' Matches the trimmed text exactly against Oper_ShName, with any quote doubled so the
            ' SQL literal stays closed. Rows flagged de='Y' are excluded, and only the first
            ' returned row is read.
            rs = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            If rs.Read = True Then
                TxtCell.Text = Trim(rs("Cell") & "")
                ' The salutation gets a trailing dot only when it is present: Salutation "Mr" and
                ' CusName "X" give "Mr.X", while an empty salutation gives just "X".
                TxtNames.Text = IIf(Trim(rs("Salutation") & "") = "", "", Trim(rs("Salutation") & "") & ".") & Trim(rs("CusName") & "")
                ' Each address part becomes one list line and is added only when it is non-blank,
                ' so the list never holds empty lines. The parts keep this fixed order, ending
                ' with the cell, e-mail, TIN, PAN and GST numbers.
                With LstAddress
                    .Items.Clear()
                    Str = ""
                    Str = Trim(rs("Sof") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    ' The door number is joined to Add1 with ", " only when it exists: "12" and
                    ' "Main Rd" give "12, Main Rd", and an empty door number gives just "Main Rd".
                    Str = Trim(rs("DoorNo") & "")
                    If Trim(Str) <> "" Then
                        Str = Str & ", "
                    End If
                    Str = Str & Trim(rs("Add1") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    Str = Trim(rs("Add2") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    Str = Trim(rs("Add3") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    Str = Trim(rs("Area") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    ' City and pincode are joined with a space. When both are empty the result is
                    ' a single space, which trims to "" and is skipped.
                    Str = Trim(rs("City") & "") & " " & Trim(rs("Pincode") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    Str = Trim(rs("Phone") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    Str = Trim(rs("Cell") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    Str = Trim(rs("Email") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    Str = Trim(rs("TinNo") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If

                    Str = Trim(rs("PanNo") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If


                    Str = Trim(rs("GstNos") & "")
                    If Trim(Str) <> "" Then
                        .Items.Add(Str)
                    End If
                End With
                TxtPanNo1.Text = Trim(rs("Panno") & "")
                TxtPanNo.Text = Trim(rs("Panno") & "")
                TxtAadharNo.Text = Trim(rs("AadharNo") & "")
                TxtGSTNo.Text = Trim(rs("GstNos") & "")
                TxtLastVisitDate.Text = ""
                ' The date and time both come from the stored LastVisitTime.
                If Trim(rs("LastVisitTime") & "") <> "" Then TxtLastVisitDate.Text = Format(rs("LastVisitTime"), "dd/MMM/yyyy hh:mm tt")
                ' Val of an empty or non-numeric CusCode gives 0, so both the box and cuscode then
                ' hold 0.
                TxtCusCode.Text = Val(rs("CusCode") & "")
                cuscode = Val(rs("CusCode") & "")
                TxtCrOpeBalance.Text = ""
                ' Issues (RecIss='I') count as positive and all other rows as negative. For
                ' example, issues of 5000 and receipts of 3000 give 2000. The HAVING clause
                ' returns no row when the net is zero, so the balance box then stays blank.
                rs = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) Amount from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<>0 ", TranCon)
                If rs.Read = True Then
                    TxtCrOpeBalance.Text = Format(Val(rs("Amount") & ""), "0.00")
                    ' A positive net (more issued than received) is shown in red, and a negative
                    ' net in green.
                    If Val(TxtCrOpeBalance.Text) > 0 Then
                        TxtCrOpeBalance.ForeColor = Color.Red
                    Else
                        TxtCrOpeBalance.ForeColor = Color.Green
                    End If
                End If
                rs.Close()
                LblSavExist.Text = ""
                ' Any SavMaster row for this customer that is neither flagged de='Y' nor marked
                ' Closed='Y' is enough to show the SAVINGS label.
                rs = SKDATA("Select * From SavMaster where isnull(de,'')<>'Y' and Cuscode=" & Val(TxtCusCode.Text) & " and isnull(Closed,'')<>'Y' ", TranCon)
                If rs.Read = True Then
                    LblSavExist.Text = "SAVINGS"
                End If
                rs.Close()
            Else

            End If
        ElseIf e.KeyCode = Keys.F6 Then
            ' The company code is trimmed and uppercased before it is compared with the two fixed
            ' values. For any other company, F6 does nothing.
            If UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "KKKKK" Then
                If Trim(TxtCusID.Text) = "" Then
                    MsgBox("Invalid Customer ID")
                    Exit Sub
                End If
                If MsgBox("Do You Want UpDate PrivilegeID", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "A.Ravi") = MsgBoxResult.No Then Exit Sub
                ' The customer is looked up again by the same rule as Enter. When there is no
                ' match, the branch ends without any message.
                rs = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
                If rs.Read = True Then
                    CusNo = Val(rs("Cuscode") & "")
                    If Trim(rs("PrivilegeID") & "") <> "" Then
                        ' DefaultButton2 makes No the default, so pressing Enter at this prompt
                        ' keeps the existing ID and exits.
                        If MsgBox("Privilege ID [" & Trim(rs("PrivilegeID") & "") & "] Already Exist." & vbCrLf & "Name : " & Trim(rs("CusName") & "") & vbCrLf & "Cell : " & Trim(rs("Cell") & "") & vbCrLf & "Are You Change", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "A.Ravi") = MsgBoxResult.No Then Exit Sub
                    Else

                    End If
                    ' The entry is trimmed and uppercased. InputBox returns an empty string when
                    ' cancelled, so cancelling is handled the same as entering nothing and leads
                    ' to the clear-ID confirmation.
                    PrivilegeId = UCase(Trim(InputBox("Enter the PrivilegeID")))
                    If Trim(PrivilegeId) = "" Then
                        If MsgBox("Empty PrivilegeID. Are you UpDate", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "A.Ravi") = MsgBoxResult.No Then Exit Sub
                    Else
                        ' Searches every non-deleted customer for the new ID, including the
                        ' customer being edited. Confirming the prompt lets the same ID be stored
                        ' on more than one customer.
                        rs = SKDATA("Select * from customer with (nolock) where PrivilegeId='" & Replace(Trim(PrivilegeId), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
                        If rs.Read = True Then
                            If MsgBox("Privilege ID [" & Trim(PrivilegeId) & "] Already Exist." & vbCrLf & "Name : " & Trim(rs("CusName") & "") & vbCrLf & "Cell : " & Trim(rs("Cell") & "") & vbCrLf & "Are You Change", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "A.Ravi") = MsgBoxResult.No Then Exit Sub
                        End If
                    End If
                    ' The update is keyed on the code read from the lookup, not on the typed ID,
                    ' and it also blanks Transfered. A False result shows the retry message, and
                    ' no success message is given.
                    If SKCREATE("Update Customer Set Transfered='',PrivilegeId='" & Replace(UCase(Trim(PrivilegeId)), "'", "''") & "' where CusCode=" & Val(CusNo), MainCon) = False Then
                        MsgBox("UpDate Error. Kindly ReTry")
                        Exit Sub
                    End If
                    MsgBox("Update Success")
                End If

            End If
        ElseIf e.KeyCode = Keys.F3 Then
            ' The grid is shown, emptied and resized before the ID is checked. An empty or unknown
            ' ID therefore leaves a blank grid on screen until Escape hides it.
            With MsfCustomerDetails
                .Visible = True
                .Clear()
                .Width = 1229
                .Height = 422
                .Refresh()
                If Trim(TxtCusID.Text) = "" Then
                    MsgBox("Invalid Customer ID")
                    Exit Sub
                End If
                ' Repeats the Enter lookup so the report uses a freshly read customer code. Unlike
                ' Enter, a miss here shows a message and stops before any report work.
                rs = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
                If rs.Read = True Then
                    TxtCell.Text = Trim(rs("Cell") & "")
                    TxtNames.Text = IIf(Trim(rs("Salutation") & "") = "", "", Trim(rs("Salutation") & "") & ".") & Trim(rs("CusName") & "")
                    With LstAddress
                        .Items.Clear()
                        Str = ""
                        Str = Trim(rs("Sof") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("DoorNo") & "")
                        If Trim(Str) <> "" Then
                            Str = Str & ", "
                        End If
                        Str = Str & Trim(rs("Add1") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("Add2") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("Add3") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("Area") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("City") & "") & " " & Trim(rs("Pincode") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("Phone") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("Cell") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("Email") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("TinNo") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If

                        Str = Trim(rs("PanNo") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If


                        Str = Trim(rs("GstNos") & "")
                        If Trim(Str) <> "" Then
                            .Items.Add(Str)
                        End If
                    End With
                    TxtPanNo1.Text = Trim(rs("Panno") & "")
                    TxtPanNo.Text = Trim(rs("Panno") & "")
                    TxtAadharNo.Text = Trim(rs("AadharNo") & "")
                    TxtGSTNo.Text = Trim(rs("GstNos") & "")
                    TxtLastVisitDate.Text = ""
                    If Trim(rs("LastVisitTime") & "") <> "" Then TxtLastVisitDate.Text = Format(rs("LastVisitTime"), "dd/MMM/yyyy hh:mm tt")
                    TxtCusCode.Text = Val(rs("CusCode") & "")
                    cuscode = Val(rs("CusCode") & "")
                    TxtCrOpeBalance.Text = ""
                    rs = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) Amount from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<>0 ", TranCon)
                    If rs.Read = True Then
                        TxtCrOpeBalance.Text = Format(Val(rs("Amount") & ""), "0.00")
                        If Val(TxtCrOpeBalance.Text) > 0 Then
                            TxtCrOpeBalance.ForeColor = Color.Red
                        Else
                            TxtCrOpeBalance.ForeColor = Color.Green
                        End If
                    End If

                    rs.Close()
                    LblSavExist.Text = ""
                    rs = SKDATA("Select * From SavMaster where isnull(de,'')<>'Y' and Cuscode=" & Val(TxtCusCode.Text) & " and isnull(Closed,'')<>'Y' ", TranCon)
                    If rs.Read = True Then
                        LblSavExist.Text = "SAVINGS"
                    End If
                    rs.Close()
                Else
                    MsgBox("Invalid CustomerID")
                    Exit Sub
                End If
                ' Guards against a matched customer whose CusCode reads as zero or negative. The
                ' summary query below only takes rows with TCusCode greater than 0.
                If Val(TxtCusCode.Text) <= 0 Then
                    MsgBox("Invalid Customer")
                    Exit Sub
                End If

                Dim SqlStr As String
                SqlStr = ""
                Dim Font1 As New Font("Times New Roman", 12, FontStyle.Regular)
                Dim Font2 As New Font("Times New Roman", 12, FontStyle.Bold)
                Dim Font3 As New Font("Times New Roman", 14, FontStyle.Bold)
                Dim Style2 As CellStyle = Nothing
                ' Named styles are added to the grid on every F3 press. Of these, style3FontB
                ' (Label29's font) marks the company and customer-name rows, and Style2 (bold
                ' 12-point, black) marks the column-header and total rows.
                Style2 = .Styles.Add("Font1")
                Style2.Font = Font2
                Style2.ForeColor = Color.Black
                Dim styleCRight1 As CellStyle = Nothing
                styleCRight1 = .Styles.Add("CRight1")
                styleCRight1.Font = Font2
                styleCRight1.TextAlign = TextAlignEnum.RightCenter
                Dim styleCLeft1 As CellStyle = Nothing
                styleCLeft1 = .Styles.Add("CLeft1")
                styleCLeft1.TextAlign = TextAlignEnum.LeftCenter
                styleCLeft1.Font = Font2
                Style2.ForeColor = Color.Black
                Dim Style2Font2 As CellStyle = Nothing
                Style2Font2 = .Styles.Add("Font2")
                Style2Font2.Font = Font2
                Style2Font2.ForeColor = Label4.ForeColor
                Dim style2Font3 As CellStyle = Nothing
                style2Font3 = .Styles.Add("Font3")
                style2Font3.Font = Font3
                style2Font3.ForeColor = Label4.ForeColor

                Dim style1Font As CellStyle = Nothing
                style1Font = .Styles.Add("SmallFont")
                style1Font.Font = Label4.Font
                style1Font.ForeColor = Label4.ForeColor

                Dim style3FontB As CellStyle = Nothing
                style3FontB = .Styles.Add("bigFont")
                style3FontB.Font = Label29.Font
                style3FontB.ForeColor = Label1.ForeColor

                Dim StyleLeft As CellStyle = Nothing
                StyleLeft = .Styles.Add("CLeft")
                StyleLeft.TextAlign = TextAlignEnum.LeftCenter

                Dim styleCenter As CellStyle = Nothing
                styleCenter = .Styles.Add("CCenter")
                styleCenter.TextAlign = TextAlignEnum.CenterCenter

                Dim styleRight As CellStyle = Nothing
                styleRight = .Styles.Add("CRight")
                styleRight.TextAlign = TextAlignEnum.RightCenter

                Dim Style5 As CellStyle = Nothing
                Style5 = .Styles.Add("Yellow")
                Style5.BackColor = Color.Yellow

                Dim Style6 As CellStyle = Nothing
                Style6 = .Styles.Add("Cyan")
                Style6.BackColor = Color.Cyan

                Dim Style11 As CellStyle = Nothing
                Style11 = .Styles.Add("White")
                Style11.BackColor = Color.White

                Dim StyleBlue As CellStyle = Nothing
                StyleBlue = .Styles.Add("Blue")
                StyleBlue.BackColor = Color.MediumPurple

                Dim style4 As CellStyle = Nothing
                style4 = .Styles.Add("Green")
                style4.BackColor = Color.LimeGreen

                Dim stylerose As CellStyle = Nothing
                stylerose = .Styles.Add("Rose")
                stylerose.BackColor = Color.LightPink

                Dim style7 As CellStyle = Nothing
                style7 = .Styles.Add("Gray")
                style7.BackColor = Color.LightGray

                Dim style12 As CellStyle = Nothing
                style12 = .Styles.Add("Orange")
                style12.BackColor = Color.Red

                Dim Stylesft As CellStyle
                Stylesft = Msf.Styles.Add("test")

                ' Stylesft is created on Msf but applied below as the row style of the header and
                ' total rows of MsfCustomerDetails. It gives those rows a one-pixel black
                ' horizontal Fillet border.
                Stylesft = Msf.Styles.Add("b")
                Stylesft.Border.Direction = BorderDirEnum.Horizontal
                Stylesft.Border.Color = Color.Black
                Stylesft.Border.Width = 1
                Stylesft.Border.Style = BorderStyleEnum.Fillet

                Style5 = Nothing
                Style5 = .Styles.Add("Yellow")
                Style5.BackColor = Color.Yellow


                style4 = Nothing
                style4 = .Styles.Add("Green")
                style4.BackColor = Color.LightGreen

                Style6 = Nothing
                Style6 = .Styles.Add("cyan")
                Style6.BackColor = Color.Cyan

                Dim style10 As CellStyle = Nothing
                style10 = .Styles.Add("pink")
                style10.BackColor = Color.Pink

                Dim BillNo As String
                Dim SSnos, SSWt, SSAmt As Double
                Dim I, J As Integer
                Ref = "XXXXXX"
                BillNo = "XXXXXX"
                CustIds = "XXXXXX"
                MainCust = "..xxxx..df"
                SSAmt = 0
                SSnos = 0
                SSWt = 0
                LstGold = 0
                SaleWt = 0
                rC = 0
                ' SELECT INTO can only create a new table, so SKCLEAR runs first on the same name.
                ' Suffixing the name with Node_ID and ComputerID gives each workstation its own
                ' work table in the report database.
                SKCLEAR("SKCustomerTOSum" & Trim(conset.Node_ID) & Trim(ComputerID), conset.RepTranCon)
                ' Collects this customer's issue rows (RecIss='I', not flagged de='Y') from Sales,
                ' keyed on TCusCode, which is renamed SalesMan. They are grouped per bill with
                ' pieces, weight and total summed. For example, two lines of 1.5 and 2.0 on one
                ' bill become a single row with weight 3.5.
                SqlStr = "select EntryPoint,YearControl,Branch,RefNo,RecIssNo,TCusCode SalesMan,RDate,BillNo,sum(Pieces) Qty,SUM(Weight) Weight,SUM(Total) Amount into " & conset.RepTranDB & ".Dbo.SKCustomerTOSum" & Trim(conset.Node_ID) & Trim(ComputerID) & " from " & conset.TRANDB & ".Dbo.Sales D where isnull(de,'')<>'Y' and ISNULL(TCusCode,0)>0 and RecIss='I' "
                SqlStr = SqlStr & " and isnull(TCusCode,0)=" & Val(TxtCusCode.Text) & ""
                SqlStr = SqlStr & " group by EntryPoint,YearControl,Branch,RefNo,RecIssNo,TCusCode,RDate,BillNo"
                If SKCREATE(SqlStr, conset.BackCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Ravi")
                    Exit Sub
                End If
                ' Regroups the work table per bill and adds a row count. It fetches the customer
                ' ID, name and cell through correlated subqueries against MAINDB on CusCode =
                ' SalesMan. Since SalesMan holds the selected customer's code, these columns
                ' repeat that customer's details on every row.
                SqlStr = "select BillNo,RDate,EntryPoint,YearControl,Branch,RefNo,RecIssNo,SalesMan,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.SalesMan) CustID,"
                SqlStr = SqlStr & "(select top 1 CusName from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.SalesMan) CusName,"
                SqlStr = SqlStr & "(select top 1 Cell from " & MAINDB & ".Dbo.customer with (nolock) where "
                SqlStr = SqlStr & "CusCode=D.SalesMan) Cell,"
                SqlStr = SqlStr & "COUNT(BillNo) Nos,SUM(Weight) Weight,SUM(Amount) Amount"
                SqlStr = SqlStr & " from " & conset.RepTranDB & ".Dbo.SKCustomerTOSum" & Trim(conset.Node_ID) & Trim(ComputerID) & " D group by BillNo,RDate,EntryPoint,YearControl,Branch,RefNo,RecIssNo,SalesMan Order by CustID"
                rs = SKDATA(SqlStr, BackCon)
                ' r is not declared in this method. It is reset here and then serves both as the
                ' "first record" test and as the bill count shown in the total row.
                r = 0
                Str = ""

                While rs.Read = True
                    ' The title block and column headings are built only while reading the first
                    ' record. If the query returns nothing, they are never built and only the
                    ' total row appears.
                    If r = 0 Then

                        .Rows.Count = 1
                        .Cols.Count = 15
                        .Row = .Rows.Count - 1
                        I = 0
                        Str = COM
                        If Trim(Str) <> "" Then
                            ' The same text is written into all 15 cells of the row. With free
                            ' merging turned on for that row, equal neighbouring cells merge into
                            ' one cell spanning the grid width.
                            For I = 0 To .Cols.Count - 1
                                .Item(.Row, I) = Str
                                .SetCellStyle(.Row, I, style3FontB)
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 30
                        End If

                        ' add1, add2, area, city, phone and COM are values held outside this
                        ' method. Each one gets its own merged line only when it is non-blank.
                        Str = add1 & " " & add2
                        If Trim(Str) <> "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For I = 0 To .Cols.Count - 1
                                .Item(.Row, I) = Str
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        Str = area & " " & city
                        If Trim(Str) <> "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For I = 0 To .Cols.Count - 1
                                .Item(.Row, I) = Str
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        Str = phone
                        If Trim(Str) <> "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For I = 0 To .Cols.Count - 1
                                .Item(.Row, I) = Str
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        ' A row holding a single space is always added as a spacer between the
                        ' company lines and the customer lines.
                        Str = " "
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        For I = 0 To .Cols.Count - 1
                            .Item(.Row, I) = Str
                        Next
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .AllowMerging = AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20

                        Str = "Customer ID : " & Trim(rs("CustId") & "")
                        If Trim(Str) <> "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For I = 0 To .Cols.Count - 1
                                .Item(.Row, I) = Str
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        Str = Trim(rs("CusName") & "")
                        If Trim(Str) <> "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For I = 0 To .Cols.Count - 1
                                .Item(.Row, I) = Str
                                .SetCellStyle(.Row, I, style3FontB)
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 30
                        End If

                        Str = Trim(rs("Cell") & "")
                        If Trim(Str) <> "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For I = 0 To .Cols.Count - 1
                                .Item(.Row, I) = Str
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        ' Only columns 0 to 4 are visible. Columns 10 to 14 are hidden and carry
                        ' the bill keys (RefNo, BillNo, YearControl, Branch) on each data row.
                        ' Column 12 gets a heading but is not filled per row.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "BillDate"
                        .Cols(0).Width = 100
                        .Item(.Row, 1) = "BillNo"
                        .Cols(1).Width = 100
                        .Item(.Row, 2) = "Particulars"
                        .Cols(2).Width = 250
                        .Item(.Row, 3) = "Weight"
                        .Cols(3).Width = 150
                        .Item(.Row, 4) = "Amount"
                        .Cols(4).Width = 150
                        .Cols(5).Visible = False
                        .Cols(6).Visible = False
                        .Cols(7).Visible = False
                        .Cols(8).Visible = False
                        .Cols(9).Visible = False
                        .Item(.Row, 10) = "RefNo"
                        .Cols(10).Visible = False
                        .Item(.Row, 11) = "BillNo"
                        .Cols(11).Visible = False
                        .Item(.Row, 12) = "CusCode"
                        .Cols(12).Visible = False
                        .Item(.Row, 13) = "YearControl"
                        .Cols(13).Visible = False
                        .Item(.Row, 14) = "Branch"
                        .Cols(14).Visible = False

                        .AllowMerging = AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter

                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, I, Style2)
                        Next
                        .Rows(.Row).Style = Stylesft
                        .Rows(.Row).HeightDisplay = 30

                        ' Every row built so far becomes fixed, so the title block and headings
                        ' stay in place while the bill rows scroll.
                        .Rows.Fixed = .Rows.Count
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' Column 1 shows RecIssNo under the "BillNo" heading, column 2 shows
                    ' EntryPoint under "Particulars", and the real BillNo is kept in hidden column
                    ' 11.
                    .Item(.Row, 0) = Format(rs("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 1) = Trim(rs("RecIssNo") & "")
                    .Item(.Row, 2) = Trim(rs("EntryPoint") & "")
                    .Cols(2).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 3) = Format(Val(rs("Weight") & ""), "0.000")
                    .Item(.Row, 4) = Format(Val(rs("Amount") & ""), "0.00")
                    .Item(.Row, 10) = Val(rs("RefNo") & "")
                    .Item(.Row, 11) = Trim(rs("BillNo") & "")
                    .Item(.Row, 13) = Trim(rs("YearControl") & "")
                    .Item(.Row, 14) = Val(rs("Branch") & "")
                    ' The totals are summed from the formatted cell text, so they add the rounded
                    ' values. A weight of 1.2345 enters as 1.235 and an amount of 99.999 enters as
                    ' 100.00. LstGold adds weight and SSWt adds amount.
                    LstGold = LstGold + Val(.Item(.Row, 3) & "")
                    SSWt = SSWt + Val(.Item(.Row, 4) & "")
                    r = r + 1
                End While
                ' The total row is always added. With no records it reads "TOTAL ( 0 )" and both
                ' sums stay blank.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 2) = "TOTAL" & " ( " & r & " )"
                ' The weight total is shown with three decimals like the rows: 1.234
                ' + 2.345 = 3.579 appears as "3.579". A zero total is left blank.
                .Item(.Row, 3) = IIf(Val(LstGold) <> 0, Format(Val(LstGold), "0.000"), "")
                ' The amount total follows the row format of two decimals: 1500.50 + 250.25 shows
                ' as "1750.75", and a zero total is left blank.
                .Item(.Row, 4) = IIf(Val(SSWt) <> 0, Format(Val(SSWt), "0.00"), "")
                For J = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, J, Style2)
                Next
                .Rows(.Row).Style = Stylesft
                .Rows(.Row).HeightDisplay = 30

                .Refresh()
                .Focus()
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides the grid and leaves its contents and the customer fields
            ' unchanged.
            MsfCustomerDetails.Visible = False
        End If
    End Sub
End Class
