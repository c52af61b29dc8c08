' Handles the keys, clicks and focus changes of the tag-entry screen, which is driven mostly from
' the keyboard: Enter checks a field and moves focus along a fixed chain, F1 (and on some fields
' F2) refills a combo from master tables on MainCon, and F3 asks for a password before an edit or
' a wider list. Button2 loads open lots into the DataProduct grid, and Enter or a double-click on
' a row copies that lot into the header fields and passes on to CboLot_KeyDown. Stone lines are
' built field by field and added to LstAdd by TxtStAmt_KeyDown, which TxtIGIAmount_KeyDown also
' drives to add an IGI charge line, and Calc is called after a line is added or deleted. The
' handlers share form state such as EntMode, Flag, the Boo flags and hCap, and most codes are read
' from the text after a backtick in a combo's text. The camera and file buttons write the node's
' photo file that PhotoPicture shows.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient

' The control events of the screen: the handlers of its sibling screens
' where they have one for the same control, else the focus colours, Enter to the next field and
' the figures' key filter that its other fields have.
Partial Class frmTaged


    ''' <summary>
    ''' Loads the open lots into DataProduct. The latest session date for project code 4 is read
    ''' first. A blank or missing date shows a message and closes the screen before the grid is
    ''' touched, so the list never appears without a session date. A found date goes into DtpDate
    ''' and sets DateValid.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim DsDate As SqlDataReader
        DsDate = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
        If DsDate.Read Then
            If Trim(DsDate.Item("Dates") & "") <> "" Then
                DtpDate.Value = Format(DsDate.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
            Exit Sub
        End If
        ' Flag starts as "AS" on each load. Within these handlers DataProduct_KeyDown only raises
        ' it to "PS", for a row whose BType is PS, so only this load sets it back to "AS".
        Flag = "AS"
        Dim Sqldada As SqlDataAdapter
        Dim DsGrid As DataSet
        ' Lists lots that are neither completed nor deleted, whose bill number starts with ME or
        ' whose BType is Part, and that still have something to tag: remaining pieces other than
        ' zero, or remaining gross weight of at least 0.5. For example, Piece 10, CPiece 10,
        ' GrsWeight 50.2 and CGrsWeight 49.9 leave 0 pieces and 0.3 weight, so that lot is left
        ' out; with CGrsWeight 49.6 the 0.6 left brings it in. The newest IDate comes first.
        Sqldada = New SqlDataAdapter(SKCommand("select L.LotNo,convert(varchar, Idate, 103) LotDate,MetalCode Metalcode,Null Proname,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=L.Maker) SmithName,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & conset.MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,IntLineSet,Maker,OrderNo,StoneLine,L.IssBranch,L.IDate,L.MetalCode,isnull(L.BType,'') BType from Lot L where isnull(completed,'')<>'Y' and isnull(L.de,'')<>'Y' and ((ISNULL(L.Piece,0)-ISNULL(L.CPiece,0))<>0 or (ISNULL(L.GrsWeight,0)-ISNULL(L.CGrsWeight,0))>=0.5) and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by IDate Desc, Lotno,TagTypeName", conset.TranCon))
        ' DataProduct_KeyDown and CboSubProName_KeyDown read this query's column aliases by name
        ' (LotNo, Piece, GrsWeight, CPiece, CGrsWeight, IntLineSet, OrderNo, StoneLine, IssBranch,
        ' Counter, Procode, Subcode, TagType, Metalcode, BType), so renaming one breaks those
        ' handlers.
        DsGrid = New DataSet
        ' The table is named with Node_ID, and the binding below looks it up by the same name, so
        ' both strings must change together.
        Sqldada.Fill(DsGrid, "SKTagedPC" & conset.Node_ID)

        ' The header and cell fonts keep their family but are set to 10 point. Or adds Bold to
        ' whatever style the font already has.
        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .BackColor = Color.Bisque
        End With
        With DataProduct
            .Visible = True
            .Left = 0
            .Top = 10
            .Height = 515
            .Width = 990
            .DataBindings.Clear()
            .DataSource = DsGrid.Tables("SKTagedPC" & conset.Node_ID)
            ' Widths are set by column position, which follows the SELECT order: 0 LotNo, 1
            ' LotDate, 2 Metalcode, 3 Proname, 4 SmithName, 5 SubProName (hidden), 6 Piece. Moving
            ' a column in the query shifts which column each of these lines touches.
            .Columns(0).Width = 100
            .Columns(1).Width = 100
            .Columns(2).Width = 50
            .Columns(3).Width = 200
            .Columns(4).Width = 250
            .Columns(5).Visible = False
            .Columns(6).Width = 75
            .Refresh()
            ' Focus goes to the grid so that Enter or Escape there reaches DataProduct_KeyDown at
            ' once.
            .Focus()
        End With
    End Sub


    ''' <summary>
    ''' Enter needs a branch before going on to CboSubProName. F3 asks for the edit password and
    ''' then lists every active branch. F1 fills the list by company code or by the
    ''' DEFAULTBRANCHCODE setting.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) = "" Then
                MsgBox("Fill Branch")
                Exit Sub
            End If
            CboSubProName.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            ' The shared FrmMsgBox is set up through MsgMessage, MsgTitle and MsgShow and shown
            ' modally, and its typed reply is read from MsgReturn after it closes. The mask is set
            ' before showing and cleared after, so later uses of the same dialog show plain text.
            MsgMessage = "Enter Password"
            MsgTitle = "T.Admin"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' The trimmed reply is compared with the EDITPASSWORD setting, ignoring case. A match
            ' falls through the empty branch to the refill; a mismatch stops here.
            If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
            Else
                MsgBox("Invalid Password")
                Exit Sub
            End If
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by rno", MainCon, "")
        ElseIf e.KeyCode = Keys.F1 Then
            ' For these company codes F1 offers only branch code 1.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode=1 order by rno", MainCon, "")
            Else
                ' With DEFAULTBRANCHCODE 0 the list is all active branches ordered by name.
                ' Otherwise the union gives the default branch Rno 1 and the rest Rno 2 and orders
                ' by Rno, so with a setting of 3, branch 3 heads the list and the others follow.
                ' The setting is passed as @Branch.
                CboBranch = SKFillCombo(CboBranch, CStr(IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(@Branch) union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(@Branch) order by rno")), MainCon, "", "@Branch", Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))))
            End If
        End If
    End Sub


    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Sending F4 drops the combo's list open as soon as the combo is entered.
    ''' </summary>
    Private Sub CboCertificate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.Enter
        SendKeys.Send("{F4}")
    End Sub


    ''' <summary>
    ''' Enter needs a certificate. It then reads the subproduct chosen in CboSubProName and, when
    ''' that is found, puts its default pieces into TxtPcs before moving there.
    ''' </summary>
    Private Sub CboCertificate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCertificate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCertificate.Text) = "" Then MsgBox("Fill Certificate") : Exit Sub
            Dim Rs_Pro As SqlDataReader
            ' The code is the text after the first backtick. For "RING`12", InStr gives 5, Mid
            ' from 6 gives "12" and Val gives 12. Text without a backtick makes InStr 0, so Mid
            ' returns the whole text, and Val of a name that starts with letters is 0. Most codes
            ' read from combos in these handlers follow this pattern.
            Rs_Pro = SKReader("select * from subproduct where subcode=@Subcode", MainCon, "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
            If Rs_Pro.Read = True Then
                TxtPcs.Text = Val(Rs_Pro!pieces & "")
            End If
            TxtPcs.Focus()
        End If
    End Sub

    Private Sub CboCertificate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboCertificate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCertificate.SelectedIndexChanged
    End Sub


    Private Sub CboDesiner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub CboDesiner_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.GotFocus
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboDesiner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesiner.KeyDown
        Dim Rs_Pro As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Enter accepts only a code that belongs to an undeleted customer whose category
            ' contains SMITH, DEALER or VENDOR; otherwise focus stays here. The F1 list below
            ' comes from AcHeadMaster with a different filter, so a name taken from that list
            ' still has to pass this check.
            If Not SKReader("select * from customer where (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%DEALER%' or isnull(Category,'') like '%VENDOR%') and isnull(de,'')<>'Y'  and cuscode=@Cuscode", MainCon, "@Cuscode", Val(Trim(Mid(CboDesiner.Text, InStr(Trim(CboDesiner.Text), "`") + 1)))).Read Then
                MsgBox("Desiner does not Exist")
                CboDesiner.Focus()
                Exit Sub
            End If
            CboStSubcode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Metals As String = ""
            ' F1 first finds the metal of the product that owns the chosen subproduct. Without
            ' such a product it shows the metal message and leaves the list as it was.
            Rs_Pro = SKReader("Select Metal from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=@SubCode)", MainCon, "@SubCode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
            If Rs_Pro.Read = True Then
                Metals = UCase(Trim(Rs_Pro!Metal & ""))
                ' The list is read on TranCon but joins the customer table in MAINDB. Both
                ' databases must be reachable from the same connection. Customer categories
                ' are left out.
                CboDesiner = SKFillCombo1(CboDesiner, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster " & _
                " A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & _
                " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')=@Metals and isnull(B.Category,'') not like '%Customer%' Order By B.CusName", TranCon, "", 1, "@Metals", Trim(Metals))
            Else
                MsgBox("Invalid Metal Kindly Check")
            End If
        End If
    End Sub


    Private Sub CboDesiner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboDesiner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.SelectedIndexChanged

    End Sub

    Private Sub CboHm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboHm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboHm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboHm.SelectedIndexChanged

    End Sub

    Private Sub CboMC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboMC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboMC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMC.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Enter with no unit does nothing, and F1 loads the three units. Their first letters P, G and
    ''' C pick the sums in TxtStRate_KeyDown and TxtStAmt_KeyDown, while TxtStWt_KeyDown compares
    ''' the whole text with PIECES, so the item spellings matter.
    ''' </summary>
    Private Sub CboPCW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCW.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboPCW.Text) = "" Then Exit Sub
            TxtStPcs.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPCW
                .Items.Clear()
                .Items.Add("PIECES")
                .Items.Add("GRAM")
                .Items.Add("CARAT")
            End With
        End If
    End Sub


    Private Sub CboPCW_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCW.SelectedIndexChanged

    End Sub


    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.SelectedIndexChanged

    End Sub


    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Enter checks the product and, when a counter is chosen, checks that the product belongs to
    ''' it, then loads that product's active subproducts into CboSubProName. F1 lists active
    ''' products, limited to those of the chosen counter when one is set.
    ''' </summary>
    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        Dim Reader As SqlDataReader

        If e.KeyCode = Keys.Enter Then
            If Trim(CboProName.Text) = "" Then
                MsgBox("Fill ProName")
                Exit Sub
            End If
            ' A counter code above 0 means a counter is chosen; with none, the counter check is
            ' skipped.
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                Reader = SKReader("select * from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=@PCounter and Procode=@Procode", MainCon, "@PCounter", Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))), "@Procode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
                If Reader.Read = False Then
                    ' DefaultButton2 makes No the default, so pressing Enter on the prompt refuses
                    ' the mismatch and sends focus back to the product.
                    If MsgBox("Product and Counter MisMatch Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Admin") = vbNo Then
                        CboProName.Focus()
                        Exit Sub
                    End If
                End If
            End If
            ' The fill helper's return value is assigned back to CboSubProName, as with each fill
            ' call in these handlers, so the control variable refers to whatever the helper
            ' returns.
            CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and procode=@Procode order by SubProName", MainCon, "", "@Procode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
            CboSubProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                CboProName = SKFillCombo1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=@PCounter", MainCon, "", 1, "@PCounter", Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))))
            Else
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' ", MainCon, "", 1)
            End If
        End If
    End Sub


    Private Sub CboProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProName.SelectedIndexChanged

    End Sub

    Private Sub CboSettings_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSettings.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")

    End Sub

    ''' <summary>
    ''' Enter needs a setting. It then loads CboSize with the sizes linked to the chosen product
    ''' through LinkSize, plus the size named NONE, and selects the first one by name.
    ''' </summary>
    Private Sub CboSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSettings.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSettings.Text) = "" Then MsgBox("Fill Settings") : Exit Sub
            ' Only names are selected, so CboSize's text carries no backtick code. A product with
            ' no linked sizes still gets NONE when that size is active.
            CboSize = SKFillComboNormal(CboSize, "select SizeName Name from SizeMaster where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=@ProCode union Select SizeCode from SizeMaster where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", MainCon, "", "@ProCode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
            ' An empty list leaves CboSize's text as it was.
            If CboSize.Items.Count >= 1 Then CboSize.Text = CboSize.Items(0)
            CboSize.Focus()
        End If
    End Sub

    Private Sub CboSettings_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSettings.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboSettings_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSettings.SelectedIndexChanged

    End Sub

    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter needs a size. For two company codes it goes on to the counter and for the rest to the
    ''' tag type. F1 reloads the same list that CboSettings loads and selects its first item.
    ''' </summary>
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSize.Text) = "" Then
                MsgBox("Please Fill Size")
                Exit Sub
            End If

            If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                CboPCounter.Focus()
            Else
                CboTagType.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            CboSize = SKFillComboNormal(CboSize, "select SizeName Name from SizeMaster where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=@ProCode union Select SizeCode from SizeMaster where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", MainCon, "", "@ProCode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
            If CboSize.Items.Count >= 1 Then
                CboSize.Text = CboSize.Items(0)
            End If
        End If
    End Sub


    Private Sub CboStProcode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStProcode.SelectedIndexChanged

    End Sub

    Private Sub CboStSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Enter needs a stone size before the unit. F1 offers only the active size named NONE.
    ''' </summary>
    Private Sub CboStSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStSize.Text) = "" Then
                MsgBox("Please Fill Stone Size")
                Exit Sub
            End If
            CboPCW.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' and isnull(SizeName,'')='NONE' order by SizeName", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboStSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboStSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStSize.SelectedIndexChanged

    End Sub

    Private Sub CboStSubcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSubcode.Enter
        Call BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' F1 lists the active subproducts of the stone product in CboStProcode whose metal is D or T.
    ''' Enter with a blank value only warns and stays; otherwise it moves to the stone type.
    ''' </summary>
    Private Sub CboStSubcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSubcode.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=@Procode order by SubProName", MainCon, "", 1, "@Procode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(CboStSubcode.Text) = "" Then
                MsgBox("Fill Ston Sub ProName")
            Else
                CboStTagType.Focus()
            End If
        End If
    End Sub


    Private Sub CboStSubcode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStSubcode.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter needs a stone type, then reloads CboStSize with just the NONE size before focusing it,
    ''' so the size list is reset for each stone. F1 lists all active tag types.
    ''' </summary>
    Private Sub CboStTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStTagType.Text) = "" Then
                MsgBox("Fill Stone Type")
                Exit Sub
            End If
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' and isnull(SizeName,'')='NONE' order by SizeName", MainCon, "", 1)
            CboStSize.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboStTagType = FillComboBox1(CboStTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Enter sets the product from the chosen subproduct and moves to the size. F3, F2 and F1
    ''' change which subproducts the list offers: F3, after the edit password, offers them by metal
    ''' or all of them; F2 by metal; F1 by stock group.
    ''' </summary>
    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        Dim Reader As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSubProName.Text) = "" Then
                MsgBox("Fill SubProName")
                Exit Sub
            End If
            ' The subproduct row gives the default pieces, written only when EntMode is 1, and its
            ' ProCode.
            Reader = SKReader("select * from subproduct where subcode=@Subcode", MainCon, "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
            If Reader.Read = True Then
                If EntMode = 1 Then
                    TxtPcs.Text = Val(Reader.Item("pieces") & "")
                End If
                ' CboProName is reduced to the one product that owns the subproduct and set to it,
                ' so choosing a subproduct fixes the product too.
                CboProName = SKFillCombo1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and ProCode=@ProCode", MainCon, "", 1, "@ProCode", Val(Reader.Item("ProCode") & ""))
                If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items(0)
            End If
            If CboSize.Items.Count < 0 Then
                CboSize = SKFillComboNormal(CboSize, "select SizeName Name from SizeMaster where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=@ProCode union Select SizeCode from SizeMaster where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", MainCon, "", "@ProCode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))))
                If CboSize.Items.Count = 1 Then
                    CboSize.Text = CboSize.Items(0)
                End If
            End If
            CboSize.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            MsgMessage = "Enter Password"
            MsgTitle = "T.Admin"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' Both company-code branches compare the reply with the same EDITPASSWORD setting, so
            ' every company goes through the same check.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
                Else
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            Else
                If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
                Else
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
            ' Yes filters by metal in the same way as F2; No lists every active subproduct.
            If MsgBox("Metal Wise Filter", vbQuestion + vbYesNo, "T.Admin") = vbYes Then
                If EntMode = 1 Then
                    ' With EntMode 1 the metal comes from the Metalcode column of the grid's
                    ' current row, so DataProduct must hold a current row, as it does after
                    ' Button2 loads it. Other modes take the metal of the product that owns the
                    ' subproduct now typed in CboSubProName.
                    CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=@Metal) Order by SubProName", MainCon, "", "@Metal", Trim(DataProduct.Item("Metalcode", DataProduct.CurrentRow.Index).Value & ""))
                Else
                    CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=(select top 1 Metal From Product where procode=(select top 1 procode from subproduct where subcode=@Subcode) and isnull(Active,'')<>'N')) Order by SubProName", MainCon, "", "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
                End If
            Else
                CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  Order by SubProName", MainCon, "")
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            If EntMode = 1 Then
                CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=@Metal) Order by SubProName", MainCon, "", "@Metal", Trim(DataProduct.Item("Metalcode", DataProduct.CurrentRow.Index).Value & ""))
            Else
                CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=(select top 1 Metal From Product where procode=(select top 1 procode from subproduct where subcode=@Subcode) and isnull(Active,'')<>'N')) Order by SubProName", MainCon, "", "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If EntMode = 1 Then
                If Val(DataProduct.Item("Procode", DataProduct.CurrentRow.Index).Value & "") = 0 And Val(DataProduct.Item("Subcode", DataProduct.CurrentRow.Index).Value & "") = 0 Then
                    CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=@Metal) Order by SubProName", MainCon, "", "@Metal", Trim(DataProduct.Item("Metalcode", DataProduct.CurrentRow.Index).Value & ""))
                Else
                    ' The nested query walks from the subcode to its product, from the product to
                    ' its product group, from that group to its first stock group, and back out to
                    ' every product group of that stock group. It lists all active subproducts
                    ' under them, that is the subproduct's stock-group siblings. In EntMode 1 the
                    ' subcode is the grid row's; a row with neither product nor subproduct uses
                    ' its metal instead.
                    CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and ProCode in(select ProCode from Product where productgroupcode in(select productgroupcode from productgroup where stockgroupcode in (select StockGroupCode from Stockgroup where stockgroupcode =(select top 1 StockGroupCode from ProductGroup where productgroupcode in((select ProductGroupCode from product where procode=(select top 1 procode from subproduct where subcode=@Subcode))))))) Order by SubProName", MainCon, "", "@Subcode", Val(DataProduct.Item("Subcode", DataProduct.CurrentRow.Index).Value & ""))
                End If
            Else
                CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and ProCode in(select ProCode from Product where productgroupcode in(select productgroupcode from productgroup where stockgroupcode in (select StockGroupCode from Stockgroup where stockgroupcode =(select top 1 StockGroupCode from ProductGroup where productgroupcode in((select ProductGroupCode from product where procode=(select top 1 procode from subproduct where subcode=@Subcode))))))) Order by SubProName", MainCon, "", "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
            End If
        End If
    End Sub


    Private Sub CboSubProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.SelectedIndexChanged

    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSize.Focus()
        End If
    End Sub


    Private Sub CboTagType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTagType.SelectedIndexChanged

    End Sub

    Private Sub CboWas_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboWas_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboWas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWas.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Exit does not close the form. It clears StrPass and the operator password text, shows
    ''' MainForm's Picture1, minimises this form and calls MainForm.ViewSet, so the form and its
    ''' field values stay loaded.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        StrPass = False
        TxtOper_Pass.Text = ""
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub


    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click

    End Sub


    ''' <summary>
    ''' A double-click runs the grid's key handler with E1 as the key arguments, so it acts only as
    ''' far as E1's key code is Escape or Enter.
    ''' </summary>
    Private Sub DataProduct_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataProduct.DoubleClick
        Call DataProduct_KeyDown(DataProduct, E1)
    End Sub


    ''' <summary>
    ''' Escape hides the grid and resets the screen to a fresh lot entry. Enter copies the current
    ''' lot into the header fields and then processes it through CboLot_KeyDown.
    ''' </summary>
    Private Sub DataProduct_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            EntMode = 1
            TxtOrdLine.Text = ""
            TxtOrdRepNo.Text = ""
            CboLot.Items.Clear()
            CboLot.Text = ""
            DataProduct.Visible = False
            CboLot.Focus()

        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Marking the key handled keeps the grid from acting on Enter itself, which would move
            ' to the next row, before the row is read.
            eventArgs.Handled = True
            Dim Ros As Integer = 0
            Dim DataSr As System.Data.SqlClient.SqlDataReader

            With DataProduct
                CboSize.Text = ""
                CboLot.Items.Clear()
                CboLot.Text = ""

                Call emp()
                ' The last grid row is skipped: Enter on it does nothing beyond clearing the size
                ' and lot fields and calling emp above.
                If .CurrentRow.Index < .RowCount - 1 Then
                    Ros = .CurrentRow.Index
                    ' The Boo flags start False, and each turns True only when the row supplies
                    ' that field (branch, counter, product, subproduct, tag type). Afterwards each
                    ' flag tells whether its field was filled from the lot.
                    BooBranch = False
                    BooPCounter = False
                    BooProName = False
                    BooSubProName = False
                    BooTagtype = False
                    If UCase(Trim(.Item("BType", Ros).Value & "")) = "PS" Then
                        Flag = "PS"

                    End If
                    ' lblRno takes the lot's IntLineSet, and CboLot gets the lot number as its
                    ' only item and as its text.
                    lblRno.Text = CStr(Val(.Item("IntLineSet", Ros).Value))
                    CboLot.Items.Add(Val(.Item("LotNo", Ros).Value))
                    CboLot.Text = CStr(Val(.Item("LotNo", Ros).Value))
                    TxtLotPcs.Text = Val(.Item("Piece", Ros).Value)
                    TxtLotWt.Text = Val(.Item("GrsWeight", Ros).Value)
                    TxtPlusPcs.Text = Val(.Item("CPiece", Ros).Value)
                    TxtPlusWt.Text = Val(.Item("CGrsWeight", Ros).Value)
                    ' Balances are the lot's figures minus the completed ones. Piece 10 with
                    ' CPiece 4 leaves 6, and GrsWeight 50.2 with CGrsWeight 20 leaves 30.2, shown
                    ' below as 30.200.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                    TxtOrdRepNo.Text = Trim(.Item("OrderNo", Ros).Value & "")
                    TxtOrdLine.Text = Trim(.Item("StoneLine", Ros).Value & "")
                    ' Only positive values are reformatted: weights to three decimals and pieces
                    ' to whole text. A zero or negative balance keeps Val's plain form, such as
                    ' -0.5.
                    If Val(TxtLotPcs.Text) > 0 Then TxtLotPcs.Text = CStr(Val(TxtLotPcs.Text))
                    If Val(TxtLotWt.Text) > 0 Then TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
                    If Val(TxtPlusPcs.Text) > 0 Then TxtPlusPcs.Text = CStr(Val(TxtPlusPcs.Text))
                    If Val(TxtPlusWt.Text) > 0 Then TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
                    If Val(TxtBalPcs.Text) > 0 Then TxtBalPcs.Text = CStr(Val(TxtBalPcs.Text))
                    If Val(TxtBalWt.Text) > 0 Then TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")

                    ' When the issuing branch is set, it fills both CboBranch and CboBranchTo. The
                    ' first item is read without a count check, so the code is expected to exist
                    ' in Branch.
                    If Val(.Item("IssBranch", Ros).Value & "") <> 0 Then
                        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=@Branchcode", MainCon, "", "@Branchcode", Val(.Item("IssBranch", Ros).Value))
                        CboBranch.Text = CStr(CboBranch.Items.Item(0))
                        BooBranch = True
                    End If
                    If Val(.Item("IssBranch", Ros).Value & "") <> 0 Then
                        CboBranchTo = SKFillCombo(CboBranchTo, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where Branchcode=@Branchcode", MainCon, "", "@Branchcode", Val(.Item("IssBranch", Ros).Value))
                        CboBranchTo.Text = CStr(CboBranchTo.Items.Item(0))
                        BooBranch = True
                    End If
                    ' Counter, product, subproduct and tag type are each filled only from a
                    ' non-zero code in the row; a zero code leaves that combo untouched here.
                    If Val(.Item("Counter", Ros).Value) <> 0 Then
                        CboPCounter = SKFillCombo(CboPCounter, "select counter Name,CounterCode Code from PCounter where counterCode=@CounterCode", MainCon, "", "@CounterCode", Val(.Item("Counter", Ros).Value))
                        CboPCounter.Text = CStr(CboPCounter.Items.Item(0))
                        BooPCounter = True
                    End If
                    If Val(.Item("Procode", Ros).Value) <> 0 Then
                        CboProName = SKFillCombo1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and ProCode=@ProCode", MainCon, "", 1, "@ProCode", Val(.Item("Procode", Ros).Value))
                        If CboProName.Items.Count > 0 Then CboProName.Text = CStr(CboProName.Items.Item(0))
                        BooProName = True
                    End If
                    If Val(.Item("Subcode", Ros).Value) <> 0 Then
                        CboSubProName = SKFillCombo1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Subcode=@Subcode", MainCon, "", 1, "@Subcode", Val(.Item("Subcode", Ros).Value))
                        CboSubProName.Text = CStr(CboSubProName.Items.Item(0))
                        BooSubProName = True
                    Else
                        ' Without a subcode, the list becomes every active subproduct of the row's
                        ' product, with none chosen.
                        CboSubProName = SKFillCombo1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Procode=@Procode", MainCon, "", 1, "@Procode", Val(.Item("Procode", Ros).Value))
                    End If
                    ' TagType is checked against DBNull first because the query returns it without
                    ' isnull, unlike the other codes.
                    If .Item("TagType", Ros).Value IsNot DBNull.Value Then
                        If Val(.Item("TagType", Ros).Value) <> 0 Then
                            CboTagType = SKFillCombo1(CboTagType, "select Type Name,TagTypecode Code from TagType where TagTypeCode=@TagTypeCode", MainCon, "", 1, "@TagTypeCode", Val(.Item("TagType", Ros).Value))
                            CboTagType.Text = CStr(CboTagType.Items.Item(0))
                            BooTagtype = True
                        End If
                    End If

                    ' The default pieces come from whichever subproduct CboSubProName now shows.
                    DataSr = SKReader("select * from subproduct where subcode=@Subcode", MainCon, "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
                    If DataSr.Read Then TxtPcs.Text = CStr(Val(DataSr.Item("pieces") & ""))
                    ' A lot with neither product nor subproduct gets, instead, a list of every
                    ' active subproduct of its metal.
                    If (Val(.Item("Procode", Ros).Value & "") = 0) And (Val(.Item("Subcode", Ros).Value & "") = 0) Then
                        CboSubProName = SKFillCombo(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=@Metal) Order by Name", MainCon, "", "@Metal", Trim((.Item("Metalcode", Ros).Value & "")))
                    End If
                    .Visible = False
                    EntMode = 1
                    CboLot.Focus()

                    ' EntMode is already 1, and the same key arguments, Enter and already handled,
                    ' are passed on, so CboLot_KeyDown handles the lot as if Enter had been
                    ' pressed there.
                    CboLot_KeyDown(CboLot, eventArgs)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Enter on the date moves to the branch.
    ''' </summary>
    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the first selected stone line and renumbers the rows' first column from 1 to
    ''' n so there are no gaps; deleting row 2 of 3 leaves rows 1 and 2. It then calls Calc and
    ''' returns focus to the stone product.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim vcnt As Integer = 0
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 AndAlso .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For vcnt = 1 To .Items.Count
                    .Items(vcnt - 1).Text = vcnt
                Next
                Calc()
                CboStProcode.Focus()
            End If
        End With
    End Sub


    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Escape hides the order list. Enter copies column 3 (OrderNo) and column 5 (StoneLine) of the
    ''' current row into the order fields and hides the list; these positions are set by the query
    ''' in TxtOrdRepNo_DoubleClick.
    ''' </summary>
    Private Sub MsfOrder_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MsfOrder.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            MsfOrder.Visible = False
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtOrdRepNo.Text = MsfOrder.Item(MsfOrder.Row, 3) & ""
            TxtOrdLine.Text = CStr(Val(MsfOrder.Item(MsfOrder.Row, 5) & ""))
            TxtOrdRepNo.Focus()
            MsfOrder.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Once MainForm's from-date passes its to-date, the timer stops so the message shows only
    ''' once. End then stops the whole program at once, without the usual form closing.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtBalPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Every key press is swallowed, so nothing can be typed into the balance pieces.
    ''' </summary>
    Private Sub TxtBalPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        e.Handled = True
    End Sub


    ''' <summary>
    ''' The whole text is selected on entry, so typing replaces the old value.
    ''' </summary>
    Private Sub TxtDealerTagID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDealerTagID.Enter
        BackColorSk(sender, 1)
        TxtDealerTagID.SelectionStart = 0
        TxtDealerTagID.SelectionLength = Len(TxtDealerTagID.Text)
    End Sub

    ''' <summary>
    ''' Enter picks the next field by company code. F3 lets the listed companies change the HUID of
    ''' a tag being modified (EntMode 2).
    ''' </summary>
    Private Sub TxtDealerTagID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDealerTagID.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For these companies, product code 5053 hands over to CboMC_KeyDown with conset.E1
            ' and stops here.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) = 5053 Then
                    CboMC_KeyDown(CboMC, conset.E1)
                    Exit Sub
                End If
            End If
            ' The first list of codes goes on to the IGI fields, a second list to wastage, and all
            ' other codes straight to the stone subproduct.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
                TxtIGICt.Focus()
            Else

                If UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Then
                    CboWas.Focus()
                Else
                    CboStSubcode.Focus()
                End If
            End If

        ElseIf e.KeyCode = Keys.F3 Then

            ' The edit is offered only in EntMode 2, and only for an undeleted tag in the chosen
            ' branch that has neither IDate nor OIDate.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                If EntMode = 2 Then
                    Dim ModReadCE As SqlDataReader
                    ModReadCE = conset.SKReader("Select * from TagedPC T where isnull(IDate,'')='' and isnull(OIDate,'')='' and  isnull(de,'')<>'Y' and TagId=@TagId and branch=@Branch", conset.TranCon, "@TagId", Trim(TxtTagNo.Text), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                    If ModReadCE.Read Then
                        conset.MsgMessage = "Enter the Password for HUID Edit"
                        conset.MsgTitle = "K.Ramesh"
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        conset.MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("TAGEDITPASSWORD", "PARAMTEXT")) Then
                            Dim Mst1 As String
                            Mst1 = "Invalid Password"
                            MsgBox(Mst1)
                            Exit Sub
                        End If
                        ' A blank HUID is refused after the password check, so the password is
                        ' asked for even when the value is empty.
                        If Trim(TxtDealerTagID.Text) = "" Then
                            Dim Mst1 As String
                            Mst1 = "Invalid HUID"
                            MsgBox(Mst1)
                            Exit Sub
                        End If
                        ' TagStonePC is updated first, and TagedPC only when that succeeds; both
                        ' use the same conditions and clear Transfered. The calls are separate, so
                        ' if the TagedPC update fails, the stone rows keep the new ID and only the
                        ' retry message shows.
                        If conset.SKRun("UpDate TagStonePC Set Transfered='',DealerTagID=@DealerTagID where isnull(IDate,'')='' and isnull(OIDate,'')='' and isnull(de,'')<>'Y' and TagId=@TagId and branch=@Branch", conset.TranCon, "@DealerTagID", Trim(TxtDealerTagID.Text), "@TagId", Trim(TxtTagNo.Text), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) = True Then

                            If conset.SKRun("UpDate TagedPC Set Transfered='',DealerTagID=@DealerTagID where isnull(IDate,'')='' and isnull(OIDate,'')='' and isnull(de,'')<>'Y' and TagId=@TagId and branch=@Branch", conset.TranCon, "@DealerTagID", Trim(TxtDealerTagID.Text), "@TagId", Trim(TxtTagNo.Text), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) = True Then
                                MsgBox("Success")
                            Else
                                MsgBox("UpDate Failed. Kindly ReTry")
                            End If
                        Else
                            MsgBox("UpDate Failed. Kindly ReTry")
                        End If
                    Else
                        MsgBox("Invalid TagNo", vbCritical, "K.Ramesh")
                    End If
                End If
            End If

        End If
    End Sub


    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub



    Private Sub TxtHMpcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMpcs.TextChanged

    End Sub

    Private Sub TxtIGIAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Only the listed companies use the IGI amount. For them, Enter adds or replaces an IGI charge
    ''' line in LstAdd; for the rest, every key is marked handled.
    ''' </summary>
    Private Sub TxtIGIAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGIAmount.KeyDown
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            If e.KeyCode = 13 Then
                ' A zero amount adds nothing and moves on to the stone subproduct; any IGI line
                ' already in the list stays.
                If Val(TxtIGIAmount.Text) = 0 Then
                    CboStSubcode.Focus()
                    Exit Sub
                End If
                ' IGIChargesSubCode must be above zero before anything in the list is touched.
                If Val(IGIChargesSubCode) <= 0 Then
                    MsgBox("Invalid IGI Charges SubCode, Kindly UpDate ParamControl")
                    Exit Sub
                End If
                With LstAdd
REMOVE_ADDITIONAL:
                    ' Each row whose SubItems(9), the stone subcode, equals the IGI subcode is
                    ' removed. RemoveAt shifts the later rows up and shortens the list, so the
                    ' loop restarts from zero after each removal and ends only when a full pass
                    ' finds none.
                    For i As Integer = 0 To .Items.Count - 1
                        If Val(.Items.Item(i).SubItems(9).Text) = Val(IGIChargesSubCode) Then
                            .Items.RemoveAt(i)
                            GoTo REMOVE_ADDITIONAL
                        End If
                    Next
                End With
                ' The IGI subproduct must also be active with metal D or T, and exactly one match
                ' is required.
                CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and SubCode=@SubCode order by SubProName", MainCon, "", 1, "@SubCode", Val(IGIChargesSubCode))
                If CboStSubcode.Items.Count = 1 Then
                    ' The stone fields are then filled as one piece of zero weight with the IGI
                    ' amount as the rate, and each handler is called with E1 in the usual entry
                    ' order. Under the piece rule in TxtStRate_KeyDown, an amount of 750 gives 1 ×
                    ' 750 = 750.00.
                    CboStSubcode.Text = CboStSubcode.Items.Item(0)
                    CboStSubcode_KeyDown(CboStSubcode, E1)
                    CboPCW.Text = "PIECES"
                    Call CboPCW_KeyDown(CboPCW, E1)
                    TxtStPcs.Text = 1
                    Call TxtStPcs_KeyDown(TxtStPcs, E1)
                    TxtStWt.Text = 0
                    Call TxtStWt_KeyDown(TxtStWt, E1)
                    TxtStRate.Text = Val(TxtIGIAmount.Text)
                    Call TxtStRate_KeyDown(TxtStRate, E1)
                    Call TxtStAmt_KeyDown(TxtStAmt, E1)
                Else
                    MsgBox("IGI Charges SubCode Problem, Kindly Call Vendor")
                End If
            Else
            End If
        Else
            e.Handled = True
        End If
    End Sub


    Private Sub TxtIGIAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGIAmount.KeyPress
        ' The listed companies type freely; for all others every character is swallowed.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Exit Sub
        End If
        e.Handled = True
    End Sub


    Private Sub TxtIGIAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIAmount.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtIGIRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGIRate.KeyPress
        ' Uses the same company list as TxtIGIAmount: only those companies can type a rate.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Exit Sub
        End If
        e.Handled = True
    End Sub


    Private Sub TxtIGIRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIRate.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtLessWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter tidies the less weight, showing zero as blank, and sets net = gross − less to three
    ''' decimals, so 12.345 − 0.500 gives 11.845. Escape goes back to the sale rate.
    ''' </summary>
    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtLessWt.Text) = 0 Then
                TxtLessWt.Text = ""
            Else
                ' The double Format and Val round to three decimals and show them, so 0.5 becomes
                ' 0.500.
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.000")), "0.000")
            End If
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.000")), "0.000")
            TxtNetWt.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtSalRate.Focus()
        End If
    End Sub


    Private Sub TxtLessWt_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtLessWt.TextChanged

    End Sub


    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtNetWt_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtNetWt.TextChanged

    End Sub


    Private Sub TxtOrdRepNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOrdRepNo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub


    Private Sub TxtOrdRepNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtOrdRepNo.TextChanged

    End Sub


    Private Sub TxtPcs_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPcs.Enter
        Call BackColorSk(eventSender, 1)
    End Sub


    ''' <summary>
    ''' Enter rejects zero pieces and, for the listed companies, sets whether the wastage frame can
    ''' be used before moving to the gross weight. F3 lets the listed companies change a tag's
    ''' pieces in EntMode 2.
    ''' </summary>
    Private Sub TxtPcs_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPcs.KeyDown
        Dim DataSr As SqlClient.SqlDataReader
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            If Val(TxtPcs.Text) = 0 Then
                MsgBox("Pieces Exceed Lot Pieces")
                TxtPcs.Focus()
                Exit Sub
            End If
            ' For the first company list, the frame is enabled only for product 5053 or subproduct
            ' 1855; for the second list it is always enabled. Any other company leaves it as it
            ' was.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) = 5053 Then
                    FrameWastage.Enabled = True
                ElseIf Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) = 1855 Then
                    FrameWastage.Enabled = True
                Else : FrameWastage.Enabled = False
                End If
            ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                FrameWastage.Enabled = True
            End If

            TxtGrsWt.Focus()

        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then

            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                If EntMode = 2 Then
                    ' The tag must be undeleted, in the chosen branch and without IDate or OIDate,
                    ' the same test that the HUID edit uses.
                    DataSr = SKReader("Select * from TagedPC T where isnull(IDate,'')='' and isnull(OIDate,'')='' and  isnull(de,'')<>'Y' and TagId=@TagId and branch=@Branch", TranCon, "@TagId", Trim(TxtTagNo.Text), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                    If DataSr.Read Then
                        MsgMessage = "Enter the Password for Piece Edit"
                        MsgTitle = "S.Solsatro"
                        FrmMsgBox.TxtInput.PasswordChar = Chr(42)  '("*")
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = Chr(0)  '("")
                        ' The piece edit uses the TAGEDITPASSWORD setting, not EDITPASSWORD, and
                        ' needs pieces above zero.
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("TAGEDITPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If
                        If Val(TxtPcs.Text) <= 0 Then
                            MsgBox("Invalid Piece")
                            Exit Sub
                        End If

                        ' Only TagedPC's Pieces changes, with Transfered cleared. SKRun returning
                        ' True is taken as success.
                        If SKRun("UpDate TagedPC Set Transfered='',Pieces=@Pieces where isnull(IDate,'')='' and isnull(OIDate,'')='' and isnull(de,'')<>'Y' and TagId=@TagId and branch=@Branch", TranCon, "@Pieces", Val(TxtPcs.Text), "@TagId", Trim(TxtTagNo.Text), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) Then
                            MsgBox("Success")
                        Else
                            MsgBox("UpDate Failed. Kindly ReTry")
                        End If
                    Else
                        MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "S.Solsatro")
                    End If
                End If
            End If
        End If
    End Sub



    Private Sub TxtPictName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPictName.KeyDown
        ' Enter moves to the remarks, and leaving this field hides the camera preview box.
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    Private Sub TxtPictName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictName.Leave
        PhotoPicture1.Visible = False
    End Sub



    Private Sub TxtPurCost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPurCost.TextChanged

    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the rate moves to the total stone weight.
    ''' </summary>
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotStWt.Focus()
        End If
    End Sub

    Private Sub TxtRateId_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the rate ID moves to the order number.
    ''' </summary>
    Private Sub TxtRateId_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtRateId.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtOrdRepNo.Focus()
        End If
    End Sub


    Private Sub TxtRateId_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtRateId.TextChanged

    End Sub


    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the designer. F1 loads every distinct remark already saved in TagedPC, read
    ''' on TranCon.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboDesiner.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            TxtRemarks = conset.FillComboBoxNormal(TxtRemarks, "Select Distinct Remarks From TagedPC Order By Remarks", conset.TranCon, "")
        End If
    End Sub

    Private Sub TxtSalRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalRate.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' The sale rate and less weight form a loop: Enter here goes to the less weight, and Escape
    ''' there comes back.
    ''' </summary>
    Private Sub TxtSalRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLessWt.Focus()
        End If
    End Sub


    Private Sub TxtSalRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On Enter, adds one stone line to LstAdd from the stone fields; any other key is marked
    ''' handled and ignored. A unit is required.
    ''' </summary>
    Private Sub TxtStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStAmt.KeyDown
        Dim rs_Rs As SqlClient.SqlDataReader
        With LstAdd
            If e.KeyCode <> Keys.Enter Then
                e.Handled = True
                Exit Sub
            End If
            If Trim(CboPCW.Text) = "" Then
                MsgBox("Invalid Selection")
                CboPCW.Focus()
                Exit Sub
            End If
            ' The row's own text is its number, count + 1. The number passed to each SubItems.Add
            ' is only a first text, replaced at once by .Text, and each subitem lands one column
            ' later because SubItems(0) is the row text: 1 product, 2 subproduct, 3 pieces, 4
            ' weight, 5 rate, 6 unit letter, 7 amount, 8 product code, 9 subcode, 10 metal, 11 tag
            ' type code, 12 size code, 13 weight in grams, 14 carat weight, 15 gram weight for G.
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(CboStProcode.Text))
            .Items(.Items.Count - 1).SubItems.Add(1).Text = UCase(Trim(CboStSubcode.Text))
            .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(TxtStPcs.Text)
            .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(TxtStWt.Text), "0.000")
            .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(TxtStRate.Text), "0.00")
            .Items(.Items.Count - 1).SubItems.Add(5).Text = Mid(UCase(Trim(CboPCW.Text)), 1, 1)
            .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtStAmt.Text), "0.00")
            .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
            .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))
            rs_Rs = SKReader("select * from Product Where procode=@Procode", MainCon, "@Procode", Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)))
            ' The metal comes from the stone product's row; a missing product or a null metal
            ' gives T.
            If rs_Rs.Read AndAlso Not rs_Rs("Metal") Is DBNull.Value Then
                .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(rs_Rs("Metal")))
            Else : .Items(.Items.Count - 1).SubItems.Add(9).Text = "T"
            End If
            rs_Rs.Close()
            .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(Mid(CboStTagType.Text, InStr(Trim(CboStTagType.Text), "`") + 1))
            .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))
            ' For carats, the stored weight is divided by 5, a carat being 0.2 g, so 2.5 ct
            ' becomes 0.500. Other units store the weight as typed, and zero stays zero.
            If Val(TxtStWt.Text) <> 0 Then
                If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Format(Val(TxtStWt.Text) / 5, "0.000")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(TxtStWt.Text)
                End If
            Else
                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(TxtStWt.Text)
            End If
            ' Column 14 keeps the carat weight only for C, and column 15 keeps the weight only for
            ' G; pieces leave both at 0.
            If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(TxtStWt.Text)
                .Items(.Items.Count - 1).SubItems.Add(14).Text = 0
            ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                .Items(.Items.Count - 1).SubItems.Add(13).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(TxtStWt.Text)
            Else
                .Items(.Items.Count - 1).SubItems.Add(13).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(14).Text = 0
            End If
            ' After Calc, the per-stone fields are cleared but the stone product, type and size
            ' stay, so the next stone of the same kind starts again from the subproduct.
            Call Calc()
            CboStSubcode.Text = ""
            CboPCW.Text = ""
            TxtStPcs.Text = ""
            TxtStWt.Text = ""
            TxtStRate.Text = ""
            TxtStAmt.Text = ""
            CboStSubcode.Focus()
        End With
    End Sub



    Private Sub TxtStAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStAmt.TextChanged

    End Sub


    ''' <summary>
    ''' Enter on the stone pieces moves to the stone weight.
    ''' </summary>
    Private Sub TxtStPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtStWt.Focus()
        End If
    End Sub


    Private Sub TxtStPcs_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtStPcs.TextChanged

    End Sub

    Private Sub TxtStRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStRate.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The amount depends on the unit letter: P is pieces × rate, while G and C are weight × rate.
    ''' So 3 pieces at 250 give 750.00, and 0.45 at 40000 gives 18000.00. A blank or other unit
    ''' leaves the amount as it was.
    ''' </summary>
    Private Sub TxtStRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "P" Then
                TxtStAmt.Text = Format(Val(Val(TxtStPcs.Text) * Val(TxtStRate.Text)), "0.00")
            ElseIf UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "G" Then
                TxtStAmt.Text = Format(Val(Val(TxtStWt.Text) * Val(TxtStRate.Text)), "0.00")
            ElseIf UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "C" Then
                TxtStAmt.Text = Format(Val(Val(TxtStWt.Text) * Val(TxtStRate.Text)), "0.00")
            End If
            TxtStAmt.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Enter looks up a rate in HMMCWASTAGE for the customer named FIXWASTAGE, matched on stone
    ''' subcode, stone size, branch and a band that holds CDes, then goes to the rate; no match
    ''' leaves the rate as typed. F1 with the carat unit multiplies the weight by 5, the reverse of
    ''' the division made when the line is added, so 0.100 becomes 0.500.
    ''' </summary>
    Private Sub TxtStWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStWt.KeyDown
        Dim rs_RS As SqlClient.SqlDataReader
        Dim arr As String
        Dim CDes As Double
        Dim pCode As Double
        If e.KeyCode = Keys.Enter Then
            ' With the unit PIECES, CDes is the piece count, so the band is looked up by number of
            ' pieces; nothing is looked up when the pieces are 0.
            If CboPCW.Text = "PIECES" Then
                If Val(TxtStPcs.Text) <> 0 Then
                    rs_RS = SKDATA("select * from customer where cusname='FIXWASTAGE'", MainCon)
                    If rs_RS.Read Then
                        CDes = 0
                        CDes = Val(TxtStPcs.Text)
                        If Not rs_RS("CusCode") Is DBNull.Value Then
                            pCode = Val(rs_RS("cuscode"))
                        End If
                        ' pCode stays 0 when FIXWASTAGE has no code, and the lookup is then
                        ' refused.
                        If Val(pCode) = 0 Then
                            MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                            Exit Sub
                        End If
                        ' A blank stone size takes the list's first item, which needs the list to
                        ' hold at least one.
                        If CboStSize.Text = "" Then
                            CboStSize.Text = CboStSize.Items(0)
                        End If
                        ' BETWEEN includes both ends, so a CDes equal to a band's FromWeight or
                        ' ToWeight matches that band.
                        arr = "select * from HMMCWASTAGE where cuscode=@Cuscode and @CDes between fromweight and ToWeight and subcode=@Subcode and isnull(sizecode,0)=@Sizecode and isnull(de,'')<>'Y' and Branch=@Branch "
                        rs_RS = SKReader(arr, MainCon, "@Cuscode", Val(pCode), "@CDes", CDes, "@Subcode", Val(Trim(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))), "@Sizecode", Val(Trim(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                        If rs_RS.Read Then
                            If rs_RS("Rate") IsNot DBNull.Value Then TxtStRate.Text = Format(Val(rs_RS("Rate")), "0.00")
                        End If
                    End If
                End If
            Else
                ' For other units, CDes is the weight per piece to three decimals, so 1.2 over 4
                ' pieces gives 0.300. Both weight and pieces must be non-zero, which also keeps
                ' the division from dividing by zero.
                If Val(TxtStWt.Text) <> 0 And Val(TxtStPcs.Text) <> 0 Then
                    rs_RS = SKDATA("select * from customer where cusname='FIXWASTAGE'", MainCon)
                    If rs_RS.Read Then
                        CDes = 0
                        CDes = Format(Val(TxtStWt.Text) / Val(TxtStPcs.Text), "0.000")
                        If Not rs_RS("CusCode") Is DBNull.Value Then
                            pCode = Val(rs_RS("cuscode"))
                        End If
                        If Val(pCode) = 0 Then
                            MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                            Exit Sub
                        End If
                        If CboStSize.Text = "" Then
                            CboStSize.Text = CboStSize.Items(0)
                        End If
                        arr = "select * from HMMCWASTAGE where cuscode=@Cuscode and @CDes between fromweight and ToWeight and subcode=@Subcode and isnull(sizecode,0)=@Sizecode and isnull(de,'')<>'Y' and Branch=@Branch "
                        rs_RS = SKReader(arr, MainCon, "@Cuscode", Val(pCode), "@CDes", CDes, "@Subcode", Val(Trim(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))), "@Sizecode", Val(Trim(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                        If rs_RS.Read Then
                            If rs_RS("Rate") IsNot DBNull.Value Then TxtStRate.Text = Format(Val(rs_RS("Rate")), "0.00")
                        End If
                    End If
                End If
            End If
            TxtStRate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "C" Then
                TxtStWt.Text = Format(Val(Val(TxtStWt.Text) * 5), "0.000")
            End If
        End If
    End Sub


    Private Sub TxtStWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStWt.TextChanged

    End Sub

    ''' <summary>
    ''' Each typed character is upper-cased as it arrives, so tag numbers are entered in capitals.
    ''' </summary>
    Private Sub TxtTagNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTagNo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)
    End Sub



    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged

    End Sub

    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDiaWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtTotStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotStWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Only digits, Backspace (code 8) and the point reach the box; any other character is marked
    ''' handled and dropped.
    ''' </summary>
    Private Sub TxtWasFix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasFix.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasFix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Uses the same filter as the fixed wastage box.
    ''' </summary>
    Private Sub TxtWasPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasPcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter stays in the box. F1 loads the active tag types into CboTagType through conset.
    ''' </summary>
    Private Sub TxtWasPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        End If
    End Sub

    Private Sub TxtWasPer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasPer.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasgm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWasgm.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWasgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Disconnects the capture driver, sends message &amp;H10 to the capture window and sets hCap
    ''' to 0, then brings the still picture back in place of the preview.
    ''' </summary>
    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim CloseCam As Integer
        CloseCam = SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, Nothing)
        SendMessage(hCap, &H10, 0, 0)
        ' An hCap of 0 marks that no capture window is open; cmdCamara_Click makes a new one.
        hCap = 0
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    Private Sub cmdFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        ' A cancelled dialog, or a name that does not exist, leaves the default sksun.jpg showing.
        SKOpenFileDialog.ShowDialog()
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        Else
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            ' The chosen picture is copied over the node's photo file and then shown from that
            ' copy, so PhotoPicture shows the node file rather than the source.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_ID & ".jpg")
            PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
        End If

        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        TxtRemarks.Focus()
    End Sub


    Private Sub cmdMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.Click

    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
    End Sub

    ''' <summary>
    ''' The image and the labels only pass on to the matching button handlers.
    ''' </summary>
    Private Sub imgAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAdd.Click
        lblnew_Click(lblnew, e)
    End Sub

    Private Sub lblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub lblView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblView.Click
        CmdView_Click(CmdView, e)
    End Sub

    ''' <summary>The focus colour of the fields, as the screen's other fields take it.</summary>
    Private Sub Fields_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter, CboPCW.Enter, CboStProcode.Enter, TxtBalWt.Enter, TxtHMfix.Enter, TxtHMgm.Enter, TxtHMpcs.Enter, TxtHMper.Enter, TxtMCfix.Enter, TxtMCgm.Enter, TxtMCpcs.Enter, TxtMCper.Enter, TxtPurCost.Enter, TxtStPcs.Enter, TxtStWt.Enter, TxtWasFix.Enter, TxtWasPcs.Enter, TxtWasPer.Enter, TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Leaving any of these fields resets its colour with 0.
    ''' </summary>
    Private Sub Fields_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboPCW.Leave, CboPCounter.Leave, CboProName.Leave, CboSize.Leave, CboStProcode.Leave, CboStSubcode.Leave, CboSubProName.Leave, CboTagType.Leave, TxtBalPcs.Leave, TxtBalWt.Leave, TxtHMfix.Leave, TxtHMgm.Leave, TxtPurCost.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter goes on to the next field.</summary>
    Private Sub Fields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrsWt.KeyDown, TxtHMfix.KeyDown, TxtHMgm.KeyDown, TxtHMpcs.KeyDown, TxtHMper.KeyDown, TxtMCfix.KeyDown, TxtMCgm.KeyDown, TxtMCpcs.KeyDown, TxtMCper.KeyDown, TxtOrdRepNo.KeyDown, TxtPurCost.KeyDown, TxtWasFix.KeyDown, TxtWasPcs.KeyDown, TxtWasgm.KeyDown
        ' SelectNextControl moves forward in tab order, skipping controls that are not tab stops,
        ' looking inside containers, and wrapping to the first control after the last.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>The figures take digits, the point and backspace only.</summary>
    Private Sub Figures_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMfix.KeyPress, TxtHMgm.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub

    Private Sub Fields_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Swaps the still picture for the preview box, sizes and places that box, and opens a capture
    ''' window of the same size as its child.
    ''' </summary>
    Private Sub cmdCamara_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 500
        PhotoPicture1.Height = 450
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 195
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        hCap = capCreateCaptureWindow("Take a Camera Shot", &H50000000, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32(), 0)
        ' Only a created window is connected: to driver 0, with the preview rate set to 66 and
        ' preview turned on. hCap is kept for cmdSnap_Click and cmdCloseCamara_Click.
        If hCap <> 0 Then
            SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, Nothing)
            SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, Nothing)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, True, Nothing)
        End If
    End Sub

    Private Sub cmdSnap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        ' Preview is turned off while the frame is saved through SKWEBCAMClass and turned back on
        ' after. The camera is then closed and focus goes to the remarks whether or not a new
        ' picture was loaded.
        Dim Web As New SKWEBCAMARA.SKWEBCAMClass
        ' A snap that saves nothing leaves the file as it was, or missing; its time tells a new shot.
        Dim Shot As Date = Nothing
        If Dir(SKCurDir & "\" & Node_ID & ".jpg") <> "" Then Shot = FileDateTime(SKCurDir & "\" & Node_ID & ".jpg")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, Nothing)
        ' The photo is stored as <SKCurDir>\<Node_ID>.jpg. Each snap or file pick on the same
        ' node overwrites the last one. The load below names it with the same case.
        Web.SKWeb(hCap, WM_CAP_FILE_SAVEDIB, 0, SKCurDir & "\" & Node_ID & ".jpg")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, True, Nothing)
        If Dir(SKCurDir & "\" & Node_ID & ".jpg") <> "" AndAlso FileDateTime(SKCurDir & "\" & Node_ID & ".jpg") <> Shot Then PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
        cmdCloseCamara_Click(cmdCloseCamara, e)
        TxtRemarks.Focus()
    End Sub

    ''' <summary>
    ''' Opens a list of open jewel orders for the chosen subproduct: order numbers starting with JO,
    ''' not deleted and with no SRDate. Companies outside the list also need an SIDate.
    ''' </summary>
    Private Sub TxtOrdRepNo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.DoubleClick
        With MsfOrder
            .Top = 204
            .Width = 910
            .Height = 320
            .Left = 91
            Dim strquery As String
            Dim Da As SqlDataAdapter
            Dim Ds As DataSet
            ' A second double-click while the list shows does nothing, though the size and
            ' position above are set anyway.
            If .Visible = True Then Exit Sub
            .Visible = True
            ' The list uses its own connection built from TranStr, and the adapter's Fill opens
            ' and closes it.
            Dim OrCon As New SqlConnection
            OrCon.ConnectionString = TranStr
            Dim i As Integer
            strquery = ""
            strquery = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) OrderDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) " & _
                             "Description,SubCode,Pieces,Weight,LessWeight DustWt,NetWeight,Remarks Work,convert(varchar,SDueDate,103) DueDates,SDueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate From JewelOrder D "
            strquery = strquery & " where isnull(OrderNo,'') Like 'JO%' and  isnull(de,'')<>'Y' and isnull(SRDate,'')='' "
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
            Else
                strquery = strquery & " and isnull(SIDate,'')<>'' "
            End If

            ' The subproduct is passed as @SubCode, the code after the backtick in CboSubProName.
            strquery = strquery & " and SubCode=@SubCode"
            strquery = strquery & " order by RDate,RecIssNo"
            Da = New SqlDataAdapter(strquery, OrCon)
            Da.SelectCommand.Parameters.AddWithValue("@SubCode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
            Ds = New DataSet
            Da.Fill(Ds, "SKOrdProduct" & Node_ID)
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKOrdProduct" & Node_ID)
            ' Column settings go by position in the SELECT: 0 SNo, 1 Sele hidden, 2 OrderDate, 3
            ' OrderNo hidden, 4 BillNo, 5 StoneLine hidden, 6 Product, 7 Description, 8 SubCode
            ' hidden, 9 Pieces, 10 Weight, 11 DustWt, 12 NetWeight, 13 Work, 14 DueDates, and all
            ' columns from 15 on hidden. MsfOrder_KeyDown reads columns 3 and 5 even though they
            ' are hidden.
            .Cols(0).Width = 40
            .Cols(1).Visible = False
            .Cols(2).Width = 75
            .Cols(3).Visible = False
            .Cols(4).Width = 100
            .Cols(5).Visible = False
            .Cols(6).Width = 75
            .Cols(7).Width = 250
            .Cols(8).Visible = False
            .Cols(9).Width = 75
            .Cols(10).Width = 75
            .Cols(11).Width = 75
            .Cols(12).Width = 75
            .Cols(13).Width = 200
            .Cols(14).Width = 75
            .Refresh()
            For i = 15 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            ' Row 0 is left alone, and rows from 1 get their serial number in column 0, replacing
            ' the 0 that the query gives as SNo.
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
            .Focus()
        End With
    End Sub
End Class
