' Loads undelivered jewel orders into the MsfOrder grid and blanks the cash denomination entry
' boxes. FillOrder builds one SELECT over JewelOrder, with lookups into the main database for
' product, category and customer names. It filters by order number, bill number or customer code,
' fills a DataSet table named after the node ID, binds that table to the grid and hides most
' columns. The Activated handler resets the window size each time the form is activated, and the
' constructor places the form inside MainForm as an MDI child.
Imports System
Imports C1.Win.C1FlexGrid
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of TaxArray and TaxArrayP has six String slots (0 to 5), and Str is a plain String at
    ''' form level; the Str declared inside FillOrder is a separate local.
    ''' </summary>
    Dim TaxArray(5), TaxArrayP(5), Str As String
    Dim CashDenominationStr As String = ""
    Dim TaxArraySPer(5), TaxArraySAmt(5), TaxArraySTax(5) As String
    Dim TaxArrayPPer(5), TaxArrayPAmt(5), TaxArrayPTax(5) As String
    Dim PTaxPer As Double = 0
    ''' <summary>
    ''' Activated fires every time the form regains focus, so any resize or maximise by the user is
    ''' undone to 1250 by 600 on each return to the form.
    ''' </summary>
    Private Sub FrmOrderDelivery_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = Val(1250)
        Me.Height = Val(600)
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Dim PrnSalDisc As Double = 0
    Dim PrnPurDisc As Double = 0
    Dim CashReceivedLimit As Double = 0
    Dim StrEstimate As String = "", StrEstServer As String = "", StrEstTranDB As String = ""
    Dim BillRem As String = ""
    Dim SalesManCodeGrid As String = ""
    Dim PrintHead As String = ""
    Dim StrCompanyPrefix As String = ""
    Dim SubProductWiseWastage As Boolean = False
    Dim IGST As Boolean = False
    Dim CashDenominationAllowYN As Boolean = False
    ''' <summary>
    ''' Setting MdiParent before the form is shown makes it open inside the main window; MainForm is
    ''' shown so that parent window is visible too.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()

    End Sub
    ''' <summary>
    ''' StrOrderNo decides the filter: text starting with "JO" matches OrderNo exactly, other text
    ''' is read as a bill number, and an empty value falls back to the customer code box.
    ''' </summary>
    Private Sub FillOrder(ByVal StrOrderNo As String)
        With MsfOrder
            .Width = 1200
            .Height = 225
            .Left = 3
            .Top = 94
            .Visible = True
            Dim cn As New SqlConnection
            Dim da As SqlDataAdapter
            Dim ds As DataSet
            Dim Str As String
            Dim i As Integer
            Dim UseOrderNoParam As Boolean = False
            cn.ConnectionString = conset.TranStr
            cn.Open()
            Try
            Str = ""
            ' The constant SNo and empty Sele columns exist only to give the grid leading slots
            ' for row numbers and selection. Style 103 formats the dates as dd/mm/yyyy for
            ' display, while DueDate and RDate also come back raw. Each lookup uses top 1, so a
            ' missing code yields NULL and several matches yield just one row.
            Str = "Select 0 SNo,'' Sele,convert(varchar," & _
                  "RDate,103) OrderDate,OrderNo,RecIssno BillNo,StoneLine," & _
                  "(select top 1 SubSHName from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) " & _
                  "where SubCode=D.SubCode) Product,(select top 1 SubProName " & _
                  "from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) Description," & _
                  "SubCode,Pieces,Weight,LessWeight DustWt,NetWeight," & _
                  "Remarks Work,convert(varchar,DueDate,103) DueDates,DueDate," & _
                  "(select top 1 Category from " & conset.MAINDB & ".Dbo.Product with (nolock) where Procode=" & _
                  "(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode)) Category," & _
                  "Metal,Procode,RefNo,YearControl,Branch,RDate," & _
                  "TagGrsWeight,TagNetWeight,Wastage,Pc,Amount,TCusCode,(Select top 1 Cusname from " & conset.MAINDB & ".Dbo.customer with (nolock) where " & _
                  "CusCode=D.TCusCode) CusName,TagID,isnull(BType,'') BType,Rate From JewelOrder D "
            ' Only rows not flagged with de = 'Y' and whose order number begins with JO are
            ' listed.
            Str = Str & " where isnull(de,'')<>'Y' and isnull(OrderNo,'') Like 'JO%' "
            ' The company code is trimmed and upper-cased before comparing, so " srr83" matches
            ' SRR83. A listed code skips the SRDate condition, and repeated codes in the list
            ' change nothing.
            If UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRR83" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRL0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRG0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "MMMMM" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "IIIII" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "RRRRR" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "JJJJJ" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "NNNNN" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRQ0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRE0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "DDDDD" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "KKKKK" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRV0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRR11" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRAQ" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRAR" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRA0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRD0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRB4" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRB5" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRR0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRA4" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRE8" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRH0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRI0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRC8" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "AEJ12" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRB8" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRC7" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRD4" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRC9" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRB1" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRC4" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRB7" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRB2" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRD8" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRE5" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRE1" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "IIIII" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "RRRRR" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "JJJJJ" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRD9" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRB6" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRP0" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRRA7" Or _
                UCase(Microsoft.VisualBasic.Trim(conset.compcode)) = "SRR86" Then
            Else
                ' For every company code not in the list, an order must also have a non-empty
                ' SRDate to appear.
                Str = Str & " and isnull(SRDate,'')<>'' "
            End If
            ' An empty DeliveryDate keeps orders that are already delivered out of the list.
            Str = Str & " and isnull(DeliveryDate,'')='' "
            If Microsoft.VisualBasic.Trim(StrOrderNo) <> "" Then
                ' The prefix test ignores case, so "jo15" also takes the parameterised OrderNo
                ' path.
                If UCase(Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(StrOrderNo), 1, 2)) = "JO" Then
                    Str = Str & "  and OrderNo=@OrderNo "
                    UseOrderNoParam = True
                Else
                    ' Val reads leading digits only, so "123A" filters RecIssNo = 123 and "A12"
                    ' filters RecIssNo = 0.
                    Str = Str & "  and RecIssNo=" & Val(StrOrderNo) & " "
                End If
            Else
                ' A customer code of 0 or blank adds no filter, so every pending JO order is
                ' listed.
                If Val(TxtCusCode.Text) <> 0 Then
                    Str = Str & "  and TCusCode=" & Val(TxtCusCode.Text) & " "
                End If
            End If
            Str = Str & " order by RDate,RecIssNo"
            da = New SqlDataAdapter(Str, cn)
            If UseOrderNoParam Then
                da.SelectCommand.Parameters.AddWithValue("@OrderNo", Microsoft.VisualBasic.Trim(StrOrderNo))
            End If
            ds = New DataSet
            da.Fill(ds, "SKOrdProduct" & conset.Node_ID)
            ' Clearing DataSource first drops the old binding so the grid rebuilds its columns
            ' from the new table.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKOrdProduct" & conset.Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 40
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
            .Cols(15).Width = 75
            .Cols(16).Width = 75
            .Cols(17).Width = 75
            .Cols(18).Width = 75
            .Cols(19).Width = 75

            .Refresh()
            ' Every column from 15 onward is hidden, and only column 30 is shown again. The widths
            ' set above for 15 to 19 therefore apply only once those columns are made visible.
            For i = 15 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            .Cols(30).Visible = True
            ' Row 0 is the header, so data rows are numbered from 1 into column 0, e.g. three
            ' orders get 1, 2 and 3.
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next i
            ' A count of 1 or less means only the header row exists, so the grid is hidden rather
            ' than left empty.
            If .Rows.Count <= 1 Then
                .Visible = False
                MsgBox("No Record Found")
            Else
                .Focus()
            End If
            Finally
                ' The connection is disposed whether or not the fill or the binding throws; an
                ' exception still propagates to the caller.
                cn.Dispose()
            End Try

        End With
    End Sub
    ''' <summary>
    ''' Blanks every quantity and total box of the cash denomination panel, including the overall
    ''' totals, so Val on any of them afterwards gives 0.
    ''' </summary>
    Private Sub ClsCashDenomination()
        TxtQty.Text = ""
        TxtQty1.Text = ""
        TxtQty10.Text = ""
        TxtQty100.Text = ""
        TxtQty1000.Text = ""
        TxtQty2000.Text = ""
        TxtQty200.Text = ""
        TxtQty2.Text = ""
        TxtQty20.Text = ""
        TxtQty5.Text = ""
        TxtQty50.Text = ""
        TxtQty500.Text = ""
        TxtQtyCoin.Text = ""
        TxtTot1.Text = ""
        TxtTot10.Text = ""
        TxtTot100.Text = ""
        TxtTot1000.Text = ""
        TxtTot2000.Text = ""
        TxtTot200.Text = ""
        TxtTot2.Text = ""
        TxtTot20.Text = ""
        TxtTot5.Text = ""
        TxtTot50.Text = ""
        TxtTot500.Text = ""
        TxtTotal.Text = ""
        TxtTotalAmt.Text = ""
        TxtTotCoins.Text = ""
        TxtTotQty.Text = ""
    End Sub
    Dim RollNo As Integer = 0, PRollNo As Integer = 0
    Dim r As Integer = 0
    ''' <summary>
    ''' The command builder and adapter are created with the form and are given no connection or
    ''' command here.
    ''' </summary>
    Dim cmd1 As New SqlCommandBuilder
    Dim ada1 As New SqlDataAdapter
    Dim rsc As New DataTable

End Class
