Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    ' The entry mode the screen sets before it reads its rows (1 = view), as the sibling screens keep it.
    Dim EntMode As Integer

    ''' <summary>
    ''' The codes checked in a picker ("Name`Code" items, item 0 = ALL), comma separated and
    ''' quoted when Quote is set; "" when ALL or nothing is checked.
    ''' </summary>
    Private Function CheckedCodes(ByVal Lst As ListView, ByVal Quote As Boolean) As String
        Dim Codes As String = ""
        For I As Integer = 0 To Lst.Items.Count - 1
            If Lst.Items(I).Checked = True Then
                If Trim(Mid(Trim(Lst.Items(I).Text), 1, 10)) = "ALL" Then Return ""
                If InStr(Lst.Items(I).Text, "`") > 0 Then
                    Dim Code As String = Trim(Mid(Lst.Items(I).Text, InStr(Lst.Items(I).Text, "`") + 1))
                    If Trim(Codes) <> "" Then Codes = Codes & ","
                    Codes = Codes & IIf(Quote, "'" & Replace(Code, "'", "''") & "'", Val(Code))
                End If
            End If
        Next
        Return Codes
    End Function

    ''' <summary>
    ''' The tag stock as on the To date: every tag received by then (and from the From date on)
    ''' and not yet issued, of the checked branches, products (the most specific level not on
    ''' ALL decides, as the stock minus screen does it), styles and counters, and the lot, size,
    ''' tag type, party, order, HUID and tag-number choices, into the node's SKTAGPLUSS table.
    ''' The range-wise view or the tag listing (ViewsSRRA4) is then shown from it.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim ToDate As String = Format(DtpToDate.Value, "dd/MMM/yyyy")
        Dim Filt As String = ""
        Dim Codes As String = CheckedCodes(CboBranch, False)
        If Codes <> "" Then Filt = Filt & " and isnull(T.Branch,0) in(" & Codes & ") "
        Dim M As String = MAINDB & ".Dbo."
        If CheckedCodes(LstSubProName, False) <> "" Then
            Filt = Filt & " and isnull(T.SubCode,0) in(" & CheckedCodes(LstSubProName, False) & ") "
        ElseIf CheckedCodes(LstProName, False) <> "" Then
            Filt = Filt & " and isnull(T.SubCode,0) in(select SubCode from " & M & "SubProduct where Procode in(" & CheckedCodes(LstProName, False) & ")) "
        ElseIf CheckedCodes(LstProductGroup, False) <> "" Then
            Filt = Filt & " and isnull(T.SubCode,0) in(select SubCode from " & M & "SubProduct where Procode in(select Procode from " & M & "Product where ProductGroupCode in(" & CheckedCodes(LstProductGroup, False) & "))) "
        ElseIf CheckedCodes(LstStockGroup, False) <> "" Then
            Filt = Filt & " and isnull(T.SubCode,0) in(select SubCode from " & M & "SubProduct where Procode in(select Procode from " & M & "Product where ProductGroupCode in(select Productgroupcode from " & M & "ProductGroup where StockGroupCode in(" & CheckedCodes(LstStockGroup, False) & ")))) "
        ElseIf CheckedCodes(LstMetal, True) <> "" Then
            Filt = Filt & " and isnull(T.SubCode,0) in(select SubCode from " & M & "SubProduct where Procode in(select Procode from " & M & "Product where ProductGroupCode in(select Productgroupcode from " & M & "ProductGroup where StockGroupCode in(select StockGroupCode from " & M & "StockGroup where StockTypeCode in(select StockTypeCode from " & M & "StockType where Metal_Code in(select Metal_Code from " & M & "Metal where MetalCode in(" & CheckedCodes(LstMetal, True) & "))))))) "
        End If
        Filt = Filt & Productfilter
        If CheckedCodes(LstStyle, False) <> "" Then Filt = Filt & " and isnull(T.StyleNo,0) in(" & CheckedCodes(LstStyle, False) & ") "
        If CheckedCodes(LstPCounter, False) <> "" Then Filt = Filt & " and isnull(T.Counter,0) in(" & CheckedCodes(LstPCounter, False) & ") "
        If Val(CboLot.Text) <> 0 Then Filt = Filt & " and isnull(T.LotNo,0)=" & Val(CboLot.Text)
        If Val(SKPickCode(CboSize.Text)) > 0 Then Filt = Filt & " and isnull(T.SizeCode,0)=" & Val(SKPickCode(CboSize.Text))
        If Val(SKPickCode(CboTagType.Text)) > 0 Then Filt = Filt & " and isnull(T.TagType,0)=" & Val(SKPickCode(CboTagType.Text))
        If Val(SKPickCode(CmbParty.Text)) > 0 Then Filt = Filt & " and isnull(T.Maker,0)=" & Val(SKPickCode(CmbParty.Text))
        If Trim(CboOrderNo.Text) = "." Then
            Filt = Filt & " and isnull(T.OrderRepairNo,'')<>'' "
        ElseIf Trim(CboOrderNo.Text) <> "" Then
            Filt = Filt & " and isnull(T.OrderRepairNo,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
        End If
        If RadioHUID.Checked = True Then
            Filt = Filt & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
        ElseIf RadioWOHUID.Checked = True Then
            Filt = Filt & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
        End If
        If RadioTaged.Checked = True Then
            Filt = Filt & " and T.SubCode in(select SubCode from " & M & "SubProduct with (nolock) where isnull(Taged,'')='Y') "
        ElseIf RadioNonTaged.Checked = True Then
            Filt = Filt & " and T.SubCode in(select SubCode from " & M & "SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
        End If
        If Trim(TxtNode_Id.Text) <> "" Then Filt = Filt & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
        If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
            Filt = Filt & " and isnull(T.TagNo,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
        ElseIf Val(TxtFrTagNo.Text) > 0 Then
            Filt = Filt & " and isnull(T.TagNo,0)=" & Val(TxtFrTagNo.Text)
        End If

        Dim Str As String = "select OrderRepairNo,StockDate,RDate PlusDate,DATEDIFF(d,StockDate,'" & ToDate & "') StkAge,DATEDIFF(d,RDate,'" & ToDate & "') PluAge,RDate,TagId,isnull(DealerTagId,'') DealerTagId,"
        Str = Str & "PWastage,PWasPer PWas,PMaking,PMcgm PMC,PHMfix PHallmark,PHM,CostCode PC,PPurity,PRate,PRG Prg,PurRate,DATEDIFF(d,RDate,'" & Format(DtpAgeAnalize.Value, "dd/MMM/yyyy") & "') AgeDays,"
        Str = Str & "SizeCode,StyleNo StyleCode,Branch,SubCode,Maker,PictPath,Pieces,GrsWeight,NetWeight,DiamondPcs,DiaWtCt,StnWt,StoneAmt,WasPer,WasGm,MCGm McGm,MCFix McFix,RateID,de"
        Str = Str & " into " & RepTranDB & ".Dbo.SKTAGPLUSS" & Trim(Node_ID) & " from Taged T with (nolock) where isnull(T.de,'')<>'Y'"
        Str = Str & " and T.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & ToDate & "' and (T.IDate is null or T.IDate>'" & ToDate & "') "
        Str = Str & Filt
        SKCLEAR("SKTAGPLUSS" & Trim(Node_ID), RepTranCon)
        If SKCREATE(Str, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "J.Doe")
            Exit Sub
        End If
        EntMode = 1
        If ChkRange.Checked = True Then
            FillRangeWiseStock("")
        Else
            ViewsSRRA4("")
        End If
    End Sub
End Class
