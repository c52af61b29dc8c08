Imports System.Data.SqlClient
''' <summary>
''' Ledger master: an account head (AcHeadMaster, in this year's TRAN database) and its party
''' (Customer, MAIN) under one code: the sub group (AcSubGroup) the accounts group it by, the
''' category (CUSTOMERS, VENDOR, SMITH, LAB, EXCHANGER...) the screens list parties by, and the
''' party's short name, address, city, cell, GST number and purity. The customer, vendor and
''' smith menu items open it in Add mode (CmdAdd_Click, which takes the category from
''' StrProduct) with the group and sub group filled; ChkGroupFilter limits the list to the sub
''' group. CboGroup (assets, liabilities, incomes, expenses) only leads to the sub group.
''' </summary>
Public Class FrmAcHeadMaster
    ''' <summary>The category of every ledger of the screen (the lab and exchanger masters).</summary>
    Protected FixedCategory As String = ""

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmAcHeadMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CboGroup.Items.Clear() : CboGroup.Items.AddRange(New Object() {"ASSETS", "LIABILITIES", "INCOMES", "EXPENSES"})
        CboSubGroup = FillComboBoxNormal(CboSubGroup, "Select distinct AcSubGroup Name from AcHeadMaster where isnull(AcSubGroup,'')<>'' and isnull(de,'')<>'Y' Order by Name", TranCon, "")
        CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category Name from Customer where isnull(Category,'')<>'' Order by Name", MainCon, "")
        Call CmdView_Click(CmdView, e)
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        MasterView(MsfView, "Select 0 SNo,A.cusname Name,A.cuscode Code,A.AcSubGroup SubGroup,C.Category,C.Oper_ShName ShName,C.Add1 Address,C.City,C.Cell,C.GstNos GstNo,A.purity Purity from " & TRANDB & ".dbo.AcHeadMaster A left join Customer C on C.cuscode=A.cuscode where isnull(A.de,'')<>'Y'" &
                   IIf(ChkGroupFilter.Checked, " and A.AcSubGroup=@SubGroup", "") & IIf(FixedCategory = "", "", " and C.Category=@Category") & " order by A.cusname",
                   "@SubGroup", UCase(Trim(CboSubGroup.Text)), "@Category", FixedCategory)
    End Sub

    Private Sub ChkGroupFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkGroupFilter.CheckedChanged
        Call CmdView_Click(CmdView, e)
    End Sub

    ''' <summary>A new ledger: the entry cleared, its category the screen's or the menu item's (StrProduct).</summary>
    Public Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        For Each Box As Control In New Control() {TxtCusCode, TxtName, TxtShName, TxtAddress, TxtCity, TxtCell, TxtGstNo, TxtPurity}
            Box.Text = ""
        Next
        If FixedCategory <> "" Then
            CboCategory.Text = FixedCategory
        Else
            Select Case StrProduct
                Case "CUSTOMERMASTER" : CboCategory.Text = "CUSTOMERS"
                Case "VENDOR", "SMITH" : CboCategory.Text = StrProduct
                Case Else : CboCategory.Text = ""
            End Select
        End If
        TxtName.Focus()
    End Sub

    Public Sub CboGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboGroup.KeyDown
        If e.KeyCode = Keys.Enter Then CboSubGroup.Focus()
    End Sub

    Public Sub CboSubGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubGroup.KeyDown
        If e.KeyCode = Keys.Enter Then TxtName.Focus()
    End Sub

    Private Sub Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown, TxtShName.KeyDown, CboCategory.KeyDown, TxtAddress.KeyDown, TxtCity.KeyDown, TxtCell.KeyDown, TxtGstNo.KeyDown, TxtPurity.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, False, True)
    End Sub

    ''' <summary>Enter on a listed ledger brings it into the entry to modify.</summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode <> Keys.Enter Or MsfView.Row < 1 Then Exit Sub
        With MsfView
            TxtCusCode.Text = .Item(.Row, "Code") & "" : TxtName.Text = .Item(.Row, "Name") & "" : CboSubGroup.Text = .Item(.Row, "SubGroup") & ""
            CboCategory.Text = .Item(.Row, "Category") & "" : TxtShName.Text = .Item(.Row, "ShName") & "" : TxtAddress.Text = .Item(.Row, "Address") & ""
            TxtCity.Text = .Item(.Row, "City") & "" : TxtCell.Text = .Item(.Row, "Cell") & "" : TxtGstNo.Text = .Item(.Row, "GstNo") & "" : TxtPurity.Text = .Item(.Row, "Purity") & ""
        End With
        TxtName.Focus()
    End Sub

    ''' <summary>
    ''' Saves the party into Customer, then the account head into AcHeadMaster under the same
    ''' code; a new code is also taken from the customer counter (Code.cuscode).
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim Party = MasterLine(TxtCusCode.Text, False, "CusName", UCase(Trim(TxtName.Text)), "Oper_ShName", UCase(Trim(TxtShName.Text)), "Category", UCase(Trim(CboCategory.Text)),
                               "Add1", UCase(Trim(TxtAddress.Text)), "City", UCase(Trim(TxtCity.Text)), "Cell", Trim(TxtCell.Text), "GstNos", UCase(Trim(TxtGstNo.Text)))
        If Not MasterWrite("Customer", "cuscode", "CusName", "de", Party) Then TxtName.Focus() : Exit Sub
        Dim Head = MasterLine(TxtCusCode.Text, False, "cusname", UCase(Trim(TxtName.Text)), "AcSubGroup", UCase(Trim(CboSubGroup.Text)), "Category", UCase(Trim(CboCategory.Text)), "purity", Val(TxtPurity.Text))
        If Trim(TxtCusCode.Text) = "" Then
            Head(0)("cuscode") = Party(0)("cuscode")
            Dim Cmd As New SqlCommand("update Code set cuscode=@CusCode where isnull(cuscode,0)<@CusCode", New SqlConnection(MainStr))
            Cmd.Parameters.AddWithValue("@CusCode", Party(0)("cuscode"))
            Cmd.Connection.Open() : Cmd.ExecuteNonQuery() : Cmd.Connection.Close()
        End If
        If MasterWrite("AcHeadMaster", "cuscode", "cusname", "de", Head, TranStr) Then
            Call CmdView_Click(CmdView, e)
            Call CmdAdd_Click(CmdAdd, e)
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If Trim(TxtCusCode.Text) = "" Then MsgBox("Select The Ledger", MsgBoxStyle.Information, "LANVALIO") : Exit Sub
        If MasterWrite("Customer", "cuscode", "CusName", "de", MasterLine(TxtCusCode.Text, True)) And MasterWrite("AcHeadMaster", "cuscode", "cusname", "de", MasterLine(TxtCusCode.Text, True), TranStr) Then
            Call CmdView_Click(CmdView, e)
            Call CmdAdd_Click(CmdAdd, e)
        End If
    End Sub

    Private Sub CmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class
