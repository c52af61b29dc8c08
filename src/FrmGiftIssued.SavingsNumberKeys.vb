' On Enter in the savings-number combo, this handler checks one savings account and, if it passes,
' adds it as a gift row to LstSavings. On Escape it moves on to the tag number, but only once at
' least one row is listed. The checks run in order: closed account, gift already issued, exactly
' one live master row, a nonzero customer code, then the SAVINGSCODE parameter. Along the way it
' fills the scheme fields, the photo, the installment grid and the customer address list. It then
' works out the gift value and sets focus based on conset.compcode and the scheme code.
Imports System.Data.SqlClient
Partial Public Class FrmGiftIssued
    Inherits System.Windows.Forms.Form

    Private Sub CboSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSavNo.KeyDown
        Dim ssql As String
        Dim rs As SqlDataReader = Nothing
        Dim ghg As Integer
        ssql = ""
        ' Escape is only a way out of this field when LstSavings already holds a row; with no rows
        ' the user stays here with a warning.
        If e.KeyCode = Keys.Escape Then
            If LstSavings.Items.Count > 0 Then
                TxtTagNo.Focus()
            Else
                MsgBox("Invalid Savings Entry")
            End If
        Else
            If e.KeyCode = Keys.Enter Then
                ' Whitespace-only input falls through to the "Please Fill Saving No" branch at the
                ' bottom.
                If Trim(CboSavNo.Text) <> "" Then
                    ssql = ""
                    Dim iCustCount As Integer = 0
                    ' tcuscode is reset so a customer code from an earlier savings number cannot
                    ' be reused if the master lookup below finds nothing.
                    tcuscode = 0
                    If conset.SchemeSelect = False Then
                        ' When the scheme is not chosen by hand, the scheme combo is loaded from
                        ' the scheme of this savings number and its first item is selected.
                        ' Apostrophes in the typed number are doubled so the literal stays intact.
                        CboScheme = conset.FillComboBox(CboScheme, "SELECT SCHEMENAME NAME,SCHEMECODE CODE FROM " & conset.MAINDB & ".DBO.SCHEME WHERE SCHEMECODE=(select SCHEMECODE from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y') ", conset.TranCon, "")
                        If CboScheme.Items.Count > 0 Then CboScheme.Text = CboScheme.Items(0)
                    End If
                    ' The scheme code is taken from the text after the backtick in CboScheme. For
                    ' example, "GOLD`2" gives InStr 5, Mid from 6 is "2", and Val gives 2. With no
                    ' backtick, InStr is 0, Mid returns the whole text and Val of "GOLD" is 0. The
                    ' same expression is reused in every query below.
                    rs = conset.SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", conset.TranCon)
                    If rs.Read = True Then
                        MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Closed On " & Format(rs.Item("ClosedDate"), "dd/MMM/yyyy"), MsgBoxStyle.OkOnly)
                        ' The rejected number is removed from the combo's list so it cannot be
                        ' picked again in this session. This only happens when it was chosen from
                        ' the list rather than typed.
                        If CboSavNo.SelectedIndex >= 0 Then CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                        CboSavNo.Focus()
                        Exit Sub
                    End If

                    ' Any non-empty GiftIssueDate counts as already issued, so a savings number
                    ' gets at most one gift through this form.
                    rs = conset.SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(GiftIssueDate,'')<>'' ", conset.TranCon)
                    If rs.Read = True Then
                        MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Already Gift Issue On " & Format(rs.Item("GiftIssueDate"), "dd/MMM/yyyy"), MsgBoxStyle.OkOnly)
                        If CboSavNo.SelectedIndex >= 0 Then CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                        CboSavNo.Focus()
                        Exit Sub
                    End If

                    ' The three scheme attributes are cleared first so a scheme with no row, or
                    ' with null columns, leaves them empty rather than holding the previous
                    ' scheme's values.
                    rs = conset.SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), conset.MainCon)
                    TxtAmount.Text = ""
                    SchemeYear = ""
                    SchemeWC = ""
                    SchemeMetal = ""
                    If rs.Read = True Then
                        If rs.Item("YearControl") Is DBNull.Value = False Then
                            SchemeYear = rs.Item("YearControl")
                        End If
                        If rs.Item("WeightCash") Is DBNull.Value = False Then
                            SchemeWC = rs.Item("WeightCash")
                        End If
                        If rs.Item("Metal") Is DBNull.Value = False Then
                            SchemeMetal = rs.Item("Metal")
                        End If
                    End If
                    ' A per-node copy of the transactions is rebuilt on each Enter. The table name
                    ' carries conset.Node_ID, so each node keeps its own SKSavTran table in the
                    ' report database.
                    conset.SKCLEAR("SKSavTran" & conset.Node_ID, conset.RepTranCon)
                    ' The copy unions savtran and savtranl for this savings number and scheme, and
                    ' leaves out rows whose de flag is 'Y' in either table.
                    ssql = "select * INTO  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ""

                    conset.SKCREATE(ssql, conset.TranCon)
                    ' Qty is a correlated count of the copied transaction rows for this savings
                    ' number and scheme, filtered on Cuscode equal to savCode's current value.
                    rs = conset.SKDATA("select (select count(*) from  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode) Qty,* from savmaster S where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "  and isnull(s.de,'')<>'Y' ", conset.TranCon)
                    ' Every live master row is counted so that zero or duplicate savings numbers
                    ' can be rejected after the loop.
                    Do While rs.Read
                        tcuscode = rs.Item("cuscode")
                        TxtSavAmount.Text = Val(rs.Item("Amount") & "")
                        ' RestrictAmountTF is only ever cleared here, when the column is "N";
                        ' otherwise it keeps whatever value it already had.
                        If UCase(Trim(rs.Item("RestrictAmount") & "")) = "N" Then RestrictAmountTF = False
                        JoinDate = Format(rs.Item("JDate"), "dd/MMM/yyyy")
                        TxtNo_Ins.Text = 1
                        If (rs.Item("Qty") Is DBNull.Value) = False Then
                            ' The next installment number is the row count plus one. For example,
                            ' 11 copied rows gives 12, and a null count leaves the default of 1.
                            TxtNo_Ins.Text = rs.Item("Qty") + 1
                        End If
                        iCustCount = iCustCount + 1
                    Loop
                    ' Exactly one live master row is required. Zero or several rows stop the
                    ' handler before anything is added.
                    If iCustCount = 0 Then MsgBox("Invalid SavNo") : Exit Sub
                    If iCustCount > 1 Then MsgBox("Multy SavNo Please Check") : Exit Sub
                    If Val(tcuscode) = 0 Then MsgBox("CusCode Invalid in Savings Master Please Check") : Exit Sub
                    conset.PICTPATH = conset.SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                    Dim PICTPATH1 As String = ""
                    ' The customer photo is loaded from PICTUREPATH only when the file exists on
                    ' disk. A missing customer row, a null path or a missing file all fall back to
                    ' sksun.jpg in conset.SKCurDir.
                    rs = conset.SKDATA("select * from customer where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' and isnull(PictPath,'')<>'' ", conset.MainCon)
                    If rs.Read = True Then
                        If rs.Item("pictpath") Is DBNull.Value = False Then
                            PICTPATH1 = rs.Item("pictpath")
                            If Dir(conset.PICTPATH & "\" & PICTPATH1) <> "" Then
                                PhotoPicture.Load(conset.PICTPATH & "/" & PICTPATH1)
                            Else
                                PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
                            End If
                        Else
                            PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
                        End If
                    Else
                        PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
                    End If
                    rs.Close()

                    ssql = ""
                    ' SAVINGSCODE must be a nonzero number. It becomes savCode, which filters
                    ' Cuscode in the grid query below.
                    ssql = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                    If Val(ssql) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                    savCode = Val(ssql)
                    Dim ccms As SqlConnection
                    ccms = New SqlConnection
                    ccms.ConnectionString = conset.TranStr
                    ccms.Open()
                    ' The grid shows dates as dd/mm/yyyy (style 103) and looks up the branch name.
                    ' TotWt is a running weight total over rows with no_ins and recdate not
                    ' greater than the current row's. For example, weights 2 then 3 give TotWt 2
                    ' then 5. Rows are ordered by RecDate, then No_Ins.
                    Dim odmx As SqlDataAdapter = New SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & conset.MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt,UpStaff from  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins", ccms)
                    Dim ds As DataSet = New DataSet()
                    ' The connection is disposed in Finally, so it is released even if Fill
                    ' throws.
                    Try
                        odmx.Fill(ds, "SKSavTranl" & conset.Node_ID)
                    Finally
                        ccms.Dispose()
                    End Try
                    With DataProduct
                        ' The grid's DataSource is cleared before the new table is bound, and then
                        ' only the first six columns get fixed widths.
                        .DataSource = Nothing
                        .DataSource = ds.Tables("SKSavTranl" & conset.Node_ID)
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
                        ' Both the items and the columns of LstAdd are cleared. The customer name
                        ' becomes the single 500-wide column header and each non-empty field
                        ' becomes one line.
                        .Items.Clear()
                        .Clear()
                        rs = conset.SKDATA("select * from Customer where cuscode=" & Val(tcuscode), conset.MainCon)
                        ghg = 0
                        Do While rs.Read = True
                            ' The list is cleared again for each row read, so if several customer
                            ' rows matched, only the last one would remain.
                            .Clear()
                            .Columns.Add(IIf((rs.Item("cusname") & "") = "", "", rs.Item("cusname")), 500, HorizontalAlignment.Left)
                            CustomerName = IIf((rs.Item("cusname") & "") = "", "", rs.Item("cusname"))
                            ssql = ""
                            ssql = IIf((rs.Item("sof") & "") = "", "", rs.Item("sof"))
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                            End If
                            ssql = ""
                            ssql = IIf((rs.Item("cof") & "") = "", "", rs.Item("cof"))
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                            End If
                            ssql = ""
                            ssql = IIf((rs.Item("doorno") & "") = "", "", rs.Item("doorno"))
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                            End If

                            ssql = ""
                            ssql = IIf((rs.Item("add1") & "") = "", "", rs.Item("add1"))
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                            End If
                            ssql = ""
                            ssql = IIf((rs.Item("add2") & "") = "", "", rs.Item("add2"))
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                            End If
                            ssql = ""
                            ssql = IIf((rs.Item("add3") & "") = "", "", rs.Item("add3"))
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                            End If
                            ssql = ""
                            ssql = IIf((rs.Item("area") & "") = "", "", rs.Item("area"))
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                            End If
                            ssql = ""
                            ' City and pincode are joined with three spaces. When both are empty
                            ' the trimmed result is empty, so no line is added.
                            ssql = IIf((rs.Item("city") & "") = "", "", rs.Item("city")) & "   " & IIf((rs.Item("pincode") & "") = "", "", rs.Item("pincode"))
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                            End If
                            ssql = ""
                            ssql = IIf((rs.Item("phone") & "") = "", "", rs.Item("phone"))
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                            End If
                            ' SMS sending defaults to on and is turned off only when the sms
                            ' column is "N". Empty or missing values keep it on.
                            SMSSendYN = True
                            ssql = ""
                            ssql = IIf((rs.Item("sms") & "") = "", "", rs.Item("sms"))
                            If UCase(Trim(ssql)) = "N" Then
                                SMSSendYN = False
                            End If
                            ssql = ""
                            ssql = IIf((rs.Item("cell") & "") = "", "", rs.Item("cell"))
                            ' MobileNo and CustEmailID are reset for each customer, so they end up
                            ' empty when the columns are blank.
                            MobileNo = ""
                            If Trim(ssql) <> "" Then
                                .Items.Add(Trim(ssql))
                                MobileNo = Trim(ssql)
                            End If
                            CustEmailID = ""
                            ssql = ""
                            ssql = IIf((rs.Item("Email") & "") = "", "", rs.Item("Email"))
                            If Trim(ssql) <> "" Then
                                CustEmailID = Trim(ssql)
                            End If

                            ghg = ghg + 1
                        Loop
                        ' A missing customer only raises a message; the handler still goes on to
                        ' add the gift row.
                        If ghg = 0 Then
                            MsgBox("Party Name Invalid")
                        End If
                    End With

                    Dim spx As Double = 0
                    With LstSavings
                        ' For these three company codes, the gift is computed from the savings
                        ' amount. Scheme 1 gets 30% rounded to a whole number, so 1000 gives 300.
                        ' Scheme 2 gets 1% divided by the silver rate at DtpRecDate to one decimal
                        ' place, so 1000 gives 10, and 10/75 gives 0.1. Any other scheme leaves
                        ' spx at 0.
                        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                            If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 1 Then
                                spx = Format((Val(Val(TxtSavAmount.Text) * 30) / 100), "0")
                            ElseIf Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                                spx = Format((Val(Val(TxtSavAmount.Text) * 1) / 100), "0")
                                Dim slvrrate As Double
                                slvrrate = conset.bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                                spx = Format(Val(spx) / Val(slvrrate), "0.0")
                            End If
                        Else
                            Dim rse As SqlDataReader
                            ' For all other companies, the gift value comes from the GiftFixMaster
                            ' band whose Fr_Amount to To_Amount range contains the savings amount.
                            ' If no band matches, spx stays 0.
                            rse = conset.SKDATA("select GiftValue from GiftFixMaster where isnull(de,'')<>'Y' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and " & Val(TxtSavAmount.Text) & " Between Fr_Amount and To_Amount ", conset.MainCon)
                            If rse.Read = True Then
                                spx = Val(rse.Item("giftvalue") & "")
                            End If
                        End If
                        ' A zero gift value ends the handler silently, without a message and
                        ' without adding a row.
                        If Val(spx) = 0 Then
                            Exit Sub
                        End If

                        ' The savings number is compared, case-insensitively, against SubItems(1)
                        ' of each listed row so that the same number is not added twice.
                        For int1 As Integer = 0 To .Items.Count - 1
                            If UCase(Trim(CboSavNo.Text)) = UCase(Trim(.Items(int1).SubItems(1).Text)) Then MsgBox("This SavingsNo Already Selected") : Exit Sub
                        Next
                        ' Each new row holds the serial number, savings number, gift value, scheme
                        ' code and customer code in that order, and SavCalc runs after the row is
                        ' complete.
                        .Items.Add(.Items.Count + 1)
                        ' SubItems.Add creates each sub-item with a placeholder text, which is
                        ' replaced right away by the real value.
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboSavNo.Text)
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(spx)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = Val(tcuscode)
                        SavCalc()
                    End With
                    ' For this list of company codes, the gift value is copied into TxtWt and
                    ' focus moves to the tag number.
                    If UCase(Trim(conset.compcode)) = "SRRV0" Or _
                        UCase(Trim(conset.compcode)) = "SRR11" Or _
                        UCase(Trim(conset.compcode)) = "SRRD0" Or _
                        UCase(Trim(conset.compcode)) = "SRRB4" Or _
                        UCase(Trim(conset.compcode)) = "SRRB5" Or _
                        UCase(Trim(conset.compcode)) = "SRRR0" Or _
                        UCase(Trim(conset.compcode)) = "SRRA4" Or _
                        UCase(Trim(conset.compcode)) = "SRRE8" Or _
                        UCase(Trim(conset.compcode)) = "SRRH0" Or _
                        UCase(Trim(conset.compcode)) = "SRRI0" Or _
                        UCase(Trim(conset.compcode)) = "SRRC8" Or _
                        UCase(Trim(conset.compcode)) = "AEJ12" Or _
                        UCase(Trim(conset.compcode)) = "SRRA7" Then
                        TxtWt.Text = spx
                        TxtTagNo.Focus()
                    ElseIf UCase(Trim(conset.compcode)) = "SRRAQ" Or _
                            UCase(Trim(conset.compcode)) = "SRRAR" Or _
                            UCase(Trim(conset.compcode)) = "SRRA0" Then
                        ' For these three codes, only scheme 2's value, a silver weight, goes into
                        ' TxtWt. Scheme 1's cash amount does not, but focus still moves to the tag
                        ' number.
                        If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                            TxtWt.Text = Val(spx)
                        End If
                        TxtTagNo.Focus()
                    Else
                        ' For all other companies, focus returns to the savings combo so another
                        ' number can be entered.
                        CboSavNo.Focus()
                    End If
                Else
                    MsgBox("Please Fill Saving No")
                    CboSavNo.Focus()
                End If

            End If
        End If
    End Sub

End Class
