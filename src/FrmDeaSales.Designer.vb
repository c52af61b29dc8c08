Partial Class FrmDeaSales
    Inherits System.Windows.Forms.Form

    ' The dealer sale screen had its declarations (FrmDeaSales.vb) and code but no layout: this
    ' InitializeComponent creates every declared control. The voucher's header, the item entry,
    ' the totals and the buttons sit in table panels on Frame1 (the entry); the voucher list and
    ' its filters are on FrameView.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.Panel
        Me.FrameView = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdView = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdViewV = New System.Windows.Forms.Button
        Me.cmdExitV = New System.Windows.Forms.Button
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.CboRecIss = New System.Windows.Forms.ComboBox
        Me.CboTrantype = New System.Windows.Forms.ComboBox
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.CboTaxType = New System.Windows.Forms.ComboBox
        Me.CmbProduct = New System.Windows.Forms.ComboBox
        Me.CmbSubProduct = New System.Windows.Forms.ComboBox
        Me.CboStyle = New System.Windows.Forms.ComboBox
        Me.CboSize = New System.Windows.Forms.ComboBox
        Me.TxtSearch = New System.Windows.Forms.ComboBox
        Me.CmbPartyv = New System.Windows.Forms.ComboBox
        Me.LstAddress = New System.Windows.Forms.ListView
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox
        Me.TxtBillNo = New System.Windows.Forms.TextBox
        Me.TxtPieces = New System.Windows.Forms.TextBox
        Me.TxtWeight = New System.Windows.Forms.TextBox
        Me.TxtTotalPcs = New System.Windows.Forms.TextBox
        Me.TxtTotalWt = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TxtOpeGWt = New System.Windows.Forms.TextBox
        Me.TxtCurWt = New System.Windows.Forms.TextBox
        Me.TxtCloWt = New System.Windows.Forms.TextBox
        Me.DataProducts = New System.Windows.Forms.DataGridView
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SuspendLayout()
        With Me.Label1 : .Name = "Label1" : .Text = "BRANCH" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label2 : .Name = "Label2" : .Text = "COUNTER" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label3 : .Name = "Label3" : .Text = "REC / ISS" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label4 : .Name = "Label4" : .Text = "TRAN TYPE" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label5 : .Name = "Label5" : .Text = "PARTY" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label6 : .Name = "Label6" : .Text = "DATE" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label7 : .Name = "Label7" : .Text = "VOUCHER NO" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label8 : .Name = "Label8" : .Text = "TAX" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label9 : .Name = "Label9" : .Text = "BILL NO" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label69 : .Name = "Label69" : .Text = "BILL DATE" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label11 : .Name = "Label11" : .Text = "PRODUCT" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label12 : .Name = "Label12" : .Text = "SUB PRODUCT" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label13 : .Name = "Label13" : .Text = "DESIGN" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label14 : .Name = "Label14" : .Text = "SIZE" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label15 : .Name = "Label15" : .Text = "PIECES" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label16 : .Name = "Label16" : .Text = "WEIGHT" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label17 : .Name = "Label17" : .Text = "TOTAL" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label18 : .Name = "Label18" : .Text = "OPENING" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label19 : .Name = "Label19" : .Text = "CURRENT" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label21 : .Name = "Label21" : .Text = "CLOSING" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.Label22 : .Name = "Label22" : .Text = "PARTY" : .AutoSize = True : .Anchor = System.Windows.Forms.AnchorStyles.Left : End With
        With Me.cmdAdd : .Name = "cmdAdd" : .Text = "&ADD" : .Size = New System.Drawing.Size(90, 28) : End With
        With Me.cmdSave : .Name = "cmdSave" : .Text = "&SAVE" : .Size = New System.Drawing.Size(90, 28) : End With
        With Me.CmdEdit : .Name = "CmdEdit" : .Text = "&EDIT" : .Size = New System.Drawing.Size(90, 28) : End With
        With Me.cmdDelete : .Name = "cmdDelete" : .Text = "&DELETE" : .Size = New System.Drawing.Size(90, 28) : End With
        With Me.cmdView : .Name = "cmdView" : .Text = "&VIEW" : .Size = New System.Drawing.Size(90, 28) : End With
        With Me.cmdExit : .Name = "cmdExit" : .Text = "E&XIT" : .Size = New System.Drawing.Size(90, 28) : End With
        With Me.cmdViewV : .Name = "cmdViewV" : .Text = "&VIEW" : .Size = New System.Drawing.Size(90, 28) : End With
        With Me.cmdExitV : .Name = "cmdExitV" : .Text = "&BACK" : .Size = New System.Drawing.Size(90, 28) : End With
        With Me.CboBranch : .Name = "CboBranch" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.CboCashCounter : .Name = "CboCashCounter" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.CboRecIss : .Name = "CboRecIss" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.CboTrantype : .Name = "CboTrantype" : .Size = New System.Drawing.Size(160, 21) : End With
        With Me.CmbParty : .Name = "CmbParty" : .Size = New System.Drawing.Size(250, 21) : End With
        With Me.CboTaxType : .Name = "CboTaxType" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.CmbProduct : .Name = "CmbProduct" : .Size = New System.Drawing.Size(180, 21) : End With
        With Me.CmbSubProduct : .Name = "CmbSubProduct" : .Size = New System.Drawing.Size(220, 21) : End With
        With Me.CboStyle : .Name = "CboStyle" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.CboSize : .Name = "CboSize" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TxtSearch : .Name = "TxtSearch" : .Size = New System.Drawing.Size(300, 21) : End With
        With Me.CmbPartyv : .Name = "CmbPartyv" : .Size = New System.Drawing.Size(250, 21) : End With
        With Me.TxtRecIssNo : .Name = "TxtRecIssNo" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TxtBillNo : .Name = "TxtBillNo" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TxtPieces : .Name = "TxtPieces" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TxtWeight : .Name = "TxtWeight" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TxtTotalPcs : .Name = "TxtTotalPcs" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TxtTotalWt : .Name = "TxtTotalWt" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TextBox4 : .Name = "TextBox4" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TxtOpeGWt : .Name = "TxtOpeGWt" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TxtCurWt : .Name = "TxtCurWt" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.TxtCloWt : .Name = "TxtCloWt" : .Size = New System.Drawing.Size(100, 21) : End With
        With Me.DtpTranDate : .Name = "DtpTranDate" : .Size = New System.Drawing.Size(120, 21) : .Format = System.Windows.Forms.DateTimePickerFormat.Custom : .CustomFormat = "dd/MMM/yyyy" : End With
        With Me.DtpBillDate : .Name = "DtpBillDate" : .Size = New System.Drawing.Size(120, 21) : .Format = System.Windows.Forms.DateTimePickerFormat.Custom : .CustomFormat = "dd/MMM/yyyy" : End With
        With Me.DtpFrDate : .Name = "DtpFrDate" : .Size = New System.Drawing.Size(120, 21) : .Format = System.Windows.Forms.DateTimePickerFormat.Custom : .CustomFormat = "dd/MMM/yyyy" : End With
        With Me.DtpToDate : .Name = "DtpToDate" : .Size = New System.Drawing.Size(120, 21) : .Format = System.Windows.Forms.DateTimePickerFormat.Custom : .CustomFormat = "dd/MMM/yyyy" : End With
        Me.TxtRecIssNo.ReadOnly = True
        Me.TextBox4.Visible = False
        Me.TxtSearch.Visible = False
        Me.TxtSearch.Location = New System.Drawing.Point(5, 150)
        With Me.DataProducts : .Name = "DataProducts" : .Location = New System.Drawing.Point(5, 175) : .Size = New System.Drawing.Size(600, 250) : .Visible = False : .ReadOnly = True : .AllowUserToAddRows = False : End With
        With Me.LstAddress : .Name = "LstAddress" : .Location = New System.Drawing.Point(790, 5) : .Size = New System.Drawing.Size(225, 110) : .View = System.Windows.Forms.View.Details : End With
        With Me.Msf : .Name = "Msf" : .Location = New System.Drawing.Point(5, 175) : .Size = New System.Drawing.Size(1010, 330) : End With
        With Me.MsfView : .Name = "MsfView" : .Location = New System.Drawing.Point(0, 90) : .Size = New System.Drawing.Size(1025, 530) : End With
        With Me.TableLayoutPanel1 : .Name = "TableLayoutPanel1" : .ColumnCount = 8 : .AutoSize = True : .Location = New System.Drawing.Point(5, 5) : End With
        Me.TableLayoutPanel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.CboBranch, Me.Label2, Me.CboCashCounter, Me.Label3, Me.CboRecIss, Me.Label4, Me.CboTrantype, Me.Label5, Me.CmbParty, Me.Label6, Me.DtpTranDate, Me.Label7, Me.TxtRecIssNo, Me.Label8, Me.CboTaxType, Me.Label9, Me.TxtBillNo, Me.Label69, Me.DtpBillDate})
        With Me.TableLayoutPanel2 : .Name = "TableLayoutPanel2" : .ColumnCount = 6 : .AutoSize = True : .Location = New System.Drawing.Point(5, 120) : End With
        Me.TableLayoutPanel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label11, Me.Label12, Me.Label13, Me.Label14, Me.Label15, Me.Label16, Me.CmbProduct, Me.CmbSubProduct, Me.CboStyle, Me.CboSize, Me.TxtPieces, Me.TxtWeight})
        With Me.TableLayoutPanel5 : .Name = "TableLayoutPanel5" : .ColumnCount = 4 : .AutoSize = True : .Location = New System.Drawing.Point(5, 5) : End With
        Me.TableLayoutPanel5.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label17, Me.TxtTotalPcs, Me.TxtTotalWt, Me.TextBox4})
        With Me.TableLayoutPanel6 : .Name = "TableLayoutPanel6" : .ColumnCount = 6 : .AutoSize = True : .Location = New System.Drawing.Point(350, 5) : End With
        Me.TableLayoutPanel6.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label18, Me.TxtOpeGWt, Me.Label19, Me.TxtCurWt, Me.Label21, Me.TxtCloWt})
        With Me.TableLayoutPanel3 : .Name = "TableLayoutPanel3" : .ColumnCount = 6 : .AutoSize = True : .Location = New System.Drawing.Point(5, 40) : End With
        Me.TableLayoutPanel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdAdd, Me.cmdSave, Me.CmdEdit, Me.cmdDelete, Me.cmdView, Me.cmdExit})
        With Me.Panel2 : .Name = "Panel2" : .Dock = System.Windows.Forms.DockStyle.Bottom : .Height = 80 : End With
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.TableLayoutPanel5, Me.TableLayoutPanel6, Me.TableLayoutPanel3})
        With Me.Frame1 : .Name = "Frame1" : .Dock = System.Windows.Forms.DockStyle.Fill : End With
        Me.Frame1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TxtSearch, Me.DataProducts, Me.TableLayoutPanel1, Me.LstAddress, Me.TableLayoutPanel2, Me.Msf, Me.Panel2})
        With Me.Panel1 : .Name = "Panel1" : .Dock = System.Windows.Forms.DockStyle.Top : .Height = 85 : End With
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label22, Me.CmbPartyv, Me.DtpFrDate, Me.DtpToDate, Me.cmdViewV, Me.cmdExitV})
        Me.Label22.Location = New System.Drawing.Point(5, 10) : Me.CmbPartyv.Location = New System.Drawing.Point(60, 8)
        Me.DtpFrDate.Location = New System.Drawing.Point(320, 8) : Me.DtpToDate.Location = New System.Drawing.Point(450, 8)
        Me.cmdViewV.Location = New System.Drawing.Point(590, 5) : Me.cmdExitV.Location = New System.Drawing.Point(690, 5)
        With Me.FrameView : .Name = "FrameView" : .Dock = System.Windows.Forms.DockStyle.Fill : .Visible = False : End With
        Me.FrameView.Controls.AddRange(New System.Windows.Forms.Control() {Me.MsfView, Me.Panel1})
        Me.ClientSize = New System.Drawing.Size(1025, 620)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.FrameView)
        Me.KeyPreview = True
        Me.Name = "FrmDeaSales"
        Me.Text = "DEALER SALES"
        Me.ResumeLayout(False)
    End Sub
End Class
