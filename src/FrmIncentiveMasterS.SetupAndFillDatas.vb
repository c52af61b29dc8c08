' Sets up the incentive master screen and fills its grid. On load it fills the branch and metal
' pick lists, presets options for certain company codes, loads the incentive type choices and
' checks the head office connection. Adding an entry clears the inputs and calls FillDatas, which
' builds a SELECT INTO over the incentive master, filtered by the checked stock group, product
' group, product, sub-product, branch and size items. The result lands in a work table whose name
' ends in the node id and is cleared before each rebuild. That table is then read back with a
' total row and bound to the Msf grid.
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb
Imports System.Drawing.Text
Imports System.Text.RegularExpressions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmIncentiveMasterS
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0
    Dim cmd1 As New SqlClient.SqlCommandBuilder
    Dim ada1 As New SqlClient.SqlDataAdapter
    Dim rsd As New DataTable
    ''' <summary>
    ''' SQL fragments set in Load only for the listed company codes. They drop product codes found
    ''' among active LinkProduct rows whose project code is not 4. The P and D variants are the same
    ''' test written against those table aliases; for other companies all three stay empty.
    ''' </summary>
    Dim Productfilter As String = ""
    Dim ProductfilterP As String = ""
    Dim ProductfilterD As String = ""
    Dim StrStr As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmIncentiveMasterS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        SkTimer.Enabled = True
        Dim ToolTip1 As New ToolTip
        ' The "ALL" argument gives the list a leading "ALL" entry. FillDatas relies on that: item
        ' 0 checked means no branch filter.
        LstBranch = conset.FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", conset.MainCon, "ALL")

        If (UCase(Trim(conset.compcode)) = "AEJ12") Or (UCase(Trim(conset.compcode)) = "SRRG0") Or (UCase(Trim(conset.compcode)) = "MMMMM") Or (UCase(Trim(conset.compcode)) = "IIIII") Or (UCase(Trim(conset.compcode)) = "RRRRR") Or (UCase(Trim(conset.compcode)) = "JJJJJ") Or (UCase(Trim(conset.compcode)) = "NNNNN") Or (UCase(Trim(conset.compcode)) = "SRRQ0") Then
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " & conset.MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterP = " and isnull(P.ProCode,0) not in (select ProCode from " & conset.MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " & conset.MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
        End If

        LstMetal = conset.FillListView(LstMetal, 215, "select MetalName Name,MetalCode Code from Metal where isnull(active,'')<>'N' order by Name", conset.MainCon, "ALL")
        ' If the metal query returns nothing, a column and a lone "ALL" item are added so item 0
        ' always exists. The following line then checks it when nothing is checked, so the metal
        ' list never starts with no selection.
        With LstMetal
            If .Items.Count <= 0 Then
                .Columns.Add("", 125, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        If (UCase(Trim(conset.compcode)) = "SRRH0") Or (UCase(Trim(conset.compcode)) = "SRRA4") Or (UCase(Trim(conset.compcode)) = "SRRE8") Or (UCase(Trim(conset.compcode)) = "SRRI0") Or (UCase(Trim(conset.compcode)) = "SRRC8") Or (UCase(Trim(conset.compcode)) = "SRR83") Then
            ChkMaxPcs.Checked = True
            ChkStock.Checked = True
            ChkOrder.Checked = True
            ChkNewFormat.Checked = True
        End If

        ' The list is cleared first so reopening the form does not add the four types twice.
        With CboType.Items
            .Clear()
            .Add("AMOUNT")
            .Add("CT")
            .Add("GM")
            .Add("PCS")
        End With
        HoConChk()
        ' The message appears only when HoConChk leaves HoCon False. Since this is the last step,
        ' Exit Sub only ends the handler and the form stays open.
        If HoCon = False Then MsgBox("Head Office Not Set") : Exit Sub
    End Sub

    Private Sub LstAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.Click
        ' The list's Add item follows the same path as the Add button, so both start entry mode
        ' the same way.
        CmdAdd_Click(CmdAdd, e)
    End Sub


    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        MsfReport.Visible = False
        ' Mode 1 is the add mode. cls runs before the refill so the quantity and weight boxes
        ' start blank.
        EntMode = 1 '---Entry Add Mode
        cls()
        FillDatas(True)
        LstBranch.Focus()
    End Sub

    ''' <summary>
    ''' Filters False skips every list filter and loads all incentive rows that are not flagged as
    ''' deleted. Each filter that is applied joins with AND, so the rows must match every checked
    ''' list. A list with item 0 ("ALL") checked adds no condition.
    ''' </summary>
    Private Overloads Sub FillDatas(ByVal Filters As Boolean)
        With Msf

            ' The named cell styles are added to the grid on each call. Only the cyan one is
            ' applied below, to the total row.
            Dim StylSmall As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("SmallFont")
            StylSmall.Font = Label4.Font
            StylSmall.ForeColor = Label4.ForeColor
            Dim styl As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("bigFont")
            styl.Font = Label1.Font
            styl.ForeColor = Label1.ForeColor
            Dim stylL As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("CLeft")
            stylL.TextAlign = TextAlignEnum.LeftCenter
            Dim stylC As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("CCenter")
            stylC.TextAlign = TextAlignEnum.CenterCenter
            Dim stylR As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("CRight")
            stylR.TextAlign = TextAlignEnum.RightCenter
            Dim stylYellow As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Yellow")
            stylYellow.BackColor = Color.Yellow
            Dim stylCyan As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Cyan")
            stylCyan.BackColor = Color.Cyan
            Dim styWhite As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("White")
            styWhite.BackColor = Color.White
            Dim stylBlue As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Blue")
            stylBlue.BackColor = Color.MediumPurple
            Dim stylGreen As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Green")
            stylGreen.BackColor = Color.LawnGreen
            Dim stylRose As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Rose")
            stylRose.BackColor = Color.Red
            stylRose.ForeColor = Color.White
            Dim stylGray As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Gray")
            stylGray.BackColor = Color.LightGray
            Dim stylOrange As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Orange")
            stylOrange.BackColor = Color.Red

            ' With no product groups loaded there is nothing to filter by, so the grid is left
            ' unchanged.
            If LstProductGroup.Items.Count < 1 Then Exit Sub

            Dim ConR As New SqlClient.SqlConnection
            ConR.ConnectionString = conset.RepTranStr
            Dim FillSql As String = ""
            ' The node's work table is cleared first because the statement built below creates it
            ' with SELECT INTO, which needs the table to be absent.
            conset.SKCLEAR("SKReOrdDat" & Trim(conset.Node_ID), conset.RepTranCon)

            FillSql = "Select 0 SNo,"
            ' In product-based mode the group and name are looked up from D.ProCode. Otherwise
            ' they go through D.SubCode to SubProduct and then Product, and the later filters
            ' switch between ProCode and SubCode the same way.
            If chkProductBaseIncentive.Checked = True Then
                FillSql += "(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=D.ProCode)) ProductGroup,"
                FillSql += "(Select Top 1 ProName from Product where ProCode=D.ProCode) SubProductName,"
            Else
                FillSql += "(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=D.SubCode))) ProductGroup,"
                FillSql += "(Select Top 1 SubProName from SubProduct where SubCode=D.SubCode) SubProductName,"
            End If
            ' The Null placeholders give the work table the full column layout that the read-back
            ' query and the grid indices expect.
            FillSql += "Null SizeName,Null Ranges,Null RangeValue,Null MinPcs,Null MaxPcs,Null FromWeight,Null ToWeight,"
            FillSql += "(select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,Null Designer,Branch,Rno,RefNo,SubCode,Null SizeCode,Null CRDRCode,'' Sele,Amount,IncType "
            FillSql += " into " & conset.RepTranDB & ".Dbo.SKReOrdDat" & Trim(conset.Node_ID)
            FillSql += " from IncentiveMaster D where ISNULL(de,'')<>'Y' "

            Dim StockGroup As String = ""

            Dim ST As String = ""

            If Filters = True Then

                Dim i As Integer
                Dim tm As String
                Dim Size As String

                i = 0

                ' Each checked item's code is the text after the backtick, taken with Val. For
                ' "Rings`12", InStr finds the backtick at 6, Mid starts at 7 and yields "12",
                ' giving 12. With no backtick, Mid returns the whole text and Val of "Rings" is 0.
                If LstStockGroup.Items.Item(0).Checked = True Then
                Else
                    For i = 1 To LstStockGroup.Items.Count - 1
                        If LstStockGroup.Items.Item(i).Checked = True Then
                            If Trim(StockGroup) <> "" Then StockGroup += ","
                            StockGroup &= Val(Trim(Mid(LstStockGroup.Items.Item(i).Text, InStr(Trim(LstStockGroup.Items.Item(i).Text), "`") + 1)))
                        End If
                    Next
                    ' When "ALL" is unchecked and no stock group is checked, the fill stops with a
                    ' prompt, before the work table is created.
                    If Trim(StockGroup) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                    If chkProductBaseIncentive.Checked = True Then
                        If Trim(StockGroup) <> "" Then ST += " and D.ProCode in(Select Procode From " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in (Select ProductGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & StockGroup & ")) and isnull(active,'')<>'N') "
                    Else
                        If Trim(StockGroup) <> "" Then ST += " and D.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode From " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in (Select ProductGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & StockGroup & ")) and isnull(active,'')<>'N')) "
                    End If
                    FillSql += ST
                End If

                If LstProductGroup.Items.Item(0).Checked = True Then
                Else
                    ' When nothing at all is checked, no product group condition is added, so an
                    ' empty product group list acts like "ALL".
                    If LstProductGroup.CheckedItems.Count <= 0 Then
                    Else
                        tm = ""
                        For i = 1 To LstProductGroup.Items.Count - 1
                            If LstProductGroup.Items.Item(i).Checked = True Then
                                If Trim(tm) <> "" Then tm += ","
                                tm &= Val(Trim(Mid(LstProductGroup.Items.Item(i).Text, InStr(Trim(LstProductGroup.Items.Item(i).Text), "`") + 1)))
                            End If
                        Next
                        If Trim(tm) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                        If chkProductBaseIncentive.Checked = True Then
                            FillSql += " and ProCode in(Select ProCode from Product where ProductGroupCode in(" & Trim(tm) & ") and isnull(Active,'')<>'N')  "
                        Else
                            FillSql += " and SubCode in(Select SubCode from SubProduct where ProCode in(Select ProCode from Product where ProductGroupCode in(" & Trim(tm) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N') "
                        End If
                    End If
                End If

                ' The product list has no empty-selection pass-through: with "ALL" unchecked and
                ' nothing else checked, the fill stops with a prompt.
                If LstProduct.Items.Item(0).Checked = True Then
                Else
                    tm = ""
                    For i = 1 To LstProduct.Items.Count - 1
                        If LstProduct.Items.Item(i).Checked = True Then
                            If Trim(tm) <> "" Then tm += ","
                            tm &= Val(Trim(Mid(LstProduct.Items.Item(i).Text, InStr(Trim(LstProduct.Items.Item(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(tm) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                    If chkProductBaseIncentive.Checked = True Then
                        FillSql += " and ProCode in(" & Trim(tm) & ") "
                    Else
                        FillSql += " and SubCode in(Select SubCode from SubProduct where ProCode in(" & Trim(tm) & ") and isnull(active,'')<>'N') "
                    End If
                End If


                tm = ""
                ' Sub-products are ignored in product-based mode because those rows are keyed by
                ' ProCode, not SubCode.
                If chkProductBaseIncentive.Checked = True Then
                Else

                    If LstSubProduct.CheckedItems.Count <= 0 Then
                    Else
                        If LstSubProduct.Items.Item(0).Checked = True Then
                        Else
                            tm = ""
                            For i = 1 To LstSubProduct.Items.Count - 1
                                If LstSubProduct.Items.Item(i).Checked = True Then
                                    If Trim(tm) <> "" Then tm += ","
                                    tm &= Val(Trim(Mid(LstSubProduct.Items.Item(i).Text, InStr(Trim(LstSubProduct.Items.Item(i).Text), "`") + 1)))
                                End If
                            Next
                            If Trim(tm) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                            FillSql += " and SubCode in(" & Trim(tm) & ") "
                        End If
                    End If
                End If


                tm = ""
                If LstBranch.Items.Item(0).Checked = True Then
                Else
                    If LstBranch.CheckedItems.Count <= 0 Then
                    Else
                        tm = ""
                        For i = 1 To LstBranch.Items.Count - 1
                            If LstBranch.Items.Item(i).Checked = True Then
                                If Trim(tm) <> "" Then tm += ","
                                tm &= Val(Trim(Mid(LstBranch.Items.Item(i).Text, InStr(Trim(LstBranch.Items.Item(i).Text), "`") + 1)))
                            End If
                        Next
                        If Trim(tm) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                        ' Branch is wrapped in isnull so a row with no branch matches code 0.
                        FillSql += " and isnull(D.Branch,0) in(" & Trim(tm) & ") "
                    End If
                End If

                ' Size has no "ALL" test. The loop starts at 1, so item 0 is never added; if only
                ' item 0 is checked, Size stays empty and no size condition is added.
                Size = ""
                If LstSize.CheckedItems.Count <= 0 Then
                Else
                    For i = 1 To LstSize.Items.Count - 1
                        If LstSize.Items.Item(i).Checked = True Then
                            If Trim(Size) <> "" Then Size += ","
                            Size &= Val(Trim(Mid(LstSize.Items.Item(i).Text, InStr(Trim(LstSize.Items.Item(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(Size) <> "" Then Size = " and D.SizeCode in(" & Trim(Size) & ") "
                    FillSql += Size
                End If
            End If


            FillSql += " order by BranchName,ProductGroup,SubProductName,FromWeight "

            ' SKCREATE runs the SELECT INTO on the main connection. If it fails, the fill stops
            ' and the grid keeps its previous contents.
            If conset.SKCREATE(FillSql, conset.MainCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.OkOnly, "J.Doe") : Exit Sub

            FillSql = "Select Sno,ProductGroup,SubProductName,SizeName,Ranges,RangeValue,IncType,Amount,FromWeight,ToWeight,BranchName,Designer,Branch,Rno,RefNo,SubCode,SizeCode,CRDRCode,Sele from SKReOrdDat" & Trim(conset.Node_ID)
            FillSql += " Union all "
            ' The total row takes Sno 999 so the Sno-first ordering puts it after every data row,
            ' which all have Sno 0. FromWeight and ToWeight here hold pieces times range value. In
            ' the table built above those columns are Null placeholders, so both sums come out as
            ' 0.
            FillSql += " select 999 Sno,Null ProductGroup,'TOTAL' SubProductName,Null SizeName,Null Ranges,Null RangeValue,Null IncType,sum(Amount) Amount,sum(isnull(MinPcs,0)*isnull(RangeValue,0)) FromWeight,sum(isnull(MaxPcs,0)*isnull(RangeValue,0)) ToWeight,Null BranchName,Null Designer,Null Branch,Null Rno,Null RefNo,Null SubCode,Null SizeCode,Null CRDRCode,' ' Sele from skreorddat" & Trim(conset.Node_ID)
            FillSql += " order by Sno,BranchName,ProductGroup,SubProductName,FromWeight "
            Dim ada As New SqlClient.SqlDataAdapter(FillSql, ConR)
            Dim ds As New DataSet
            ada.Fill(ds, "SKROLV" & conset.Node_ID)

            ' DataSource is cleared first so the grid drops the old column layout before binding
            ' the new table.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKROLV" & conset.Node_ID)

            ' Widths and visibility are set by position, tied to the column order of the read-back
            ' select. Reordering that select shifts which columns hide.
            .Cols(0).Width = 40
            .Cols(1).Width = 200
            .Cols(2).Width = 250
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Width = 60
            .Cols(7).Width = 60
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Width = 100
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False

            .Refresh()

            Dim K As Integer = 0
            ' Column 0 is overwritten with the row's position from row 1 down, so the total row
            ' shows its row number instead of the Sno value.
            For K = 1 To .Rows.Count - 1
                .Item(K, 0) = K
            Next

            ' The last row is the total row because Sno 999 sorts last; it is selected and
            ' coloured cyan.
            .Row = .Rows.Count - 1

            For K = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, K, stylCyan)
            Next
            .AutoSizeCols()
        End With

    End Sub
    Private Sub cls()
        ' Resets the entry inputs before a new entry is added.
        TxtMaxPcs.Text = ""
        TxtMinPcs.Text = ""
        TxtMaxWt.Text = ""
        TxtMaxWt.Text = ""
    End Sub

    Private Sub TxtMinPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinPcs.Enter
        ' Selecting the whole text on entry means typing replaces the old value instead of adding
        ' to it.
        BackColorSk(sender, 1)
        TxtMinPcs.SelectionStart = 0
        TxtMinPcs.SelectionLength = Len(TxtMinPcs.Text)
    End Sub

End Class
