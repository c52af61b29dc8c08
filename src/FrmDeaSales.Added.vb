Imports System.Data.SqlClient
' The dealer sale screen's start, party and product lists, as cmdAdd_Click, FillAdd, SAVE and the
' voucher view read them, the way the delivery challan and the
' other dealer screens fill the same boxes.
Partial Public Class FrmDeaSales
    Inherits System.Windows.Forms.Form

    Private Sub FrmDeaSales_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode in(select BranchCode from .dbo.Branch with (nolock) where compcode=@CompCode) order by BranchCode", MainCon, "", "@CompCode", Trim(compcode))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboStyle = FillComboBoxNormal(CboStyle, "Select StyleName Name from StyleMaster where isnull(Active,'')<>'N' order by StyleName", MainCon, "")
        CboSize = FillComboBoxNormal(CboSize, "Select SizeName Name from SizeMaster where isnull(Active,'')<>'N' order by SizeName", MainCon, "")
        For Each Cbo As ComboBox In {CboBranch, CboCashCounter, CboStyle, CboSize}
            If Cbo.Items.Count > 0 Then Cbo.Text = Cbo.Items(0)
        Next
        ' The directions and transaction types the voucher view sets back, and the tax kinds.
        CboRecIss.Items.AddRange({"ISSUE", "RECEIPT"})
        CboTrantype.Items.AddRange({"SALES`SA", "PURCHASE`PU", "PURCHASE RETURN`PR", "CREDIT NOTE`CN", "REPAIR`RE", "APPROVAL`AP", "MANUFACTURING`MF", "BRANCH`BR", "OTHERS`OT"})
        CboTaxType.Items.AddRange({"LOCAL GST", "OTHERSTATE", "EXEMPTED"})
        CboRecIss.Text = CboRecIss.Items(0) : CboTrantype.Text = CboTrantype.Items(0) : CboTaxType.Text = CboTaxType.Items(0)
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        cmdAdd_Click(cmdAdd, SKClick)
    End Sub

    ''' <summary>
    ''' Enter takes the party (name`code of an account head): its address, and its opening weight
    ''' (dealer vouchers received less issued before the date), then the item. F1 lists the
    ''' parties.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim PartyCode As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        If e.KeyCode = Keys.Enter Then
            ' As the delivery challan reads its party: the account head first, through the main
            ' window's shared command that the save goes on to use.
            MainForm.StrSql = SKParams(New SqlCommand("select * from AcHeadMaster where isnull(de,'')<>'Y' and CusCode=@Party", TranCon), "@Party", PartyCode)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            Dim Head As Boolean = MainForm.RSS.Read
            MainForm.RSS.Close()
            Dim Dt As New DataTable
            Dim Cmd As New SqlCommand("select C.* from Customer C where C.CusCode=@Party and isnull(C.de,'')<>'Y'", New SqlConnection(MainStr))
            Cmd.Parameters.AddWithValue("@Party", PartyCode)
            Call New SqlDataAdapter(Cmd).Fill(Dt)
            If PartyCode = 0 Or Not Head Or Dt.Rows.Count = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            LstAddress.Clear()
            LstAddress.Columns.Add(Trim(Dt.Rows(0)("CusName") & ""), 220)
            For Each Col As String In {"DoorNo", "Add1", "Add2", "Add3", "Area", "City", "Cell", "GstNos"}
                If Trim(Dt.Rows(0)(Col) & "") <> "" Then LstAddress.Items.Add(Trim(Dt.Rows(0)(Col) & ""))
            Next
            Cmd = New SqlCommand("select isnull(sum(case when RecIss='R' then Weight else -Weight end),0) from DPurchase where CusCode=@Party and flag='D' and isnull(de,'')<>'Y' and RDate<@Date", New SqlConnection(TranStr))
            Cmd.Parameters.AddWithValue("@Party", PartyCode)
            Cmd.Parameters.AddWithValue("@Date", DtpTranDate.Value.Date)
            Cmd.Connection.Open()
            TxtOpeGWt.Text = Format(Val(Cmd.ExecuteScalar() & ""), "0.000")
            Cmd.Connection.Close()
            Calc()
            CmbSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox(CmbParty, "select B.CusName Name,A.CusCode Code from AcHeadMaster A inner join " & MAINDB & ".dbo.Customer B on B.CusCode=A.CusCode where isnull(A.de,'')<>'Y' and isnull(B.de,'')<>'Y' order by B.CusName", TranCon, "")
        End If
    End Sub

    ''' <summary>F1 on the product: the active products, as name`code.</summary>
    Private Sub Product()
        CmbProduct = FillComboBox1(CmbProduct, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' order by ProName", MainCon, "", 1)
        If CmbProduct.Items.Count > 0 Then CmbProduct.Text = CmbProduct.Items(0) Else MsgBox("Product Does't Exist")
    End Sub
End Class
