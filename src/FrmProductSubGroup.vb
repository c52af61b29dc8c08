' Entry fields are either cleared by RadioNew_Click or filled from the MsfView row picked with
' Enter, and TxtProCode carries that row's product code through to save or delete. A blank code
' means a new product. Saving first reads the group's own code, its stock group code and its metal
' codes through the joined tables, builds one line with MasterLine and writes it with MasterWrite.
' Deleting sends a line built with True as MasterLine's second argument. After a successful write
' the entry is cleared by going back to New.
Imports System.Data.SqlClient
''' <summary>
''' Product master (Product): a product under its product group, with its short name, tax
''' category (a Category code), counter, purity and tag prefix; its stock group and metal follow
''' the group. New clears the entry; Modify lists the products of the group in
''' TxtProductSubGroupV, and Enter on one brings it into the entry. FrmListOfInventory opens it
''' both ways.
''' </summary>
Public Class FrmProductSubGroup
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmProductSubGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The three lists are loaded before the New step, so they are ready when CboProductGroup
        ' gets focus.
        CboProductGroup = FillComboBoxNormal(CboProductGroup, "Select ProductGroup Name from ProductGroup where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        CboCategory = FillComboBoxNormal(CboCategory, "Select Categorycode Name from Category where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        CboPCounter = FillComboBoxNormal(CboPCounter, "Select Counter Name from PCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        RadioNew.Checked = True
        ' Setting Checked does not raise Click, so the handler is called directly; the same
        ' pattern is used after each save and delete.
        Call RadioNew_Click(RadioNew, e)
    End Sub

    Public Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        ' CboProductGroup is not cleared, so the chosen group stays for the next product.
        TxtProCode.Text = "" : TxtProduct.Text = "" : TxtShName.Text = "" : TxtPurity.Text = "" : TxtTagPre.Text = ""
        CboCategory.Text = "" : CboPCounter.Text = ""
        CboProductGroup.Focus()
    End Sub

    Public Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        ' A group name that gives 0 adds no group condition to the query, so every active product
        ' is listed.
        Dim Group As Double = MasterParent("ProductGroup", "ProductGroupCode", "ProductGroup", TxtProductSubGroupV.Text)
        ' The subselects return group and counter names rather than codes, because MsfView_KeyDown
        ' copies them into the combo boxes by text. Code repeats ProCode and is the column read
        ' back into TxtProCode.
        MasterView(MsfView, "Select 0 SNo,ProName,ProCode Code,ProCode,ShName,(select top 1 ProductGroup from ProductGroup G where G.ProductGroupCode=P.ProductGroupCode) ProductGroup,Category,(select top 1 Counter from PCounter C where C.CounterCode=P.PCounter) Counter,Purity,TagPre from Product P where isnull(Active,'')<>'N'" & IIf(Group = 0, "", " and ProductGroupCode=@Group") & " order by ProName", "@Group", Group)
        MsfView.Focus()
    End Sub

    Private Sub TxtProductSubGroupV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProductSubGroupV.KeyDown
        If e.KeyCode = Keys.Enter Then RadioModify.Checked = True : Call RadioModify_Click(RadioModify, e)
    End Sub

    ''' <summary>Enter on a listed product brings it into the entry to modify.</summary>
    Public Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        ' Rows below 1 are never taken as a product.
        If e.KeyCode <> Keys.Enter Or MsfView.Row < 1 Then Exit Sub
        With MsfView
            ' Appending "" turns a null cell into an empty string.
            TxtProCode.Text = .Item(.Row, "Code") & ""
            TxtProduct.Text = .Item(.Row, "ProName") & "" : TxtShName.Text = .Item(.Row, "ShName") & ""
            CboProductGroup.Text = .Item(.Row, "ProductGroup") & "" : CboCategory.Text = .Item(.Row, "Category") & ""
            CboPCounter.Text = .Item(.Row, "Counter") & "" : TxtPurity.Text = .Item(.Row, "Purity") & "" : TxtTagPre.Text = .Item(.Row, "TagPre") & ""
        End With
        ' Only Checked is set here, so the list is not reloaded and the picked product stays in
        ' the entry.
        RadioModify.Checked = True
        TxtProduct.Focus()
    End Sub

    Public Sub CboProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then TxtProduct.Focus()
    End Sub

    Private Sub Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProduct.KeyDown, TxtShName.KeyDown, CboCategory.KeyDown, CboPCounter.KeyDown, TxtPurity.KeyDown, TxtTagPre.KeyDown
        ' SelectNextControl moves forward through tab stops, nested controls included, and wraps
        ' past the last control.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, False, True)
    End Sub

    ''' <summary>
    ''' Saves the entry into Product; a new product starts with tag number 0. The stock group,
    ''' metal code and metal letter are the product group's.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The left joins still return a row for a group without a stock group, type or metal;
        ' those codes come back null and Val turns them into 0.
        Dim Cmd As New SqlCommand("select top 1 G.ProductGroupCode,G.StockGroupCode,T.Metal_Code,M.MetalCode from ProductGroup G left join StockGroup S on S.StockGroupCode=G.StockGroupCode left join StockType T on T.StockTypeCode=S.StockTypeCode left join Metal M on M.Metal_Code=T.Metal_Code where G.ProductGroup=@Group and isnull(G.Active,'')<>'N'", New SqlConnection(MainStr))
        Cmd.Parameters.AddWithValue("@Group", Trim(CboProductGroup.Text))
        Cmd.Connection.Open()
        Dim Rd As SqlDataReader = Cmd.ExecuteReader
        ' No row is returned when the text matches no active group, for example when the box is
        ' blank.
        If Not Rd.Read Then
            Cmd.Connection.Close()
            MsgBox("Select Valid Product Group", MsgBoxStyle.Information, "LANVALIO") : CboProductGroup.Focus() : Exit Sub
        End If
        ' The reader must still be open while the line is built from its fields, so the connection
        ' is closed only afterwards. The counter is saved as the code looked up from its name.
        Dim Lines = MasterLine(TxtProCode.Text, False, "ProName", UCase(Trim(TxtProduct.Text)), "ShName", UCase(Trim(TxtShName.Text)),
                              "ProductGroupCode", Val(Rd("ProductGroupCode") & ""), "StockGroupCode", Val(Rd("StockGroupCode") & ""),
                              "metal_Code", Val(Rd("Metal_Code") & ""), "Metal", Trim(Rd("MetalCode") & ""), "Category", UCase(Trim(CboCategory.Text)),
                              "PCounter", MasterParent("PCounter", "CounterCode", "Counter", CboPCounter.Text), "Purity", Val(TxtPurity.Text), "tagpre", UCase(Trim(TxtTagPre.Text)))
        Cmd.Connection.Close()
        ' Only a new product, one with a blank code, gets Active Y and tag number 0; a line for an
        ' existing product does not carry these fields.
        If Trim(TxtProCode.Text) = "" Then Lines(0)("Active") = "Y" : Lines(0)("Tagno") = 0
        ' On failure the entry is kept and focus returns to the product name for correction.
        If MasterWrite("Product", "ProCode", "ProName", "Active", Lines) Then
            RadioNew.Checked = True : Call RadioNew_Click(RadioNew, e)
        Else
            TxtProduct.Focus()
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' A product must have been picked from the list first, because only its code is sent for
        ' deletion.
        If Trim(TxtProCode.Text) = "" Then MsgBox("Select The Product", MsgBoxStyle.Information, "LANVALIO") : Exit Sub
        If MasterWrite("Product", "ProCode", "ProName", "Active", MasterLine(TxtProCode.Text, True)) Then RadioNew.Checked = True : Call RadioNew_Click(RadioNew, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
