Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' The code after the backtick of a picker item ("GOLD`G" gives "G"), or "" for a blank or ALL
    ''' choice, as the stock screens read their branch and metal pickers.
    ''' </summary>
    Public Function SKPickCode(ByVal Text As String) As String
        If Trim(Text) = "" OrElse UCase(Trim(Text)) = "ALL" OrElse InStr(Text, "`") = 0 Then Return ""
        Return Trim(Mid(Text, InStr(Text, "`") + 1))
    End Function

    ''' <summary>
    ''' The name of a stock level (METAL, STOCKTYPE, STOCKGROUP, PRODUCTGROUP, PRODUCT, SUBPRODUCT,
    ''' SECTION, BRANCH) of a Taged row T, looked up in MAINDB along SubProduct, Product,
    ''' ProductGroup, StockGroup, StockType and Metal.
    ''' </summary>
    Private Function SKStockLevelName(ByVal Level As String) As String
        Dim M As String = MAINDB & ".Dbo."
        Dim sp As String = "(select top 1 Procode from " & M & "SubProduct where SubCode=T.SubCode)"
        Dim pg As String = "(select top 1 ProductGroupCode from " & M & "Product where Procode=" & sp & ")"
        Dim sg As String = "(select top 1 StockGroupCode from " & M & "ProductGroup where ProductGroupCode=" & pg & ")"
        Dim st As String = "(select top 1 StockTypeCode from " & M & "StockGroup where StockGroupCode=" & sg & ")"
        Dim mt As String = "(select top 1 Metal_Code from " & M & "StockType where StockTypeCode=" & st & ")"
        Select Case UCase(Level)
            Case "METAL" : Return "(select top 1 MetalName from " & M & "Metal where Metal_Code=" & mt & ")"
            Case "STOCKTYPE" : Return "(select top 1 StockType from " & M & "StockType where StockTypeCode=" & st & ")"
            Case "STOCKGROUP" : Return "(select top 1 StockGroup from " & M & "StockGroup where StockGroupCode=" & sg & ")"
            Case "PRODUCTGROUP" : Return "(select top 1 ProductGroup from " & M & "ProductGroup where ProductGroupCode=" & pg & ")"
            Case "PRODUCT" : Return "(select top 1 ProName from " & M & "Product where Procode=" & sp & ")"
            Case "SECTION" : Return "(select top 1 SectionName from " & M & "SectionMaster where Sectioncode=(select top 1 SectionCode from " & M & "SectionDetail where StockGroupCode=" & sg & "))"
            Case "BRANCH" : Return "(select top 1 Branch from " & M & "Branch where BranchCode=T.Branch)"
            Case "METALCODE" : Return mt
            Case Else : Return "(select top 1 SubProName from " & M & "SubProduct where SubCode=T.SubCode)"
        End Select
    End Function

    ''' <summary>
    ''' The tag stock of the stock summary screens into their grid: for each GroupLevel (a heading
    ''' such as the metal or the section) and NameLevel (the row, such as the product group), the
    ''' pieces, weight (WeightColumn: GrsWeight or NetWeight) and value (RateID x pieces) of the
    ''' opening stock (received before FrDate and not issued before it), the receipts (RDate in the
    ''' period), the issues (IDate in the period) and the closing stock (received by ToDate and not
    ''' issued by it). Columns 1..14 are Group, Name and the twelve figures, then Rno and Sno: the
    ''' first row of a group has Sno 1, a group total Sno 2, the grand total Rno 0 and Sno 0, as the
    ''' screens' 80-column print reads them. Branches is "" (all) or a list of branch codes, Metal
    ''' "" (all) or a MetalCode, Section "" (all) or a section name. With NilStock the rows with
    ''' nothing in any column stay.
    ''' </summary>
    Public Sub SKStockSummaryGrid(ByVal Grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal GroupLevel As String, ByVal NameLevel As String,
                                  ByVal Branches As String, ByVal Metal As String, ByVal Section As String,
                                  ByVal FrDate As Date, ByVal ToDate As Date, ByVal WeightColumn As String, ByVal NilStock As Boolean)
        Dim Wt As String = IIf(UCase(Trim(WeightColumn)) = "NETWEIGHT", "NetWeight", "GrsWeight")
        Dim Figs() As String = {"Pcs", "Wt", "Amt"}
        Dim Periods() As String = {"Op", "R", "I", "Bal"}
        Dim Conds() As String = {"D.RDate<@FrDate and (D.IDate is null or D.IDate>=@FrDate)", "D.RDate between @FrDate and @ToDate",
                                 "D.IDate between @FrDate and @ToDate", "D.RDate<=@ToDate and (D.IDate is null or D.IDate>@ToDate)"}
        Dim Str As String = "select GroupName,Name"
        For P As Integer = 0 To 3
            Str = Str & ",sum(case when " & Conds(P) & " then D.Pieces else 0 end) " & Periods(P) & "Pcs"
            Str = Str & ",sum(case when " & Conds(P) & " then D.Wt else 0 end) " & Periods(P) & "Wt"
            Str = Str & ",sum(case when " & Conds(P) & " then D.Amt else 0 end) " & Periods(P) & "Amt"
        Next
        Str = Str & " from (select isnull(T.Pieces,0) Pieces,isnull(T." & Wt & ",0) Wt,isnull(T.RateID,0)*isnull(T.Pieces,0) Amt,T.RDate,T.IDate,"
        Str = Str & "isnull(" & SKStockLevelName(GroupLevel) & ",'') GroupName,isnull(" & SKStockLevelName(NameLevel) & ",'') Name"
        Str = Str & " from Taged T with (nolock) where isnull(T.de,'')<>'Y' and T.RDate<=@ToDate"
        Dim Values As New List(Of Object)
        If Trim(Branches) <> "" Then Str = Str & " and isnull(T.Branch,0) in(" & SKInList(Values, "Branch", Array.ConvertAll(Split(Branches, ","), Function(B) Val(B))) & ")"
        If Trim(Metal) <> "" Then Str = Str & " and " & SKStockLevelName("METALCODE") & "=(select top 1 Metal_Code from " & MAINDB & ".Dbo.Metal where MetalCode=@Metal)"
        If Trim(Section) <> "" Then Str = Str & " and " & SKStockLevelName("SECTION") & "=@Section"
        Str = Str & ") D group by GroupName,Name order by GroupName,Name"
        Dim Cmd As SqlCommand = SKParams(SKCommand(Str, TranCon), Values.ToArray())
        Cmd.Parameters.AddWithValue("@FrDate", FrDate.Date)
        Cmd.Parameters.AddWithValue("@ToDate", ToDate.Date)
        Cmd.Parameters.AddWithValue("@Metal", Trim(Metal))
        Cmd.Parameters.AddWithValue("@Section", Trim(Section))
        Dim Src As New DataTable
        Call New SqlDataAdapter(Cmd).Fill(Src)

        Dim Dt As New DataTable("SKSTKSUM" & Trim(Node_ID))
        Dt.Columns.Add("Group", GetType(String)) : Dt.Columns.Add("Name", GetType(String))
        For P As Integer = 0 To 3
            For F As Integer = 0 To 2
                Dt.Columns.Add(Periods(P) & Figs(F), GetType(Double))
            Next
        Next
        Dt.Columns.Add("Rno", GetType(Integer)) : Dt.Columns.Add("Sno", GetType(Integer))
        Dim GroupTot(11), GrandTot(11) As Double
        Dim PrvGroup As String = Nothing
        For Each Sr As DataRow In Src.Rows
            Dim Nil As Boolean = True
            For F As Integer = 0 To 11
                If Val(Sr(F + 2) & "") <> 0 Then Nil = False
            Next
            If Nil And Not NilStock Then Continue For
            If PrvGroup IsNot Nothing AndAlso PrvGroup <> Sr("GroupName") & "" Then
                SKStockTotalRow(Dt, PrvGroup & " TOTAL", GroupTot, 1, 2)
                ReDim GroupTot(11)
            End If
            Dim Nr As DataRow = Dt.NewRow
            Nr("Group") = Sr("GroupName") & "" : Nr("Name") = Sr("Name") & ""
            For F As Integer = 0 To 11
                Nr(F + 2) = Val(Sr(F + 2) & "")
                GroupTot(F) += Val(Sr(F + 2) & "") : GrandTot(F) += Val(Sr(F + 2) & "")
            Next
            Nr("Rno") = 1 : Nr("Sno") = IIf(PrvGroup Is Nothing OrElse PrvGroup <> Sr("GroupName") & "", 1, 0)
            Dt.Rows.Add(Nr)
            PrvGroup = Sr("GroupName") & ""
        Next
        If PrvGroup IsNot Nothing Then
            SKStockTotalRow(Dt, PrvGroup & " TOTAL", GroupTot, 1, 2)
            SKStockTotalRow(Dt, "GRAND TOTAL", GrandTot, 0, 0)
        End If
        With Grid
            .DataSource = Nothing
            .Rows.Count = 1 : .Rows.Fixed = 1
            .Cols.Count = 1 : .Cols.Fixed = 1
            .DataSource = Dt
            For R As Integer = 1 To .Rows.Count - 1
                .Item(R, 0) = R
            Next
            .Cols(0).Width = 40
            .Cols(2).Width = 200
            .Cols("Rno").Visible = False
            .Cols("Sno").Visible = False
        End With
    End Sub

    Private Sub SKStockTotalRow(ByVal Dt As DataTable, ByVal Caption As String, ByVal Tot() As Double, ByVal Rno As Integer, ByVal Sno As Integer)
        Dim Nr As DataRow = Dt.NewRow
        Nr("Group") = "" : Nr("Name") = Caption
        For F As Integer = 0 To 11
            Nr(F + 2) = Tot(F)
        Next
        Nr("Rno") = Rno : Nr("Sno") = Sno
        Dt.Rows.Add(Nr)
    End Sub
End Module
