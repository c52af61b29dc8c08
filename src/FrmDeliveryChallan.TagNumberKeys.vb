Imports System.Data.SqlClient

Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub TxtTagNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode = Keys.Escape Then
            CmbProduct_KeyDown(CmbProduct, e)
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then
            Dim EstNo As Integer
            Dim Tax As Double
            Dim Rate As Double
            Dim SubProdu As String
            Dim Produ As String
            ' Cancel or non-numeric input gives 0, which is refused.
            EstNo = (Val(InputBox("Enter The Estimate No")))
            If Val(EstNo) <= 0 Then MsgBox("Invalid Estimate") : Exit Sub
            ' These values are captured once because each tag lookup replaces the product list and
            ' can overwrite TxtRate. They are written back for every estimate row.
            Rate = Val(TxtRate.Text)
            Tax = Val(TxtTaxPer.Text)
            SubProdu = Trim(CmbSubProduct.Text)
            Produ = Trim(CmbProduct.Text)
            Dim cmd As SqlCommandBuilder = New SqlCommandBuilder()
            Dim dataadp As New SqlDataAdapter
            Dim dt As New DataTable
            Dim con As New SqlConnection()
            Dim i As Integer
            con.ConnectionString = conset.TranStr
            con.Open()
            dt = New DataTable
            ' This loads only undeleted issue rows of this estimate that are dated on the
            ' transaction date, have no RefNo and carry a TagID.
            dataadp = New SqlDataAdapter("Select * from Estimate where  isnull(de,'')<>'Y' and EstNo=" & Val(EstNo) & " and isnull(RefNo,0)=0 and EstDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' and isnull(TagID,'')<>'' ", con)
            cmd = New SqlCommandBuilder(dataadp)
            dataadp.Fill(dt)
            con.Close()
            For i = 0 To dt.Rows.Count - 1
                TxtTagNo.Text = Trim(dt.Rows(i).Item("TagID") & "")
                ' Each estimate tag replays the handlers a user would trigger field by field, in
                ' entry order, with conset.E1 as the event.
                TxtTagNo_KeyDown(TxtTagNo, conset.E1)
                CmbProduct.Text = Produ
                CmbProduct_KeyDown(CmbProduct, conset.E1)
                CmbSubProduct.Text = SubProdu

                CmbSubProduct_KeyDown(CmbSubProduct, conset.E1)
                TxtWeight_KeyDown(TxtWeight, conset.E1)
                TxtNetWt_KeyDown(TxtNetWt, conset.E1)
                TxtPurity.Text = 100
                TxtPurity_KeyDown(TxtPurity, conset.E1)
                TxtRate.Text = Rate
                TxtTaxPer.Text = Tax
                TxtRate_KeyDown(TxtRate, conset.E1)
                TxtTaxPer_KeyDown(TxtTaxPer, conset.E1)
                TxtTotal.Focus()
                TxtTotal_KeyDown(TxtTotal, conset.E1)
                TxtRemarks_KeyDown(TxtRemarks, conset.E1)
            Next
        ElseIf e.KeyCode = 13 Then

            ' These company codes always take stock from branch 1, and SRRL0 from branch 4. Others
            ' read the number after the backtick in CboBranch, so "Main`3" gives 3. With no
            ' backtick, Mid starts at 1 and Val reads the whole text.
            If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Then
                StockBranch = 1
            ElseIf UCase(Trim(conset.compcode)) = "SRRL0" Then
                StockBranch = 4
            Else
                StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If

            If Trim(TxtTagNo.Text) = "" Then
                CmbProduct.Focus()
            Else
                Dim SQlagl As String = ""
                TxtTagNo.Text = UCase(TxtTagNo.Text)
                ' Quotes are doubled because the tag is embedded in SQL string literals.
                Dim TagNoSql As String = Replace(Trim(TxtTagNo.Text), "'", "''")
                Dim cn As SqlConnection
                Dim ItemThere As Boolean
                If Trim(TxtTagNo.Text) <> "" Then
                    ItemThere = False
                    Dim drlistck As SqlDataReader
                    ' The tag type comes from the first of Taged, TagStone, NonTagStone and
                    ' NonTaged that links the tag to a SubProduct. Only the Taged and TagStone
                    ' probes require an empty IDate. A Taged value of "N" jumps past the duplicate
                    ' check.
                    drlistck = SKDATA("select * from SubProduct where Subcode=(select top 1 Subcode from " & StrEstimate & "Taged where TagId='" & TagNoSql & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", conset.MainCon)

                    If drlistck.Read = True Then
                        If UCase(Trim(drlistck("Taged") & "")) = "N" Then
                            drlistck.Close()
                            GoTo NonTagProduct
                        End If
                    Else
                        drlistck.Close()
                        drlistck = SKDATA("select * from SubProduct where Subcode=(select top 1 Subcode from " & StrEstimate & "TagStone where TagId='" & TagNoSql & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", conset.MainCon)
                        If drlistck.Read = True Then
                            If UCase(Trim(drlistck("Taged") & "")) = "N" Then
                                drlistck.Close()
                                GoTo NonTagProduct
                            End If
                        Else
                            drlistck.Close()
                            drlistck = SKDATA("select * from SubProduct where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTagStone where TagId='" & TagNoSql & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", conset.MainCon)
                            If drlistck.Read = True Then
                                If UCase(Trim(drlistck("Taged") & "")) = "N" Then
                                    drlistck.Close()
                                    GoTo NonTagProduct
                                End If
                            Else
                                drlistck.Close()
                                drlistck = SKDATA("select * from SubProduct where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTaged where TagId='" & TagNoSql & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", conset.MainCon)
                                If drlistck.Read = True Then
                                    If UCase(Trim(drlistck("Taged") & "")) = "N" Then
                                        drlistck.Close()
                                        GoTo NonTagProduct
                                    End If
                                Else
                                End If
                            End If
                        End If
                    End If
                    drlistck.Close()

                    ' ItemThere is always False here. SubItems(62) of each LstAdd row holds its
                    ' tag number, so a tag already listed is refused. Tags whose subproduct has
                    ' Taged "N" skip this and can be added again.
                    If ItemThere = False Then
                        For K As Integer = 0 To LstAdd.Items.Count - 1
                            If UCase(Trim((LstAdd.Items(K).SubItems(62).Text) & "")) = UCase(Trim(TxtTagNo.Text)) Then
                                MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist") : Exit Sub
                            End If
                        Next
                    End If
                End If
NonTagProduct:
                cn = New SqlConnection(conset.TranStr)
                cn.Open()

                ' In EntMode 2 the tag is also accepted when its Irefno, RecIssNo, IYearControl,
                ' IDate and IBranch match the record selected in MSFView, so items already issued
                ' on that record are still found.
                If EntMode = 2 Then
                    SQlagl = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                    SQlagl = SQlagl & " union all Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and Irefno=" & Val(Val(MSFView.Item(MSFView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MSFView.Item(MSFView.Row, "BillNo") & "") & " and IYearControl='" & Replace(Trim(MSFView.Item(MSFView.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MSFView.Item(MSFView.Row, "RDate"), "dd/MMM/yyyy") & "' and IBranch=" & Val(MSFView.Item(MSFView.Row, "Branch") & "") & " and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                Else

                    SQlagl = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                End If

                Dim DaReg As New SqlDataAdapter
                Dim CHk As Integer = 0
' Each pass fills DtReg from SQlagl. On an empty result CHk moves the search on: Taged (0),
' NonTaged (1), NonTagStone (2), TagStone (3), then the tag is rejected.
HeadAgn:

                DaReg = New SqlDataAdapter(SQlagl, cn)

                Dim DtReg As New DataTable
                On Error GoTo Header
                DaReg.Fill(DtReg)
                cn.Close()

                If DtReg.Rows.Count = 0 Then
                    If CHk = 0 Then
                        CHk = CHk + 1
                        ' The Pieces, GrsWeight and NetWeight subqueries are running balances per
                        ' tag in this branch, receipts minus issues. For example, 10 pieces
                        ' received and 4 issued give 6. They come before T.*, so Item("Pieces")
                        ' later reads the balance, because Fill renames T's own columns of the
                        ' same name. Only this branch's receipt rows are returned, oldest RDate
                        ' first, and only while the piece balance is above zero.
                        SQlagl = "Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) Pieces,(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) GrsWeight,(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) NetWeight,P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) and T.RecIss='R'  and T.Branch=" & StockBranch & " Order By T.RDate"
                        GoTo HeadAgn
                    ElseIf CHk = 1 Then
                        CHk = CHk + 1
                        SQlagl = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId " & _
                                 " from " & StrEstimate & "NonTagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y'" & _
                                 " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) " & _
                                 " and T.RecIss='R'  and T.Branch=" & StockBranch & " Order By T.RDate "
                        GoTo HeadAgn
                    ElseIf CHk = 2 Then
                        CHk = CHk + 1
                        SQlagl = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(Idate,'')=''   and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & " "
                        GoTo HeadAgn
                    Else
                        MsgBox("TagNo is Not Valid One")
                        TxtTagNo.SelectionStart = 0
                        TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                        TxtTagNo.Focus()
                        Exit Sub
                    End If
                ElseIf DtReg.Rows.Count > 1 And CHk = 0 Then
                    MsgBox("Multy Record Found")
                    Exit Sub
                ElseIf CHk > 1 Then
                    ' A tag found only among the stones (NonTagStone, TagStone) has no item that
                    ' this entry takes, so it is refused as an unknown tag is.
                    MsgBox("TagNo is Not Valid One")
                    TxtTagNo.SelectionStart = 0
                    TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                    TxtTagNo.Focus()
                    Exit Sub
                Else
                    Dim Ik As Long
                    Ik = 0
                    Dim PCode As Integer = 0
                    Dim drlistC As SqlDataReader
                    drlistC = SKDATA("select top 1 Procode,(Select top 1 ProName from Product where Procode=D.ProCode) ProName from SubProduct D where subcode =" & DtReg.Rows(Ik).Item("SubCode") & "", conset.MainCon)
                    If drlistC.Read = True Then
                        PCode = Val(drlistC("Procode") & "")
                        CmbProduct.Items.Clear()
                        ' The entry uses the "Name`Code" form, the same backtick separator
                        ' CboBranch is parsed by.
                        CmbProduct.Items.Add(Trim(drlistC("ProName") & "") & "`" & IIf(drlistC("ProCode") & "" = "", "", drlistC("ProCode")))
                        CmbProduct.Text = CmbProduct.Items(0)
                        CmbSubProduct = conset.FillComboBox1(CmbSubProduct, "select SubProName Name,SubCode Code from SubProduct where isnull(Subcode,0)=" & Val(DtReg.Rows(Ik).Item("SubCode")), conset.MainCon, "", 0)
                        If CmbSubProduct.Items.Count > 0 Then
                            CmbSubProduct.Text = CmbSubProduct.Items(0)
                        End If
                        CmbSubProduct_KeyDown(CmbSubProduct, conset.E1)
                    End If
                    drlistC.Close()
                    ' A null value leaves the field blank, and a zero less or net weight is
                    ' blanked too.
                    If Not DtReg.Rows(Ik).Item("Pieces") Is DBNull.Value Then
                        TxtPieces.Text = Format(Val(DtReg.Rows(Ik).Item("Pieces")), "0")
                    Else
                        TxtPieces.Text = ""
                    End If
                    If Not DtReg.Rows(Ik).Item("GrsWeight") Is DBNull.Value Then
                        TxtWeight.Text = Format(Val(DtReg.Rows(Ik).Item("GrsWeight")), "0.000")
                    Else
                        TxtWeight.Text = ""
                    End If

                    If Not DtReg.Rows(Ik).Item("LessWeight") Is DBNull.Value Then
                        TxtLessWt.Text = Format(Val(DtReg.Rows(Ik).Item("LessWeight")), "0.000")
                    Else
                        TxtLessWt.Text = ""
                    End If
                    If Val(TxtLessWt.Text) = 0 Then TxtLessWt.Text = ""

                    If Not DtReg.Rows(Ik).Item("NetWeight") Is DBNull.Value Then
                        TxtNetWt.Text = Format(Val(DtReg.Rows(Ik).Item("NetWeight")), "0.000")
                    Else
                        TxtNetWt.Text = ""
                    End If
                    If Val(TxtNetWt.Text) = 0 Then TxtNetWt.Text = ""

                    ' A zero or missing rate keeps the rate already entered.
                    If Val(DtReg.Rows(Ik).Item("Rate") & "") > 0 Then
                        TxtRate.Text = Format(Val(DtReg.Rows(Ik).Item("Rate") & ""), "0.00")
                    End If
                    TxtPieces.Focus()
                End If

' This is reached after an error and also by falling through after a normal lookup. In the normal
' case Err.Description is empty, so nothing is shown.
Header:
                cn.Close()
                ' Errors are matched by exact message text. For the open DataReader case the user
                ' chooses whether to retry, while the uninitialised SelectCommand case retries
                ' without asking. CHk is not reset, so a retry reruns the current query.
                If Trim(Err.Description) = "There is already an open DataReader associated with this Command which must be closed first." Then
                    DtReg.Dispose() : DaReg.Dispose()
                    If MsgBox(Err.Description + "  Are You Retry", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Dim slz As Integer = 0
                        ' Counting to 90,000,000 is the only pause before the retry, and it runs
                        ' on the UI thread, so the form does not respond meanwhile.
                        While slz <= 90000000
                            slz = slz + 1
                        End While
                        GoTo HeadAgn
                    Else

                        Exit Sub
                    End If
                ElseIf Err.Description = "The SelectCommand property has not been initialized before calling 'Fill'." Then
                    Dim slz As Integer = 0
                    While slz <= 90000000
                        slz = slz + 1
                    End While
                    GoTo HeadAgn
                End If

                If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
                Exit Sub
            End If
        End If
    End Sub

End Class
