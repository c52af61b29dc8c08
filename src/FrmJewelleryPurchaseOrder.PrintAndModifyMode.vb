' Prints one purchase order by reading a five-line parameter file, copying the matching order rows
' into a table for this workstation, and then driving a report form. RecPrint takes the reference
' number, issue number, type, year code and date from SupSalPrint.txt. It then builds one SELECT
' INTO that adds operator, product and party or delivery customer text to each non-deleted row. If
' that statement succeeds, it resets the report form, fills its header and footer labels, and runs
' the report. Choosing the modify option only calls FillShow.
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        Dim L1 As String
        Dim I As Integer
        Dim ETD As Date
        Dim DueDate As Date
        Dim YearControl As String
        Dim RecVal As Double
        Dim IssVal As String
        I = 0
        L1 = ""
        YearControl = ""
        ETD = #12:00:00 AM#
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Do While Not EOF(1)
            I = I + 1
            ap = LineInput(1)
            If I = 1 Then
                ' The text is converted to Double on assignment, and IssVal on the next branch
                ' stays a string.
                RecVal = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 2 Then
                IssVal = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 3 Then
                L1 = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 5 Then
                DueDate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting DueDate as dd/MMM/yyyy and parsing it back drops any time of day.
                ' This lets ETD match rdate as a plain date in the query.
                ETD = CDate(DueDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        Dim SRe As String
        SRe = ""
        ' The table name joins Node_ID and ComputerID so each workstation has its own table.
        ' SELECT INTO fails if its target already exists, so that name is passed to SKCLEAR before
        ' the create.
        SKCLEAR("POPrints" + Trim(Node_ID) + Trim(ComputerID), RepTranCon)
        ' Each lookup is a correlated subquery with Top 1, so a missing code gives NULL and a
        ' duplicate code gives one arbitrary row.
        SRe = "select (select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=D.subcode) SubProName," & _
         "(select Top 1 OperName from " & MAINDB & ".dbo.Operator where Oper_Code=D.StaffCode) StaffName," & _
         "(select Top 1 OperName from " & MAINDB & ".dbo.Operator where Oper_Code=D.SupvCode) SupvName," & _
          "(select top 1 SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) ShName,RDate,DueDAte,PONo,SubCode,Metal,Pieces,Weight,TotWeight,RefNo,RecIssNo,YearControl,Branch,RecIss,ReMarks,IndentIntlineSet,CusCode,DelvCusCode,StaffCode,SupvCode,IndentRecIssNo,EntryPoint,Procode,"
        ' The salutation gets a trailing dot only when it is non-empty, so 'Mr' and 'ABC' give
        ' 'Mr.ABC', and an empty salutation gives just 'ABC'.
        SRe = SRe + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else '' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) PartyName,"
        ' Each address part is added with its separator only when it is non-empty, so blank parts
        ' leave no stray commas.
        SRe = SRe + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) PAdd,"
        SRe = SRe + "(Select Top 1 (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) PArea,"
        SRe = SRe + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) PCity,"
        SRe = SRe + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) PPhone, "
        ' Both GST and PAN give 'GSTIN : g | PAN : p', only PAN gives 'PAN : p', and neither gives
        ' an empty string.
        SRe = SRe + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) PGst,"
        ' The state code columns are always emitted as Null for both party and delivery.
        SRe = SRe + "(Select Top 1 Email from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) PEmail,Null PStateCode,"
        ' The same text blocks are repeated, keyed on DelvCusCode, for the delivery customer.
        SRe = SRe + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else '' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=D.DelvCusCode) DeliveryName,"
        SRe = SRe + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=D.DelvCusCode) DAdd,"
        SRe = SRe + "(Select Top 1 (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=D.DelvCusCode) DArea,"
        SRe = SRe + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=D.DelvCusCode) DCity,"
        SRe = SRe + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.DelvCusCode) DPhone, "
        SRe = SRe + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=D.DelvCusCode) DGst,"
        SRe = SRe + "(Select Top 1 Email from " & MAINDB & ".Dbo.Customer where CusCode=D.DelvCusCode) DEmail,Null DStateCode,"
        SRe = SRe + "BQty1,BQty2,BQty3,BQty4,BQty102,BQty999 "
        SRe = SRe + " into " & RepTranDB & ".Dbo.POPrints" & Trim(Node_ID) & Trim(ComputerID)
        SRe = SRe + " from purchaseorder D where ISNULL(de,'')<>'Y' "
        ' Val turns non-numeric reference or issue text into 0. Single quotes in the type and year
        ' code are doubled before they are placed in the SQL literals.
        SRe = SRe + "  and refno=" & Val(RecVal) & " and RecIssNo=" & Val(IssVal) & " and RecIss='" & Replace(Trim(L1), "'", "''") & "' and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & ETD.ToString("dd/MMM/yyyy") & "' Order By D.IndentIntlineSet "

        ' The create runs on TranCon, while the clear above used RepTranCon. When the create
        ' returns False, the user is told to retry and the report is not opened.
        If SKCREATE(SRe, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe")
            Exit Sub
        End If
        ' Calling Close and then Show on the form discards any earlier state before the labels are
        ' set.
        RepBranchIssueReport.Close()
        RepBranchIssueReport.Show()
        BranchIssueFilter = "PURCHASEORDERS"
        RepBranchIssueReport.LblReportName.Text = "PURCHASEORDERS"
        ' The empty SRe is reused to blank the unused header labels.
        SRe = ""
        RepBranchIssueReport.LblHead.Text = SRe
        RepBranchIssueReport.LblSite.Text = SRe
        RepBranchIssueReport.LblMeterial.Text = SRe
        RepBranchIssueReport.LblVehicle.Text = SRe
        RepBranchIssueReport.LblDate.Text = SRe
        RepBranchIssueReport.Text = "PURCHASEORDERS"
        RepBranchIssueReport.LblTrans.Text = "PURCHASEORDERS"
        RepBranchIssueReport.Label1.Text = "GOLDEN CREST JEWELLERS"
        RepBranchIssueReport.Label2.Text = "12/34, Market Road,"
        RepBranchIssueReport.Label3.Text = "Sampletown - 600 000."
        RepBranchIssueReport.Label4.Text = "Ph : 0400-1234567"
        RepBranchIssueReport.Label5.Text = "GSTIN : 33AAAAA0000A1Z5"
        RepBranchIssueReport.Label6.Text = ""
        RepBranchIssueReport.Label7.Text = "State Code : 33"
        RepBranchIssueReport.Label8.Text = ""
        RepBranchIssueReport.Label9.Text = "For   GOLDEN CREST JEWELLERS"
        ' This footer text, with its delivery terms and weight tolerances, goes into Label10.
        SRe = "*Goods must be deliver 100% finishing and with in due date, and if hallmark not pass or any damage goods will be return. *Above mention product range may be below 10 gm means +/-0.5gm if above 10gm means +/-1grm it will be consider."
        RepBranchIssueReport.Label10.Text = SRe
        ' The report form's button handler is called directly with E1, so the report runs without
        ' a user click.
        RepBranchIssueReport.CmdReport_Click(RepBranchIssueReport.CmdReport, E1)
    End Sub
    ''' <summary>
    ''' Switching to modify mode refreshes the form through FillShow.
    ''' </summary>
    Private Sub RadioModify_Click(sender As Object, e As EventArgs) Handles RadioModify.Click
        FillShow()
    End Sub
End Class
