' Lists open jewel orders in the MsfOrder grid so the user can pick one. FillOrder builds one SQL
' query from compcode, the order or bill number it is given, or the customer code box. It fills a
' DataSet table named with Node_ID and binds that table to the grid. It then sets column widths,
' hides extra columns and numbers the rows. If nothing comes back, it hides the grid and reports
' that no record was found. The constructor makes the form an MDI child of MainForm.
Imports System.Data.SqlClient

Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Dim TaxArray(5) As String
    Dim PTaxPer As Double = 0
    Dim PrnSalDisc As Double = 0
    Dim PrnPurDisc As Double = 0
    Dim CashReceivedLimit As Double = 0
    Dim StockDate As String = "", PlusDate As String = ""
    Dim StrEstimate As String = ""
    Dim BillRem As String = "", SalesManCodeGrid As String = "", PrintHead As String = "", StrCompanyPrefix As String = ""
    Dim SubProductWiseWastage As Boolean = False, IGST As Boolean = False
    Dim RollNo As Integer = 0, PRollNo As Integer = 0, ProCode As Integer, StoneLine As Integer
    Dim r As Integer = 0

    ''' <summary>
    ''' Runs on every activation, so each time the form regains focus its size is reset to 1250x600
    ''' and its state to normal before VisibleSep is called.
    ''' </summary>
    Private Sub FrmOrderEstimate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600

        Me.WindowState = FormWindowState.Normal

        VisibleSep()

    End Sub

    Public Sub New()

        InitializeComponent()
        ' MainForm is shown right after being made the MDI parent, so this child has a visible
        ' container.
        Me.MdiParent = MainForm

        MainForm.Show()
    End Sub
    ''' <summary>
    ''' StrOrderNo picks the filter: trimmed text starting with JO, in any case, matches OrderNo
    ''' through a parameter. Other non-empty text matches RecIssNo. Empty text falls back to
    ''' TxtCusCode, and there is no filter when that value is zero.
    ''' </summary>
    Private Sub FillOrder(ByVal StrOrderNo As String)
        With MsfOrder
            .Width = 1200
            .Height = 225
            .Left = 3
            .Top = 94

            ' The grid is shown before the query runs, and it is hidden again further down when no
            ' rows come back.
            .Visible = True
        End With


        Dim Sqlda As SqlDataAdapter, SqlCon As SqlConnection
        Dim Ds As DataSet
        Dim i As Integer

        SqlCon = New SqlConnection
        SqlCon.ConnectionString = TranStr
        SqlCon.Open()
        ' The connection opens before Try, and Finally closes it on every later exit, including
        ' the Exit Sub taken when there are no rows.
        Try

        Dim Qry As String = ""


        ' Each lookup subquery takes TOP 1, so an order row gets at most one product name,
        ' description, category and customer name, or NULL when nothing matches.
        Qry = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) OrderDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description,SubCode,Pieces,Weight,LessWeight DustWt,NetWeight,Remarks Work,convert(varchar,DueDate,103) DueDates,DueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate,TagGrsWeight,TagNetWeight,Wastage,Pc,Amount,TCusCode,(Select top 1 Cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,TagID,isnull(BType,'') BType,Rate From JewelOrder D "
        Qry = Qry & " where isnull(de,'')<>'Y' and isnull(OrderNo,'') Like 'JO%' "

        ' For the listed company codes the SRDate condition is skipped. Every other code adds the
        ' requirement that SRDate is not empty.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
        Else
            Qry = Qry & " and isnull(SRDate,'')<>'' "
        End If

        ' Orders that already have a DeliveryDate are left out.
        Qry = Qry & " and isnull(DeliveryDate,'')='' "


        If Trim(StrOrderNo) <> "" Then
            If UCase(Mid(Trim(StrOrderNo), 1, 2)) = "JO" Then
                Qry = Qry & "  and OrderNo=@OrderNo "
            Else
                ' Val keeps only the leading number: "125abc" gives RecIssNo=125, and "abc" gives
                ' RecIssNo=0.
                Qry = Qry & "  and RecIssNo=" & Val(StrOrderNo) & " "
            End If

        Else
            If Val(TxtCusCode.Text) <> 0 Then
                Qry = Qry & "  and TCusCode=" & Val(TxtCusCode.Text) & " "
            End If
        End If

        Qry = Qry & " order by RDate,RecIssNo"


        Sqlda = New SqlDataAdapter(Qry, SqlCon)
        ' The parameter is added in every case, even when the query text has no @OrderNo
        ' placeholder.
        Sqlda.SelectCommand.Parameters.AddWithValue("@OrderNo", Trim(StrOrderNo))

        Ds = New DataSet

        ' The table name carries Node_ID, and the binding below must use the same name.
        Sqlda.Fill(Ds, "SKOrdProduct" & Node_ID)


        ' Setting DataSource to Nothing first makes the grid rebind to the new table.
        MsfOrder.DataSource = Nothing
        MsfOrder.DataSource = Ds.Tables("SKOrdProduct" & Node_ID)

        With MsfOrder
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


            'Hide Columns From 15 onwards
            For i = 15 To .Cols.Count - 1
                ' Every column from 15 onward is hidden after the widths above are set, and then
                ' column 30 alone is shown again.
                .Cols(i).Visible = False
            Next

            .Cols(30).Visible = True

            'Setting Serial_No 
            For i = 1 To .Rows.Count - 1
                ' Row 0 is treated as the header, so data rows get the numbers 1 to n in column 0.
                .Item(i, 0) = i
            Next

            ' A count of 1 or less means only the header is left, so the grid is hidden before the
            ' message is shown.
            If .Rows.Count <= 1 Then
                .Visible = False
                MsgBox("No Record Found")
                Exit Sub
            End If

            .Focus()
        End With
        Finally
            SqlCon.Close()
        End Try
    End Sub

End Class
