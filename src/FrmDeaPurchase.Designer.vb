' The layout of the dealer purchase screen: the entry (Frame1) with its header, line fields,
' lines grid and buttons, and the view (FrameView) over it, with the controls its code declares
' and uses.
Partial Public Class FrmDeaPurchase
    Inherits System.Windows.Forms.Form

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
        Me.Label17 = New System.Windows.Forms.Label
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CboRecIss = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.CboTrantype = New System.Windows.Forms.ComboBox
        Me.CboTaxType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.Label69 = New System.Windows.Forms.Label
        Me.TxtBillNo = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtOpeGWt = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtCurWt = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtCloWt = New System.Windows.Forms.TextBox
        Me.LstAddress = New System.Windows.Forms.ListView
        Me.Label19 = New System.Windows.Forms.Label
        Me.TxtSearch = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmbProduct = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.CmbSubProduct = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.CboStyle = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.CboSize = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TxtPieces = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtWeight = New System.Windows.Forms.TextBox
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.DataProducts = New System.Windows.Forms.DataGridView
        Me.Label21 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TxtTotalPcs = New System.Windows.Forms.TextBox
        Me.TxtTotalWt = New System.Windows.Forms.TextBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdView = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.CmbPartyv = New System.Windows.Forms.ComboBox
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.cmdViewV = New System.Windows.Forms.Button
        Me.cmdExitV = New System.Windows.Forms.Button
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SuspendLayout()
        Me.Label17.Location = New System.Drawing.Point(5, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 18)
        Me.Label17.Text = "CashCounter"
        Me.Frame1.Controls.Add(Me.Label17)
        Me.CboCashCounter.Location = New System.Drawing.Point(90, 5)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(140, 21)
        Me.CboCashCounter.TabIndex = 0
        Me.Frame1.Controls.Add(Me.CboCashCounter)
        Me.Label16.Location = New System.Drawing.Point(240, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 18)
        Me.Label16.Text = "Branch"
        Me.Frame1.Controls.Add(Me.Label16)
        Me.CboBranch.Location = New System.Drawing.Point(315, 5)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(160, 21)
        Me.CboBranch.TabIndex = 1
        Me.Frame1.Controls.Add(Me.CboBranch)
        Me.Label1.Location = New System.Drawing.Point(485, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 18)
        Me.Label1.Text = "Rec/Iss"
        Me.Frame1.Controls.Add(Me.Label1)
        Me.CboRecIss.Location = New System.Drawing.Point(540, 5)
        Me.CboRecIss.Name = "CboRecIss"
        Me.CboRecIss.Size = New System.Drawing.Size(100, 21)
        Me.CboRecIss.TabIndex = 2
        Me.Frame1.Controls.Add(Me.CboRecIss)
        Me.Label15.Location = New System.Drawing.Point(650, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 18)
        Me.Label15.Text = "Type"
        Me.Frame1.Controls.Add(Me.Label15)
        Me.CboTrantype.Location = New System.Drawing.Point(695, 5)
        Me.CboTrantype.Name = "CboTrantype"
        Me.CboTrantype.Size = New System.Drawing.Size(160, 21)
        Me.CboTrantype.TabIndex = 3
        Me.Frame1.Controls.Add(Me.CboTrantype)
        Me.CboTaxType.Location = New System.Drawing.Point(865, 5)
        Me.CboTaxType.Name = "CboTaxType"
        Me.CboTaxType.Size = New System.Drawing.Size(125, 21)
        Me.CboTaxType.TabIndex = 4
        Me.Frame1.Controls.Add(Me.CboTaxType)
        Me.Label2.Location = New System.Drawing.Point(5, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 18)
        Me.Label2.Text = "Party"
        Me.Frame1.Controls.Add(Me.Label2)
        Me.CmbParty.Location = New System.Drawing.Point(90, 35)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(385, 21)
        Me.CmbParty.TabIndex = 5
        Me.Frame1.Controls.Add(Me.CmbParty)
        Me.Label3.Location = New System.Drawing.Point(485, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 18)
        Me.Label3.Text = "Date"
        Me.Frame1.Controls.Add(Me.Label3)
        Me.DtpTranDate.Location = New System.Drawing.Point(540, 35)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpTranDate.TabIndex = 6
        Me.Frame1.Controls.Add(Me.DtpTranDate)
        Me.Label4.Location = New System.Drawing.Point(660, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 18)
        Me.Label4.Text = "Bill Date"
        Me.Frame1.Controls.Add(Me.Label4)
        Me.DtpBillDate.Location = New System.Drawing.Point(725, 35)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpBillDate.TabIndex = 7
        Me.Frame1.Controls.Add(Me.DtpBillDate)
        Me.Label69.Location = New System.Drawing.Point(5, 68)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(80, 18)
        Me.Label69.Text = "Bill No"
        Me.Frame1.Controls.Add(Me.Label69)
        Me.TxtBillNo.Location = New System.Drawing.Point(90, 65)
        Me.TxtBillNo.Name = "TxtBillNo"
        Me.TxtBillNo.Size = New System.Drawing.Size(150, 20)
        Me.TxtBillNo.TabIndex = 8
        Me.Frame1.Controls.Add(Me.TxtBillNo)
        Me.Label5.Location = New System.Drawing.Point(250, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 18)
        Me.Label5.Text = "Rec/Iss No"
        Me.Frame1.Controls.Add(Me.Label5)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(315, 65)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(100, 20)
        Me.TxtRecIssNo.TabIndex = 9
        Me.Frame1.Controls.Add(Me.TxtRecIssNo)
        Me.Label7.Location = New System.Drawing.Point(5, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 18)
        Me.Label7.Text = "Opening"
        Me.Frame1.Controls.Add(Me.Label7)
        Me.TxtOpeGWt.Location = New System.Drawing.Point(90, 95)
        Me.TxtOpeGWt.Name = "TxtOpeGWt"
        Me.TxtOpeGWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtOpeGWt.TabIndex = 10
        Me.Frame1.Controls.Add(Me.TxtOpeGWt)
        Me.Label8.Location = New System.Drawing.Point(190, 98)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 18)
        Me.Label8.Text = "Current"
        Me.Frame1.Controls.Add(Me.Label8)
        Me.TxtCurWt.Location = New System.Drawing.Point(250, 95)
        Me.TxtCurWt.Name = "TxtCurWt"
        Me.TxtCurWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtCurWt.TabIndex = 11
        Me.Frame1.Controls.Add(Me.TxtCurWt)
        Me.Label9.Location = New System.Drawing.Point(350, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 18)
        Me.Label9.Text = "Closing"
        Me.Frame1.Controls.Add(Me.Label9)
        Me.TxtCloWt.Location = New System.Drawing.Point(410, 95)
        Me.TxtCloWt.Name = "TxtCloWt"
        Me.TxtCloWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtCloWt.TabIndex = 12
        Me.Frame1.Controls.Add(Me.TxtCloWt)
        Me.LstAddress.Location = New System.Drawing.Point(620, 65)
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(370, 90)
        Me.LstAddress.TabIndex = 13
        Me.Frame1.Controls.Add(Me.LstAddress)
        Me.Label19.Location = New System.Drawing.Point(5, 128)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 18)
        Me.Label19.Text = "Search"
        Me.Frame1.Controls.Add(Me.Label19)
        Me.TxtSearch.Location = New System.Drawing.Point(90, 125)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(250, 21)
        Me.TxtSearch.TabIndex = 14
        Me.Frame1.Controls.Add(Me.TxtSearch)
        Me.Label6.Location = New System.Drawing.Point(10, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(200, 18)
        Me.Label6.Text = "Product"
        Me.Frame1.Controls.Add(Me.Label6)
        Me.CmbProduct.Location = New System.Drawing.Point(10, 190)
        Me.CmbProduct.Name = "CmbProduct"
        Me.CmbProduct.Size = New System.Drawing.Size(200, 21)
        Me.CmbProduct.TabIndex = 15
        Me.Frame1.Controls.Add(Me.CmbProduct)
        Me.Label11.Location = New System.Drawing.Point(215, 170)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(250, 18)
        Me.Label11.Text = "SubProduct"
        Me.Frame1.Controls.Add(Me.Label11)
        Me.CmbSubProduct.Location = New System.Drawing.Point(215, 190)
        Me.CmbSubProduct.Name = "CmbSubProduct"
        Me.CmbSubProduct.Size = New System.Drawing.Size(250, 21)
        Me.CmbSubProduct.TabIndex = 16
        Me.Frame1.Controls.Add(Me.CmbSubProduct)
        Me.Label12.Location = New System.Drawing.Point(470, 170)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(150, 18)
        Me.Label12.Text = "Style"
        Me.Frame1.Controls.Add(Me.Label12)
        Me.CboStyle.Location = New System.Drawing.Point(470, 190)
        Me.CboStyle.Name = "CboStyle"
        Me.CboStyle.Size = New System.Drawing.Size(150, 21)
        Me.CboStyle.TabIndex = 17
        Me.Frame1.Controls.Add(Me.CboStyle)
        Me.Label13.Location = New System.Drawing.Point(625, 170)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 18)
        Me.Label13.Text = "Size"
        Me.Frame1.Controls.Add(Me.Label13)
        Me.CboSize.Location = New System.Drawing.Point(625, 190)
        Me.CboSize.Name = "CboSize"
        Me.CboSize.Size = New System.Drawing.Size(120, 21)
        Me.CboSize.TabIndex = 18
        Me.Frame1.Controls.Add(Me.CboSize)
        Me.Label14.Location = New System.Drawing.Point(750, 170)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 18)
        Me.Label14.Text = "Pieces"
        Me.Frame1.Controls.Add(Me.Label14)
        Me.TxtPieces.Location = New System.Drawing.Point(750, 190)
        Me.TxtPieces.Name = "TxtPieces"
        Me.TxtPieces.Size = New System.Drawing.Size(80, 20)
        Me.TxtPieces.TabIndex = 19
        Me.Frame1.Controls.Add(Me.TxtPieces)
        Me.Label18.Location = New System.Drawing.Point(835, 170)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 18)
        Me.Label18.Text = "Weight"
        Me.Frame1.Controls.Add(Me.Label18)
        Me.TxtWeight.Location = New System.Drawing.Point(835, 190)
        Me.TxtWeight.Name = "TxtWeight"
        Me.TxtWeight.Size = New System.Drawing.Size(100, 20)
        Me.TxtWeight.TabIndex = 20
        Me.Frame1.Controls.Add(Me.TxtWeight)
        Me.Msf.Location = New System.Drawing.Point(10, 220)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(980, 270)
        Me.Msf.TabIndex = 21
        Me.Frame1.Controls.Add(Me.Msf)
        Me.DataProducts.Location = New System.Drawing.Point(0, 305)
        Me.DataProducts.Name = "DataProducts"
        Me.DataProducts.Size = New System.Drawing.Size(250, 295)
        Me.DataProducts.TabIndex = 22
        Me.Frame1.Controls.Add(Me.DataProducts)
        Me.Label21.Location = New System.Drawing.Point(580, 498)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(55, 18)
        Me.Label21.Text = "Total"
        Me.Frame1.Controls.Add(Me.Label21)
        Me.TextBox4.Location = New System.Drawing.Point(640, 495)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 23
        Me.Frame1.Controls.Add(Me.TextBox4)
        Me.TxtTotalPcs.Location = New System.Drawing.Point(750, 495)
        Me.TxtTotalPcs.Name = "TxtTotalPcs"
        Me.TxtTotalPcs.Size = New System.Drawing.Size(80, 20)
        Me.TxtTotalPcs.TabIndex = 24
        Me.Frame1.Controls.Add(Me.TxtTotalPcs)
        Me.TxtTotalWt.Location = New System.Drawing.Point(835, 495)
        Me.TxtTotalWt.Name = "TxtTotalWt"
        Me.TxtTotalWt.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotalWt.TabIndex = 25
        Me.Frame1.Controls.Add(Me.TxtTotalWt)
        Me.cmdAdd.Location = New System.Drawing.Point(10, 525)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(80, 28)
        Me.cmdAdd.TabIndex = 26
        Me.cmdAdd.Text = "&Add"
        Me.Frame1.Controls.Add(Me.cmdAdd)
        Me.cmdSave.Location = New System.Drawing.Point(95, 525)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 28)
        Me.cmdSave.TabIndex = 27
        Me.cmdSave.Text = "&Save"
        Me.Frame1.Controls.Add(Me.cmdSave)
        Me.CmdEdit.Location = New System.Drawing.Point(180, 525)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(80, 28)
        Me.CmdEdit.TabIndex = 28
        Me.CmdEdit.Text = "&Edit"
        Me.Frame1.Controls.Add(Me.CmdEdit)
        Me.cmdDelete.Location = New System.Drawing.Point(265, 525)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(80, 28)
        Me.cmdDelete.TabIndex = 29
        Me.cmdDelete.Text = "&Delete"
        Me.Frame1.Controls.Add(Me.cmdDelete)
        Me.cmdView.Location = New System.Drawing.Point(350, 525)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(80, 28)
        Me.cmdView.TabIndex = 30
        Me.cmdView.Text = "&View"
        Me.Frame1.Controls.Add(Me.cmdView)
        Me.cmdExit.Location = New System.Drawing.Point(435, 525)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(80, 28)
        Me.cmdExit.TabIndex = 31
        Me.cmdExit.Text = "E&xit"
        Me.Frame1.Controls.Add(Me.cmdExit)
        Me.Label22.Location = New System.Drawing.Point(5, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 18)
        Me.Label22.Text = "Party"
        Me.FrameView.Controls.Add(Me.Label22)
        Me.CmbPartyv.Location = New System.Drawing.Point(60, 5)
        Me.CmbPartyv.Name = "CmbPartyv"
        Me.CmbPartyv.Size = New System.Drawing.Size(300, 21)
        Me.CmbPartyv.TabIndex = 32
        Me.FrameView.Controls.Add(Me.CmbPartyv)
        Me.DtpFrDate.Location = New System.Drawing.Point(370, 5)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpFrDate.TabIndex = 33
        Me.FrameView.Controls.Add(Me.DtpFrDate)
        Me.DtpToDate.Location = New System.Drawing.Point(490, 5)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(110, 21)
        Me.DtpToDate.TabIndex = 34
        Me.FrameView.Controls.Add(Me.DtpToDate)
        Me.cmdViewV.Location = New System.Drawing.Point(610, 3)
        Me.cmdViewV.Name = "cmdViewV"
        Me.cmdViewV.Size = New System.Drawing.Size(80, 26)
        Me.cmdViewV.TabIndex = 35
        Me.cmdViewV.Text = "&View"
        Me.FrameView.Controls.Add(Me.cmdViewV)
        Me.cmdExitV.Location = New System.Drawing.Point(695, 3)
        Me.cmdExitV.Name = "cmdExitV"
        Me.cmdExitV.Size = New System.Drawing.Size(80, 26)
        Me.cmdExitV.TabIndex = 36
        Me.cmdExitV.Text = "E&xit"
        Me.FrameView.Controls.Add(Me.cmdExitV)
        Me.MsfView.Location = New System.Drawing.Point(5, 35)
        Me.MsfView.Name = "MsfView"
        Me.MsfView.Size = New System.Drawing.Size(990, 520)
        Me.MsfView.TabIndex = 37
        Me.FrameView.Controls.Add(Me.MsfView)
        Me.DataProducts.Visible = False
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(1000, 560)
        Me.FrameView.Location = New System.Drawing.Point(0, 0)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(1000, 560)
        Me.FrameView.Visible = False
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Visible = False
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Visible = False
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Visible = False
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Visible = False
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.Visible = False
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.Visible = False
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.Visible = False
        Me.ClientSize = New System.Drawing.Size(1000, 560)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.TableLayoutPanel5)
        Me.Controls.Add(Me.TableLayoutPanel6)
        Me.Name = "FrmDeaPurchase"
        Me.Text = "DEALER PURCHASE"
        Me.ResumeLayout(False)
    End Sub
End Class
