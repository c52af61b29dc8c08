' Handles a key press in the savings number box on the gift issue form. Enter checks the number
' against the savings master, closed savings and earlier gift issues, then loads scheme settings,
' the customer's photo, address and instalment history. Instalments from savtran and savtranl are
' copied into a per-node work table named SKSavTran plus Node_ID, which feeds the instalment
' count, the grid and the running weight totals. Results go into form-level fields such as
' tcuscode, SchemeYear, MobileNo and SMSSendYN, and a row is added to LstSavings before SavCalc
' and SaveTran run. Escape leaves the box once at least one savings is listed.
Imports System.Data.SqlClient
Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any key other than Escape or Enter falls through with no effect.
    ''' </summary>
    Private Sub CboSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSavNo.KeyDown
        Dim stringsql As String
        Dim cnt As Integer
        Dim RdrTemp As SqlDataReader = Nothing
        stringsql = ""
        ' Escape moves on to the tag number only when LstSavings already holds a savings row;
        ' otherwise the user stays here with a message.
        If e.KeyCode = Keys.Escape Then
            If LstSavings.Items.Count > 0 Then
                TxtTagNo.Focus()
            Else
                MsgBox("Invalid Savings Entry")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(CboSavNo.Text) <> "" Then
                Dim SavCon As SqlConnection, TranSqlAdp As SqlDataAdapter, TranDs As DataSet
                stringsql = ""
                Dim TrnQuery As String
                cnt = 0
                tcuscode = 0
                ' When no scheme has been picked, the scheme list is filled from the scheme linked
                ' to this savings number, and its first entry is selected so the scheme code can
                ' be parsed from it below.
                If SchemeSelect = False Then
                    CboScheme = FillComboBox(CboScheme, "SELECT SCHEMENAME NAME,SCHEMECODE CODE FROM " & MAINDB & ".DBO.SCHEME WHERE SCHEMECODE=(select SCHEMECODE from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y') ", TranCon, "")
                    If CboScheme.Items.Count > 0 Then CboScheme.Text = CboScheme.Items(0)
                End If
                ' The scheme code is the number after the backtick in the scheme text. For
                ' example, "Gold`12" has the backtick at position 5, so Mid returns "12" and Val
                ' gives 12. Text with no backtick gives InStr 0, so Val reads the whole text from
                ' the start.
                RdrTemp = SKData("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", TranCon)
                If RdrTemp.Read Then
                    MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Closed On " & Format(RdrTemp!ClosedDate, "dd/MMM/yyyy"))
                    ' A closed savings number is dropped from the dropdown so it can't be picked
                    ' again.
                    If CboSavNo.SelectedIndex >= 0 Then CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                    CboSavNo.Focus()
                    Exit Sub
                End If
                ' A gift is refused when an undeleted gift entry already exists for this savings,
                ' scheme and the instalment count in TxtNoIns.
                RdrTemp = SKData("select * from GiftTrans where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(No_Ins,0)=" & Val(TxtNoIns.Text) & " and isnull(de,'')<>'Y' ", TranCon)
                If RdrTemp.Read Then
                    MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Already Gift Issue On " & Format(RdrTemp!TranDate, "dd/MMM/yyyy"))
                    CboSavNo.Focus()
                    Exit Sub
                End If
                RdrTemp = SKData("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                TxtAmount.Text = ""
                ' The scheme fields are cleared first so values from a previously entered savings
                ' number don't carry over when the scheme row is missing or a column is null.
                SchemeYear = ""
                SchemeWC = ""
                SchemeMetal = ""
                If RdrTemp.Read = True Then
                    If RdrTemp("YearControl") IsNot DBNull.Value Then SchemeYear = RdrTemp("YearControl")
                    If RdrTemp("WeightCash") IsNot DBNull.Value Then SchemeWC = RdrTemp("WeightCash")
                    If RdrTemp("Metal") IsNot DBNull.Value Then SchemeMetal = RdrTemp("Metal")
                End If
                ' The work table is cleared before SELECT INTO, because SELECT INTO can't create a
                ' table that already exists. With Node_ID 3 the table is SKSavTran3, which keeps
                ' each node's rows apart.
                SKCLEAR("SKSavTran" & Node_ID, RepTranCon)
                TrnQuery = "select * INTO  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & _
                    " from savtran where  isnull(de,'')<>'Y' and savno='" & _
                    Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & _
                    " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ""
                SKCREATE(TrnQuery, TranCon)
                ' Qty counts the work-table rows for this savings and scheme, filtered by savCode
                ' as it stands at this point.
                stringsql = "select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode) Qty,* from savmaster S where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "  and isnull(s.de,'')<>'Y' "
                RdrTemp = SKData(stringsql, TranCon)
                ' Exactly one master row is expected. cnt counts the rows so that zero or
                ' duplicate matches can be rejected after the loop.
                Do While RdrTemp.Read
                    tcuscode = RdrTemp!cuscode
                    TxtSavAmount.Text = Val(RdrTemp("Amount") & "")
                    ' RestrictAmountTF is only turned off here, when the column is "N"; nothing in
                    ' this method sets it back to true.
                    If UCase(Trim(RdrTemp("RestrictAmount") & "")) = "N" Then RestrictAmountTF = False
                    JoinDate = Format(RdrTemp("JDate"), "dd/MMM/yyyy")
                    TxtNo_Ins.Text = 1
                    ' The next instalment number is the count of paid rows plus one. For example,
                    ' 5 rows give 6.
                    If RdrTemp("Qty") IsNot DBNull.Value Then TxtNo_Ins.Text = RdrTemp("Qty") + 1
                    cnt = cnt + 1
                Loop
                If cnt = 0 Then
                    MsgBox("Invalid SavNo")
                    Exit Sub
                ElseIf cnt > 1 Then
                    MsgBox("Multy SavNo Please Check")
                    Exit Sub
                End If
                If Val(tcuscode) = 0 Then MsgBox("CusCode Invalid in Savings Master Please Check") : Exit Sub
                '''CUSTOMER PICTURE
                PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                Dim PICTURENAME As String = ""
                RdrTemp = SKData("select * from customer where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' and isnull(PictPath,'')<>'' ", MainCon)
                If RdrTemp.Read Then
                    If RdrTemp("pictpath") IsNot DBNull.Value Then
                        PICTURENAME = RdrTemp("pictpath")
                        If Dir(PICTPATH & "\" & PICTURENAME) <> "" Then
                            PhotoPicture.Load(PICTPATH & "/" & PICTURENAME)
                        Else
                            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        End If


                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
                RdrTemp.Close()
                stringsql = ""
                ' SAVINGSCODE must be set to a nonzero value, or the method stops before the
                ' history grid is loaded.
                stringsql = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(stringsql) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                savCode = Val(stringsql)
                SavCon = New SqlConnection
                SavCon.ConnectionString = TranStr
                SavCon.Open()
                ' TotWt is a running weight: for each row it sums the weights of rows with an
                ' instalment number and receipt date no later than that row's. For example, rows
                ' weighing 2 and 3 show 2 and then 5. Rows are ordered by receipt date and then by
                ' instalment.
                TranSqlAdp = New SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt,UpStaff from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins", SavCon)
                TranDs = New DataSet
                TranSqlAdp.Fill(TranDs, "SKSavTranl" & Node_ID)
                ' The connection is only needed for the Fill; the DataSet keeps the rows after it
                ' is closed.
                SavCon.Close()
                With DataProduct
                    ' The data source is set to Nothing first so the grid rebuilds its columns for
                    ' the new table. The widths below assume at least six columns: No, RDate,
                    ' Amount, Weight, Rate and Flag.
                    .DataSource = Nothing
                    .DataSource = TranDs.Tables("SKSavTranl" & Node_ID)
                    .Columns(0).Width = 25
                    .Columns(1).Width = 75
                    .Columns(2).Width = 60
                    .Columns(3).Width = 50
                    .Columns(4).Width = 50
                    .Columns(5).Width = 20
                    .RowsDefaultCellStyle.BackColor = Color.FromArgb(204, 225, 255)
                    .Refresh()
                End With
                '''''Display Address 
                With LstAdd
                    ' The list view's items and columns are both reset. Each customer row rebuilds
                    ' the single header column with the customer name, followed by one item per
                    ' non-blank address field.
                    .Items.Clear()
                    .Clear()
                    RdrTemp = SKData("select * from Customer where cuscode=" & Val(tcuscode), MainCon)
                    cnt = 0
                    Do While RdrTemp.Read
                        .Clear()
                        .Columns.Add(IIf(RdrTemp("cusname") & "" = "", "", RdrTemp("cusname")), 500, HorizontalAlignment.Left)
                        CustomerName = IIf(RdrTemp("cusname") & "" = "", "", RdrTemp("cusname"))
                        stringsql = ""
                        stringsql = IIf(RdrTemp("sof") & "" = "", "", RdrTemp("sof"))
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql))
                        stringsql = ""
                        stringsql = IIf(RdrTemp("cof") & "" = "", "", RdrTemp("cof"))
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql))
                        stringsql = ""
                        stringsql = IIf(RdrTemp("doorno") & "" = "", "", RdrTemp("doorno"))
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql))

                        stringsql = ""
                        stringsql = IIf(RdrTemp("add1") & "" = "", "", RdrTemp("add1"))
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql))

                        stringsql = ""
                        stringsql = IIf(RdrTemp("add2") & "" = "", "", RdrTemp("add2"))
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql))

                        stringsql = ""
                        stringsql = IIf(RdrTemp("add3") & "" = "", "", RdrTemp("add3"))
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql))

                        stringsql = ""
                        stringsql = IIf(RdrTemp("area") & "" = "", "", RdrTemp("area"))
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql))

                        stringsql = ""
                        ' City and pin code share one line, joined by three spaces. The result is
                        ' trimmed, so a line with only one of them still shows and a line with
                        ' neither is skipped.
                        stringsql = IIf(RdrTemp("city") & "" = "", "", RdrTemp("city")) & "   " & IIf(RdrTemp("pincode") & "" = "", "", RdrTemp("pincode"))
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql))

                        stringsql = ""
                        stringsql = IIf(RdrTemp("phone") & "" = "", "", RdrTemp("phone"))
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql))

                        ' SMS stays enabled unless the customer's sms column is "N".
                        SMSSendYN = True
                        stringsql = ""
                        stringsql = IIf(RdrTemp("sms") & "" = "", "", RdrTemp("sms"))
                        If UCase(Trim(stringsql)) = "N" Then SMSSendYN = False

                        stringsql = ""
                        stringsql = IIf(RdrTemp("cell") & "" = "", "", RdrTemp("cell"))
                        MobileNo = ""
                        ' The mobile number is both listed and kept in MobileNo. The email address
                        ' is only stored in CustEmailID and never listed.
                        If Trim(stringsql) <> "" Then .Items.Add(Trim(stringsql)) : MobileNo = Trim(stringsql)

                        CustEmailID = ""
                        stringsql = ""
                        stringsql = IIf(RdrTemp("Email") & "" = "", "", RdrTemp("Email"))
                        If Trim(stringsql) <> "" Then CustEmailID = Trim(stringsql)

                        cnt = cnt + 1
                    Loop
                    If Val(cnt) = 0 Then MsgBox("Party Name Invalid")
                End With
                '''''Check Duplicate Entry
                Dim SaveAmount As Double = 0
                With LstSavings
                    For cnt = 0 To .Items.Count - 1
                        ' Column 1 of LstSavings holds the savings number, compared without regard
                        ' to case. A repeat is rejected before any row is added.
                        If UCase(Trim(CboSavNo.Text)) = UCase(Trim(.Items(cnt).SubItems(1).Text)) Then
                            MsgBox("This SavingsNo Already Selected")
                            Exit Sub
                        End If
                    Next cnt
                    ' A new row's text is its serial number, followed by subitems for the savings
                    ' number, an amount of 0, the scheme code and the customer code.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboSavNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(SaveAmount)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Val(tcuscode)
                    ' SavCalc runs after the row is added so it sees the new entry, and SaveTran
                    ' follows it.
                    SavCalc()
                End With
                SaveTran()
            Else
                ' An empty or blank savings number is refused, and focus stays on the box.
                MsgBox("Please Fill Saving No")
                CboSavNo.Focus()
            End If
        End If
    End Sub

End Class
