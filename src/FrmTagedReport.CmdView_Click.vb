' Builds a stock snapshot of tags for the current node and then shows it. CmdView_Click builds one
' WHERE filter from the checked lists and the single-value controls. The parameter names and
' values for that filter go into one shared list. The node's SKTAGPLUSS table is cleared and
' refilled by a SELECT INTO. Only if that succeeds are EntMode set and FillRangeWiseStock or
' ViewsSRRA4 called, and FillRangeWiseStock reads that refilled table.
Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    ' The entry mode the screen sets before it reads its rows (1 = view), as the sibling screens keep it.
    Dim EntMode As Integer

    ''' <summary>
    ''' The tag stock as on the To date: every tag received by then (and from the From date on)
    ''' and not yet issued, of the checked branches, products (the most specific level not on
    ''' ALL decides, as the stock minus screen does it), styles and counters, and the lot, size,
    ''' tag type, party, order, HUID and tag-number choices, into the node's SKTAGPLUSS table.
    ''' The range-wise view or the tag listing (ViewsSRRA4) is then shown from it.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Values is passed to every CheckedIn call and receives the fixed name, value pairs below,
        ' then goes whole to SKRun.
        Dim Values As New List(Of Object)
        Dim Filt As String = CheckedIn(Values, "Branch", CboBranch, " and isnull(T.Branch,0) in(", ") ")
        Dim M As String = MAINDB & ".Dbo."
        Dim Level As String = CheckedIn(Values, "Sub", LstSubProName, " and isnull(T.SubCode,0) in(", ") ")
        ' Each fallback runs only while Level is still empty, so the narrowest level that gives a
        ' filter wins, from sub-product up to metal. Its nested subqueries map the broader code
        ' down to SubCode.
        If Level = "" Then Level = CheckedIn(Values, "Pro", LstProName, " and isnull(T.SubCode,0) in(select SubCode from " & M & "SubProduct where Procode in(", ")) ")
        If Level = "" Then Level = CheckedIn(Values, "PGroup", LstProductGroup, " and isnull(T.SubCode,0) in(select SubCode from " & M & "SubProduct where Procode in(select Procode from " & M & "Product where ProductGroupCode in(", "))) ")
        If Level = "" Then Level = CheckedIn(Values, "SGroup", LstStockGroup, " and isnull(T.SubCode,0) in(select SubCode from " & M & "SubProduct where Procode in(select Procode from " & M & "Product where ProductGroupCode in(select Productgroupcode from " & M & "ProductGroup where StockGroupCode in(", ")))) ")
        If Level = "" Then Level = CheckedIn(Values, "Metal", LstMetal, " and isnull(T.SubCode,0) in(select SubCode from " & M & "SubProduct where Procode in(select Procode from " & M & "Product where ProductGroupCode in(select Productgroupcode from " & M & "ProductGroup where StockGroupCode in(select StockGroupCode from " & M & "StockGroup where StockTypeCode in(select StockTypeCode from " & M & "StockType where Metal_Code in(select Metal_Code from " & M & "Metal where MetalCode in(", "))))))) ", True)
        ' Productfilter is appended as SQL text as it stands.
        Filt = Filt & Level & Productfilter
        Filt = Filt & CheckedIn(Values, "Style", LstStyle, " and isnull(T.StyleNo,0) in(", ") ")
        Filt = Filt & CheckedIn(Values, "Counter", LstPCounter, " and isnull(T.Counter,0) in(", ") ")
        ' All fixed parameters are added even when their filter is skipped below. The dates drop
        ' their time part.
        Values.AddRange({"@Lot", Val(CboLot.Text), "@Size", Val(SKPickCode(CboSize.Text)), "@TagType", Val(SKPickCode(CboTagType.Text)), "@Maker", Val(SKPickCode(CmbParty.Text)),
                         "@OrderNo", Trim(CboOrderNo.Text), "@Node", Trim(TxtNode_Id.Text), "@FrTag", Val(TxtFrTagNo.Text), "@ToTag", Val(TxtToTagNo.Text),
                         "@FrDate", DtpFrDate.Value.Date, "@ToDate", DtpToDate.Value.Date, "@AgeDate", DtpAgeAnalize.Value.Date})
        ' Val gives 0 for empty or non-numeric text, so a lot of 0 means no lot filter.
        If Val(CboLot.Text) <> 0 Then Filt = Filt & " and isnull(T.LotNo,0)=@Lot"
        ' Codes picked from the combos filter only when above zero.
        If Val(SKPickCode(CboSize.Text)) > 0 Then Filt = Filt & " and isnull(T.SizeCode,0)=@Size"
        If Val(SKPickCode(CboTagType.Text)) > 0 Then Filt = Filt & " and isnull(T.TagType,0)=@TagType"
        If Val(SKPickCode(CmbParty.Text)) > 0 Then Filt = Filt & " and isnull(T.Maker,0)=@Maker"
        ' A single dot asks for any tag that has an order or repair number. Other text must match
        ' that number exactly.
        If Trim(CboOrderNo.Text) = "." Then
            Filt = Filt & " and isnull(T.OrderRepairNo,'')<>'' "
        ElseIf Trim(CboOrderNo.Text) <> "" Then
            Filt = Filt & " and isnull(T.OrderRepairNo,'')=@OrderNo "
        End If
        ' A HUID is counted only when DealerTagID is set and differs from TagID. The without-HUID
        ' choice is its exact complement, and if neither radio is checked there is no filter.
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
        If Trim(TxtNode_Id.Text) <> "" Then Filt = Filt & " and isnull(T.Node_Id,'')=@Node "
        ' Both numbers give a range, and the From number alone gives one tag. A To number alone is
        ' ignored here.
        If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
            Filt = Filt & " and isnull(T.TagNo,0) between @FrTag and @ToTag"
        ElseIf Val(TxtFrTagNo.Text) > 0 Then
            Filt = Filt & " and isnull(T.TagNo,0)=@FrTag"
        End If

        ' StkAge and PluAge count days up to @ToDate, and AgeDays counts up to the age-analysis
        ' date. For example, an RDate ten days before @ToDate gives a PluAge of 10.
        Dim Str As String = "select OrderRepairNo,StockDate,RDate PlusDate,DATEDIFF(d,StockDate,@ToDate) StkAge,DATEDIFF(d,RDate,@ToDate) PluAge,RDate,TagId,isnull(DealerTagId,'') DealerTagId,"
        Str = Str & "PWastage,PWasPer PWas,PMaking,PMcgm PMC,PHMfix PHallmark,PHM,CostCode PC,PPurity,PRate,PRG Prg,PurRate,DATEDIFF(d,RDate,@AgeDate) AgeDays,"
        Str = Str & "SizeCode,StyleNo StyleCode,Branch,SubCode,Maker,PictPath,Pieces,GrsWeight,NetWeight,DiamondPcs,DiaWtCt,StnWt,StoneAmt,WasPer,WasGm,MCGm McGm,MCFix McFix,RateID,de"
        ' SELECT INTO creates the node's table, so it cannot already exist when this runs. SKCLEAR
        ' is called just before with the same name.
        Str = Str & " into " & RepTranDB & ".Dbo.SKTAGPLUSS" & Trim(Node_ID) & " from Taged T with (nolock) where isnull(T.de,'')<>'Y'"
        ' In stock means received within the dates and either not issued or issued after the To
        ' date.
        Str = Str & " and T.RDate between @FrDate and @ToDate and (T.IDate is null or T.IDate>@ToDate) "
        Str = Str & Filt
        SKCLEAR("SKTAGPLUSS" & Trim(Node_ID), RepTranCon)
        ' On failure nothing is shown and EntMode keeps its earlier value.
        If SKRun(Str, TranCon, Values.ToArray()) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "J.Doe")
            Exit Sub
        End If
        EntMode = 1
        ' An empty string means no extra customer filter in FillRangeWiseStock.
        If ChkRange.Checked = True Then
            FillRangeWiseStock("")
        Else
            ViewsSRRA4("")
        End If
    End Sub
End Class
