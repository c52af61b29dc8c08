' Builds a print preview for one bill and handles the keyboard for the report's filter combo
' boxes. RecPrint reads the bill keys from a five-line text file in SKCurDir and rebuilds a
' per-node work table from Sales, filling in branch, customer, collection and outstanding figures.
' It writes the bill total in words into every row and opens the preview through
' PreparePrintDocument, after resetting StartRno and PrnRno. The combo boxes follow one pattern:
' Enter and Leave call BackcolorSk with 1 and 0, F1 loads the list, and the Enter key moves focus
' to the next field. CmbParty and CboMetal build the same party query from the metal and category
' selections.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math
Partial Public Class FrmOutStandingReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gets the bill to print from SupIndentPrint.txt rather than from the grid. It creates
    ''' sksalespaint plus Node_ID with SELECT ... INTO and then previews that table. Every step
    ''' depends on the step before it, and any failure shows a message or ends at FileErr.
    ''' </summary>
    Private Sub RecPrint()
        ' Any runtime error jumps to FileErr, which closes file 1 and leaves with no message. This
        ' covers bad file text, a failed conversion and errors in the database or preview steps.
        On Error GoTo FileErr
        Dim RDate As Date
        Dim Billno As String
        Dim RefNo As Double
        Dim RecIssno As String
        Dim NoRec As Integer
        Dim Rect As SqlDataReader
        Dim YearControl As String
        Dim Tax As Double
        Dim Total As Double
        Call FileOpen(1, SKCurDir & "\SupIndentPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim Str(5) As String
        Dim SrlNo As String
        Tax = 0
        Dim Wt As Double
        Dim Pcs As Double
        Dim Rate As Double
        Dim Amt As Double
        Wt = 0
        Amt = 0
        Rate = 0
        Pcs = 0
        Dim ND As Integer
        NoRec = 0
        Dim RecIssCondition As String = ""
        ' Lines are read by position, and only the first five are used: RefNo, Billno, RecIssno,
        ' YearControl and RDate. Each value is the text after the first colon, so "Bill No:A12"
        ' gives "A12". A line with no colon gives InStr 0, so Mid starts at 1 and the whole line
        ' is kept.
        Do While Not EOF(1)
            NoRec = NoRec + 1
            AP = LineInput(1)
            If NoRec = 1 Then
                ' RefNo is a Double, so the text is converted implicitly. Non-numeric text raises
                ' an error and ends at FileErr.
                RefNo = Mid(AP, InStr(1, AP, ":") + 1)
            ElseIf NoRec = 2 Then
                Billno = Mid(AP, InStr(1, AP, ":") + 1)
            ElseIf NoRec = 3 Then
                RecIssno = Mid(AP, InStr(1, AP, ":") + 1)
            ElseIf NoRec = 4 Then
                YearControl = Mid(AP, InStr(1, AP, ":") + 1)
            ElseIf NoRec = 5 Then
                ' The text is converted to a Date on assignment, and a string that is not a date
                ' raises an error and goes to FileErr.
                RDate = Mid(AP, InStr(1, AP, ":") + 1)
                ' Formatting to dd/MMM/yyyy and converting back drops any time part, so RDate ends
                ' at midnight of the same day.
                RDate = RDate.ToString("dd/MMM/yyyy")
            End If
        Loop
        ' FileClose takes an array of file numbers, and the array {1} closes the parameter file
        ' before the database work starts.
        Dim TR(0) As Integer
        TR(0) = 1
        Call FileClose(TR)
        ' Both table names are passed to SKCLEAR first, because SELECT ... INTO fails when the
        ' target table already exists. The Node_ID suffix gives each workstation its own copy.
        Call SKCLEAR("sksalespaint" & Trim(Node_ID), TranCon)
        Call SKCLEAR("sksalespaint", TranCon)
        NoRec = 0
        Dim SK As String = ""
        ' Builds one row for each Sales line of the bill. invoiceNo joins the branch's BranchID to
        ' RecIssNo, so BranchID "K" and RecIssNo 45 give "K45".
        SK = "SELECT Weight,UpTime,(select top 1 BranchID from " & MAINDB & ".Dbo.Branch where BranchCode=d.Branch)+cast(recissno as varchar(20)) invoiceNo,(select top 1 cusname from " & MAINDB & ".dbo.Customer where Cuscode=d.tcuscode) CusName,"
        SK = SK + "(select top 1 branch from " & MAINDB & ".dbo.branch where branchcode=d.branch) Branch,"
        SK = SK + "(select top 1 subproname from " & MAINDB & ".dbo.SubProduct where subcode=d.subcode) ProductName,"
        SK = SK + "Billno,RecIssno,RDate,Total,OrderNo,"
        ' Amount adds back the line's pdiscamt, cdiscamt and discount, treating each NULL as 0. So
        ' amount 900 with 50, 30 and 20 of discounts prints as 1000.
        SK = SK + "(select top 1 unit from " & MAINDB & ".dbo.SubProduct where subcode=d.subcode) Unit,Pieces Qty,Rate,isnull(amount,0)+isnull(pdiscamt,0)+isnull(cdiscamt,0)+isnull(discount,0) Amount,"
        ' ADD1 puts the door number and a comma in front of ADD1 only when a door number is
        ' present. The B-prefixed block below does the same for the branch address.
        SK = SK + "(SELECT TOP 1 (case when isnull(DOORNO,'')='' then '' else isnull(Doorno,'') + ',' end)+ ADD1 FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) ADD1,"
        SK = SK + "(SELECT TOP 1 ADD2 FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) ADD2,"
        SK = SK + "(SELECT TOP 1 ADD3 FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) ADD3,"
        SK = SK + "(SELECT TOP 1 AREA FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) AREA,"
        SK = SK + "(SELECT TOP 1 CITY FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) CITY,"
        SK = SK + "(SELECT TOP 1 PINCODE FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) PINCODE,"
        SK = SK + "(SELECT TOP 1 PHONE FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) PHONE,"
        SK = SK + "(SELECT TOP 1 STATE FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) STATE,"
        SK = SK + "(SELECT TOP 1 CELL FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) CELL,"
        SK = SK + "(SELECT TOP 1 TINNO FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=D.TCUSCODE) TINNO,"
        ' The B columns hold the branch's own address. It is found through the AcHeadMaster row
        ' whose DealerSeal equals the branch's CompCode followed by its branch code, so CompCode
        ' "AB" and branch code 3 match "AB3".
        SK = SK + "(SELECT TOP 1 (case when isnull(DOORNO,'')='' then '' else isnull(Doorno,'') + ',' end)+ ADD1 FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BADD1,"
        SK = SK + "(SELECT TOP 1 ADD2 FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BADD2,"
        SK = SK + "(SELECT TOP 1 ADD3 FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BADD3,"
        SK = SK + "(SELECT TOP 1 AREA FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BAREA,"
        SK = SK + "(SELECT TOP 1 CITY FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BCITY,"
        SK = SK + "(SELECT TOP 1 PINCODE FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BPINCODE,"
        SK = SK + "(SELECT TOP 1 PHONE FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BPHONE,"
        SK = SK + "(SELECT TOP 1 STATE FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BSTATE,"
        SK = SK + "(SELECT TOP 1 CELL FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BCELL,"
        SK = SK + "(SELECT TOP 1 PANNO FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select Top 1 CusCode from AcHeadMaster where DealerSeal=(select top 1 "
        SK = SK + "CompCode + CAST(branchcode as varchar(10)) from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch))) BTINNO,"
        ' RepName is the Customer name tied to the operator whose oper_code equals the line's
        ' SalesMan.
        SK = SK + "(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".dbo.Customer WHERE Cuscode=(select top 1 cuscode from " & MAINDB & ".dbo.Operator where "
        SK = SK + "oper_code=D.SalesMan))RepName,"
        ' This subquery and each subquery below match the row on RefNo, YearControl, RecIssNo,
        ' Branch and Billno, and skip rows whose de is 'Y'.
        SK = SK + "(select top 1 DueDate from OutStanding where RefNo=D.RefNo and YearControl=D.YearControl and RecIssNo=d.RecIssNo and "
        SK = SK + "Branch=d.Branch and ISNULL(de,'')<>'Y' and Billno=D.Billno) DueDate,VehicleNo,BillTypes OrderType,TaxPer,"
        ' RndOff and Tax are signed sums from Collection, where R amounts add and all others
        ' subtract. They differ only in Flag: RO for RndOff and T for Tax.
        SK = SK + "(select sum(case when reciss='R' then Amount else -Amount end) from Collection where RefNo=D.RefNo and YearControl=D.YearControl and RecIssNo=d.RecIssNo and "
        SK = SK + "Branch=d.Branch and ISNULL(de,'')<>'Y' and Billno=D.Billno and Flag='RO') RndOff,"
        SK = SK + "(select sum(case when reciss='R' then Amount else -Amount end) from Collection where RefNo=D.RefNo and YearControl=D.YearControl and RecIssNo=d.RecIssNo and "
        SK = SK + "Branch=d.Branch and ISNULL(de,'')<>'Y' and Billno=D.Billno and Flag='T') Tax,"
        ' Disc sums round(pieces × weight × PdiscAmt, 2) over the bill, using a weight of 1 when
        ' weight is 0 or NULL. So 2 pieces, weight 0 and PdiscAmt 15 give 30.
        SK = SK + "(select sum(isnull(round((isnull(pieces,0)*(case when isnull(weight,0) = 0 then 1 else ISNULL(Weight,0) end))*ISNULL(PdiscAmt,0),2),0)) from Sales where RefNo=D.RefNo and YearControl=D.YearControl and RecIssNo=d.RecIssNo and "
        SK = SK + "Branch=d.Branch and ISNULL(de,'')<>'Y' and Billno=D.Billno) Disc,(select sum(isnull(CDiscAmt,0)) from Sales where RefNo=D.RefNo and YearControl=D.YearControl and RecIssNo=d.RecIssNo and "
        SK = SK + "Branch=d.Branch and ISNULL(de,'')<>'Y' and Billno=D.Billno) CDiscAmt,(select top 1 isnull(CDiscPer,0) from Sales where RefNo=D.RefNo and YearControl=D.YearControl and RecIssNo=d.RecIssNo and "
        SK = SK + "Branch=d.Branch and ISNULL(de,'')<>'Y' and Billno=D.Billno and isnull(CDiscPer,0)<>0) CDiscPer,(select sum(isnull(Discount,0)) from Sales where RefNo=D.RefNo and YearControl=D.YearControl and RecIssNo=d.RecIssNo and "
        SK = SK + "Branch=d.Branch and ISNULL(de,'')<>'Y' and Billno=D.Billno) TokenAmt,"
        ' Final is the signed Collection total over the flags S, T, RO, LS and SR. It is the
        ' figure turned into words below.
        SK = SK + "(select sum(case when reciss='R' then Amount else -Amount end) from Collection where RefNo=D.RefNo and YearControl=D.YearControl and RecIssNo=d.RecIssNo and "
        ' AmtWord1 is created here as an empty varchar(200) column so that the update further down
        ' has a column to fill.
        SK = SK + "Branch=d.Branch and ISNULL(de,'')<>'Y' and Billno=D.Billno and Flag in('S','T','RO','LS','SR')) Final,cast('' as varchar(200)) AmtWord1"
        SK = SK + " into sksalespaint" & Trim(Node_ID)
        ' String keys have single quotes doubled before they are embedded. RefNo goes through Val,
        ' and RDate is matched as dd/MMM/yyyy text.
        SK = SK + " from Sales D Where Billno='" & Trim(Billno).Replace("'", "''") & "' and YearControl='" & Trim(YearControl).Replace("'", "''") & "' and RefNo=" & Val(RefNo) & " and RDate='" & RDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        If SKCREATE(SK, TranCon) = True Then
            ' Adds an AmtWords1 column and an Rno identity column, which numbers the work-table
            ' rows from 1.
            If SKCREATE("Alter Table sksalespaint" & Trim(Node_ID) & " Add AmtWords1 varchar(200),Rno int identity(1,1)", TranCon) = True Then
                ' Only the first row is read. Its Final is converted to words and then written
                ' into every row by the update.
                Rect = SKDATA("Select * from sksalespaint" & Trim(Node_ID), TranCon)
                If Rect.Read = True Then
                    Dim AmtWord1 As String = ""
                    Dim CusCode As String = ""
                    ' Appending "" turns a NULL Final into text, and Val then gives 0 instead of
                    ' raising an error.
                    AmtWord1 = SKPer.NoToWord(Val(Rect.Item("final") & ""))
                    ' The reader is closed before the UPDATE runs on the same TranCon connection.
                    Rect.Close()
                    If SKCREATE("update sksalespaint" & Trim(Node_ID) & " set Amtword1='" & Trim(AmtWord1) & "'", TranCon) = True Then

                    Else
                        MsgBox("Generate Problem Kindly Retry")
                        Exit Sub
                    End If
                Else
                    ' With no rows, the reader is closed and the code still reaches the preview,
                    ' which then has an empty table.
                    Rect.Close()
                End If
            Else
                MsgBox("Generate Problem Kindly Retry")
                Exit Sub
            End If
            ' Both counters go back to 0 before PreparePrintDocument builds the document, so each
            ' preview starts from fresh counters.
            StartRno = 0
            PrnRno = 0
            SKPrintPreviewDialog.Document = PreparePrintDocument()
            SKPrintPreviewDialog.WindowState = FormWindowState.Maximized
            ' A zoom of 1 shows the page at full size in the maximised preview.
            SKPrintPreviewDialog.PrintPreviewControl.Zoom = 1
            SKPrintPreviewDialog.ShowDialog()
            Exit Sub
        Else
            MsgBox("Generate Problem Kindly Retry")
        End If
        Exit Sub
' Reached only through On Error. The handler closes the parameter file and the sub ends without
' telling the user.
FileErr:
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Marking every key press as handled stops typed characters from reaching the grid, so it
    ''' cannot be edited from the keyboard.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub
    Private Sub MsfDetail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfDetail.KeyPress
        e.Handled = True
    End Sub
    Private Sub CboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Enter
        BackcolorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to DtpToDate. F1 reloads the staff list with an "ALL" entry.
    ''' </summary>
    Private Sub CboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The branch number is the text after the backtick in CboBranch, so "MAIN`0" gives 0.
            ' When it is 0, all operators not marked deleted are listed. Otherwise only operators
            ' with an OperDepartment row that has no EndDate are listed.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`", CompareMethod.Text) + 1)) = 0 Then
                CboStaff = FillComboBox1(CboStaff, "select OperName Name,Oper_Code Code from " & _
                            "Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "ALL", 1)
            Else
                CboStaff = FillComboBox1(CboStaff, "select OperName Name,Oper_Code Code from " & _
                           "Operator where isnull(de,'')<>'Y' and Oper_Code in(select Oper_code from OperDepartment where isnull(de,'')<>'Y' and isnull(EndDate,'')='') Order by Name", MainCon, "ALL", 1)
            End If
        End If
    End Sub
    Private Sub CboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Leave
        BackcolorSk(sender, 0)
    End Sub
    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Enter
        BackcolorSk(sender, 1)
    End Sub
    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' For these company codes the project list is limited to ProjectCode 20. For all
            ' others, every project not marked inactive is listed.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Then
                CboProject = FillComboBox(CboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N' and projectcode=20 Order By ProjectCode", MainCon, "ALL")
            Else
                CboProject = FillComboBox(CboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "ALL")
            End If

            ' The first item loaded becomes the current text. An empty result only shows a message
            ' and leaves the text as it was.
            If CboProject.Items.Count > 0 Then
                CboProject.Text = CboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            CboCategory.Focus()
        End If
    End Sub
    Private Sub CboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Leave
        BackcolorSk(sender, 0)
    End Sub
    Private Sub CboProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.SelectedIndexChanged
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackcolorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Msg As String = ""
            If Trim(CboMetal.Text) <> "" Then
                ' The metal filter is applied only when the user answers Yes, and the default
                ' button is No. The category filter is added when a category other than ALL is
                ' set. This block is repeated in CboMetal_KeyDown, so keep the two in step.
                If MsgBox("Metal Wise Filter", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
                    Msg = " and isnull(A.Metals,'')=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Trim(CboMetal.Text).Replace("'", "''") & "') "
                End If
            End If
            If Trim(CboCategory.Text) <> "" And Trim(CboCategory.Text) <> "ALL" Then
                Msg = Msg + " and  isnull(B.Category,'')='" & Trim(CboCategory.Text).Replace("'", "''") & "' "
            End If
            ' Lists parties from AcHeadMaster through TranCon, joined to the main database's
            ' customers. The filter text built above is placed before the ORDER BY, and both
            ' tables exclude rows whose de is 'Y'.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & Msg & " Order By B.CusName", TranCon, "", 1)
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackcolorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub

    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackcolorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Pressing Enter here refreshes the party list with the current metal and category filters,
    ''' then moves focus to CmbParty.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Msg As String = ""
            If Trim(CboMetal.Text) <> "" Then
                If MsgBox("Metal Wise Filter", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
                    Msg = " and isnull(A.Metals,'')=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Trim(CboMetal.Text).Replace("'", "''") & "') "
                End If
            End If
            If Trim(CboCategory.Text) <> "" And Trim(CboCategory.Text) <> "ALL" Then
                Msg = Msg + " and  isnull(B.Category,'')='" & Trim(CboCategory.Text).Replace("'", "''") & "' "
            End If
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & Msg & " Order By B.CusName", TranCon, "", 1)
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 loads the names of metals not marked inactive, with no extra entry added.
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackcolorSk(sender, 0)
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
    End Sub

    Private Sub ChkSummary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.CheckedChanged
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboAmt.SelectedIndexChanged

    End Sub

    Private Sub CboTranType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Enter
        BackcolorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to CboMetal. F1 rebuilds a fixed list of transaction types.
    ''' </summary>
    Private Sub CboTranType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboMetal.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Each item except ALL is a label, a backtick and a code, the same form that is read
            ' back from CboBranch above. EMPTY carries a single space as its code.
            With CboTranType
                .Items.Clear()
                .Items.Add("ALL")
                .Items.Add("EMPTY` ")
                .Items.Add("OTHERS`OT")
                .Items.Add("PURCHASE`PU")
                .Items.Add("PURCHASE RETURN`PR")
                .Items.Add("SALES`SA")
                .Items.Add("REPAIR`RE")
                .Items.Add("APPROVAL`AP")
                .Items.Add("MANUFACTURING`MF")
                .Items.Add("BRANCH`BR")
            End With
        End If
    End Sub

    Private Sub CboTranType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Leave
        BackcolorSk(sender, 0)
    End Sub

    Private Sub CboTranType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranType.SelectedIndexChanged

    End Sub

    Private Sub CboMSME_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMSME.Enter
        BackcolorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus to CmdView. F1 lists distinct, non-blank MSME numbers of customers not
    ''' marked deleted.
    ''' </summary>
    Private Sub CboMSME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMSME.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboMSME = FillComboBoxNormal(CboMSME, "Select Distinct isnull(MSMENo,'') Name from Customer where isnull(de,'')<>'Y' and isnull(MSMENo,'')<>'' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMSME_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMSME.Leave
        BackcolorSk(sender, 0)
    End Sub

    Private Sub CboMSME_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMSME.SelectedIndexChanged

    End Sub

End Class
