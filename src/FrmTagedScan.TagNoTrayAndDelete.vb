' Looks up jewellery tags and trays and shows their totals on a scanning form. A tag number or
' tray number entered with Enter is turned into a three-part UNION query: the tag's own row from
' Taged, plus its TagStone rows summed separately for 'T' and 'D' entries. SELECT ... INTO writes
' that result to a per-node scratch table in RepTranDB, and a second query re-aggregates the
' scratch table into one row for the form fields. Both lookups rebuild the same scratch table, so
' each scan replaces the previous one's data. MsfAdd holds the added tags, with the tag number in
' column 1 for duplicate checks, and CmdDelete resets that grid.
Imports System.Data.SqlClient
Partial Public Class FrmTagedScan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only on Enter. A tag already listed in MsfAdd, already placed in a tray, or not found
    ''' stops the scan with the tag text selected for retyping.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim StrSql As String = ""
            Dim IRow As Integer = 0
            With MsfAdd
                ' Compares trimmed text against column 1 of every grid row, so "A12 " and "A12"
                ' count as the same tag.
                For IRow = 0 To .Rows.Count - 1
                    If Trim(.Item(IRow, 1)) = Trim(TxtTagNo.Text) Then
                        MsgBox("This TagNo Already Exist ")
                        TxtTagNo.Focus()
                        TxtTagNo.SelectionStart = 0
                        TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                        Exit Sub
                    End If
                Next IRow
            End With
            ' The first branch copies the Taged row with the stone and diamond columns set to 0.
            ' Only rows not marked De='Y' and with no IDate are taken. The scratch table name ends
            ' with Node_ID, so each distinct Node_ID gets its own table.
            StrSql = "Select T.TrayUpDate,T.TrayNo,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm," _
            & "0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath into " & RepTranDB & ".Dbo.SKTAGPLUS" & Trim(Node_ID) & " from Taged T where isnull(T.De,'')<>'Y' and isnull(T.IDate,'')='' "
            ' Single quotes in the typed tag are doubled so they stay inside the SQL string
            ' literal.
            StrSql = StrSql & " and isnull(t.TagId,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            If Me.ChkBranch.Checked = True Then
                ' Takes the branch code after the backtick in the combo text: "Main`3" gives InStr
                ' 5, Mid from 6, which is "3", so the value is 3. With no backtick InStr returns 0
                ' and Val reads the whole text.
                StrSql = StrSql & " and isnull(t.Branch,0)=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " "
            End If
            ' The second branch sums the TagStone rows flagged 'T' into the stone columns and
            ' leaves the tag's weights at 0, so the outer sum does not count them twice.
            StrSql = StrSql & " union all Select T.TrayUpDate,T.TrayNo,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt," _
            & "sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from TagStone T" _
            & " where isnull(DiaStone,'')='T' and isnull(T.De,'')<>'Y'  and isnull(T.IDate,'')='' "
            StrSql = StrSql & " and isnull(t.TagId,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            If Me.ChkBranch.Checked = True Then
                StrSql = StrSql & " and isnull(t.Branch,0)=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " "
            End If
            StrSql = StrSql & " group by T.TrayUpDate,T.TrayNo,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' The third branch does the same for 'D' rows, filling only the diamond columns.
            StrSql = StrSql & " union all Select T.TrayUpDate,T.TrayNo,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt," _
            & "0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from TagStone T" _
            & " where isnull(DiaStone,'')='D' and isnull(T.De,'')<>'Y'  and isnull(T.IDate,'')='' "
            StrSql = StrSql & " and isnull(t.TagId,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            If Me.ChkBranch.Checked = True Then
                StrSql = StrSql & " and isnull(t.Branch,0)=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " "
            End If
            StrSql = StrSql & " group by T.TrayUpDate,T.TrayNo,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' SELECT ... INTO creates its target table and fails if one of that name exists, so
            ' SKCLEAR runs on the name before SKCREATE.
            SKCLEAR("SKTAGPLUS" & Trim(Node_ID), RepTranCon)
            SKCREATE(StrSql, TranCon)
            ' Collapses the up to three scratch rows per tag into one. Example: Taged gives 1
            ' piece and 10.5 gross; two 'T' rows give 0.2 and 0.3 ct; one 'D' row gives 0.1 ct.
            ' The result is Pieces 1, GrsWeight 10.5, StnWtCt 0.500, DiaWtCt 0.100. The inner join
            ' drops tags whose Procode has no Product row. The date columns are returned as
            ' dd/mm/yyyy text by style 103.
            StrSql = "Select T.TrayUpDate,T.TrayNo,0 Sno,P.ProName,S.SubProName,convert(varchar, Rdate, 103) PlusDate,T.TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,sum(T.RateID) RateID," _
                & "T.OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,T.OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,convert(varchar, Idate, 103) MinusDate,T.LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,T.PictPath from " & RepTranDB & ".Dbo.SKTAGPLUS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where isnull(T.De,'')<>'Y' "
            StrSql = StrSql & " and isnull(t.TagId,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            StrSql = StrSql & " group by T.TrayUpDate,T.TrayNo,proname,subproname,rdate,tagid,opencloseset,orderrepairno,idate,lotno,t.procode,t.subcode,t.tagtype,t.sizecode,t.branch,t.pictpath "
            StrSql = StrSql & " Order By Sno"
            ' Runs before the lookup result is read, so it happens even when the tag turns out to
            ' be invalid.
            CmdAdd_Click(CmdAdd, SKClick)
            Dim DR As SqlDataReader
            DR = SKDATA(StrSql, TranCon)
            If DR.Read Then
                ' A nonzero TrayNo means the tag was already scanned, and the message shows the
                ' tray and the date from TrayUpDate.
                If Val(DR!TrayNo & "") <> 0 Then
                    MsgBox("This TagNo Already Scaned on " & Format(DR!TrayUpDate, "dd/MMM/yyyy") & " in TrayNo " & Val(DR!TrayNo & ""))
                    TxtTagNo.Focus()
                    TxtTagNo.SelectionStart = 0
                    TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                    Exit Sub
                End If
                If Val(DR!Branch & "") > 0 Then
                    ' Reloads the branch combo with just the tag's branch and selects that single
                    ' entry. A Branch of 0 or NULL leaves the combo unchanged.
                    Me.CboBranch = FillComboBox(Me.CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=" & Val(DR("Branch") & ""), MainCon, "")
                    Me.CboBranch.Text = CboBranch.Items(0)
                End If
                If Val(DR!ProCode & "") > 0 Then
                    ' The ProCode lookup fills CboProductSubGroup, and the Subcode lookup below
                    ' fills CboProduct.
                    Me.CboProductSubGroup = FillComboBox1(Me.CboProductSubGroup, "select Proname Name,Procode Code from Product where ProCode=" & Val(DR!ProCode & ""), MainCon, "", 1)
                    Me.CboProductSubGroup.Text = CboProductSubGroup.Items(0)
                End If
                If Val(DR!Subcode & "") > 0 Then
                    ' SubProduct is filtered by Subcode alone, and the Count check leaves the text
                    ' unchanged when no row matches.
                    Me.CboProduct = FillComboBox1(Me.CboProduct, "select SubProName Name,Subcode Code from SubProduct where Subcode=" & Val(DR!Subcode & ""), MainCon, "", 1)
                    If Me.CboProduct.Items.Count > 0 Then Me.CboProduct.Text = CboProduct.Items(0)
                End If
                ' Appending "" turns DBNull into an empty string before Trim, so a missing value
                ' shows as a blank field.
                Me.TxtRateId.Text = Trim(DR("rateid") & "")
                Me.TxtPieces.Text = Trim(DR("pieces") & "")
                Me.TxtGrsWt.Text = Trim(DR("grsweight") & "")
                Me.TxtNetWt.Text = Trim(DR("netweight") & "")
                ' The diamond weight field takes the carat total, and TxtStWt below receives the
                ' stone amount column.
                Me.TxtDiaWt.Text = Trim(DR("diawtct") & "")
                Me.TxtDiaPcs.Text = Trim(DR("diamondpcs") & "")
                Me.TxtStnPcs.Text = Trim(DR("stonepcs") & "")
                Me.TxtStWt.Text = Trim(DR("stoneamt") & "")
                Me.TxtPictName.Text = Trim(DR("Pictpath") & "")
                Dim StrPict As String
                StrPict = Trim(DR("PictPath") & "")
                ' The tag's picture is loaded only when a name is stored and Dir finds the file
                ' under TxtPictPath. Otherwise sksun.jpg from SKCurDir is shown.
                If Not Trim(StrPict) = "" Then
                    If Not Dir(Trim(Me.TxtPictPath.Text) & "\" & Trim(StrPict)) = "" Then
                        Me.PhotoPicture.Load(Trim(Me.TxtPictPath.Text) & "/" & Trim(StrPict))
                    Else
                        Me.PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    Me.PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
                ' Calc runs after every field is filled, so it sees the new tag's values.
                Call Calc()
                Me.TxtStWt.Focus()
                ' Passes on the same Enter key event, so TxtStWt's KeyDown logic runs as if Enter
                ' were pressed there.
                TxtStWt_KeyDown(Me.TxtStWt, e)
            Else
                MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "T.Anderson")
                TxtTagNo.Focus()
                TxtTagNo.SelectionStart = 0
                TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pairs with the Enter handlers that call BackColorSk with 1, restoring the field's colour
    ''' state with 0.
    ''' </summary>
    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        ' Checked on every tick against the two date pickers on MainForm. When the from-date
        ' passes the to-date, the timer is stopped first so the message is not raised again, then
        ' End terminates the application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            Me.SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtTrayNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrayNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTrayNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTrayNo.KeyDown
        ' Key code 13 is Enter.
        If e.KeyCode = 13 Then
            ' Val returns 0 for empty or non-numeric text, so these never reach the query.
            If Val(TxtTrayNo.Text) = 0 Then
                MsgBox("Invalid TrayNo")
                Exit Sub
            End If
            Dim StrSql As String = ""
            ' The same three-part UNION as the tag lookup, filtered by TrayNo instead of TagId and
            ' without the tray columns. It replaces the scratch table's contents, because the tag
            ' and tray lookups share the same table name.
            StrSql = "Select RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm," _
            & "0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath into " & RepTranDB & ".Dbo.SKTAGPLUS" & Trim(Node_ID) & " from Taged T where isnull(T.De,'')<>'Y' and isnull(T.IDate,'')='' "
            StrSql = StrSql & " and isnull(t.TrayNo,0)= " & Val(Me.TxtTrayNo.Text)
            StrSql = StrSql & " union all Select RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt," _
            & "sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from TagStone T" _
            & " where isnull(DiaStone,'')='T' and isnull(T.De,'')<>'Y'  and isnull(T.IDate,'')='' "
            StrSql = StrSql & " and isnull(t.TrayNo,0)= " & Val(Me.TxtTrayNo.Text)
            StrSql = StrSql & " group by RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            StrSql = StrSql & " union all Select RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt," _
            & "0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from TagStone T" _
            & " where isnull(DiaStone,'')='D' and isnull(T.De,'')<>'Y'  and isnull(T.IDate,'')='' "
            StrSql = StrSql & " and isnull(t.TrayNo,0)= " & Val(Me.TxtTrayNo.Text)
            StrSql = StrSql & " group by RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            SKCLEAR("SKTAGPLUS" & Trim(Node_ID), RepTranCon)
            SKCREATE(StrSql, TranCon)
            ' With no GROUP BY this aggregate query returns exactly one row. When the tray has no
            ' matching tags the sums are NULL, and the fields become blank through the & ""
            ' conversion.
            StrSql = "Select sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,sum(T.RateID) RateID," _
                & "cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt from " & RepTranDB & ".Dbo.SKTAGPLUS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where isnull(T.De,'')<>'Y' "
            Dim DR As SqlDataReader
            DR = SKDATA(StrSql, TranCon)
            If DR.Read Then
                Me.TxtTrayTotPcs.Text = Trim(DR("pieces") & "")
                Me.TxtTrayTotGrsWt.Text = Trim(DR("grsweight") & "")
                Me.TxtTrayTotNetWt.Text = Trim(DR("netweight") & "")
                Me.TxtTrayTotDiaWt.Text = Trim(DR("diawtct") & "")
                Me.TxtTrayTotDiaPcs.Text = Trim(DR("diamondpcs") & "")
            End If
            ' Clears and focuses the tag box, so scanning continues tag by tag into the chosen
            ' tray.
            Me.TxtTagNo.Text = ""
            Me.TxtTagNo.Focus()
            Me.TxtTagNo.SelectionStart = 0
            Me.TxtTagNo.SelectionLength = Len(Me.TxtTagNo.Text)
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' Resets MsfAdd to just its header row. Every listed tag is removed, so the duplicate
        ' check in TxtTagNo_KeyDown starts empty.
        With MsfAdd
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            ' Twelve columns are defined, and the tag number must stay in column 1 because the
            ' duplicate scan reads that column.
            .Cols.Count = 12
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "TagNo"
            .Item(.Row, 2) = "Pieces"
            .Item(.Row, 3) = "GrsWt"
            .Item(.Row, 4) = "NetWt"
            .Item(.Row, 5) = "DiaPcs"
            .Item(.Row, 6) = "DiaWt"
            .Item(.Row, 7) = "StnPcs"
            .Item(.Row, 8) = "StnAmt"
            .Item(.Row, 9) = "SubProName"
            .Item(.Row, 10) = "ProName"
            .Item(.Row, 11) = "PictPath"
            .Cols.Item(0).Width = 50
            .Cols.Item(1).Width = 100
            .Cols.Item(2).Width = 50
            .Cols.Item(3).Width = 75
            .Cols.Item(4).Width = 75
            .Cols.Item(5).Width = 50
            .Cols.Item(6).Width = 75
            .Cols.Item(7).Width = 50
            .Cols.Item(8).Width = 75
            .Cols.Item(9).Width = 200
            .Cols.Item(10).Width = 150
            .Cols.Item(11).Width = 150
            ' Recalculates after the grid is emptied, so any figures Calc derives reflect zero
            ' rows.
            Call Calc()
        End With
    End Sub

End Class
