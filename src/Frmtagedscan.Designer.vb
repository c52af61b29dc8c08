Partial Class FrmTagedScan
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtStnPcs As System.Windows.Forms.TextBox
    Friend WithEvents RadioWoScan As System.Windows.Forms.RadioButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents RadioScan As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents TxtStWt As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtDiaPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtPieces As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CboStockGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboProduct As System.Windows.Forms.ComboBox
    Friend WithEvents CboProductSubGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ChkConfirm As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents MsfAdd As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtTrayDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayNetWt As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayDiaPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayTotDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayTotNetWt As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayTotDiaPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayTotPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayTotGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtTrayNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ' Laid out here from the form's declarations: no designer layout of this screen came with it.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TxtStnPcs = New System.Windows.Forms.TextBox
        Me.RadioWoScan = New System.Windows.Forms.RadioButton
        Me.Label21 = New System.Windows.Forms.Label
        Me.TxtDiaWt = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.RadioScan = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioAll = New System.Windows.Forms.RadioButton
        Me.TxtStWt = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TxtDiaPcs = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TxtRateId = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtNetWt = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TxtGrsWt = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TxtPieces = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.CboStockGroup = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.CboProduct = New System.Windows.Forms.ComboBox
        Me.CboProductSubGroup = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.ChkConfirm = New System.Windows.Forms.CheckBox
        Me.PhotoPicture = New System.Windows.Forms.PictureBox
        Me.MsfAdd = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtTrayDiaWt = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtTrayNetWt = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtTrayDiaPcs = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtTrayPcs = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TxtTrayGrsWt = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TxtTrayTotDiaWt = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtTrayTotNetWt = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtTrayTotDiaPcs = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtTrayTotPcs = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtTrayTotGrsWt = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtTrayNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtTagNo = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblUserCode = New System.Windows.Forms.Label
        Me.TxtPictName = New System.Windows.Forms.TextBox
        Me.TxtPictPath = New System.Windows.Forms.TextBox
        Me.FrameView = New System.Windows.Forms.Panel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.LblTrans = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.lblSave = New System.Windows.Forms.Label
        Me.lbldelete = New System.Windows.Forms.Label
        Me.imgSave = New System.Windows.Forms.PictureBox
        Me.lbledit = New System.Windows.Forms.Label
        Me.imgDelete = New System.Windows.Forms.PictureBox
        Me.lblnew = New System.Windows.Forms.Label
        Me.lblExit = New System.Windows.Forms.Label
        Me.lblView = New System.Windows.Forms.Label
        Me.imgView = New System.Windows.Forms.PictureBox
        Me.imgExit = New System.Windows.Forms.PictureBox
        Me.imgEdit = New System.Windows.Forms.PictureBox
        Me.imgAdd = New System.Windows.Forms.PictureBox
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MSF = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ChkSummary = New System.Windows.Forms.CheckBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.CboProductGroup = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.cboMetal = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.ChkBranch = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.cmdMain = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.TxtStnPcs.Name = "TxtStnPcs"
        Me.TxtStnPcs.Location = New System.Drawing.Point(8, 8)
        Me.TxtStnPcs.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtStnPcs)
        Me.RadioWoScan.Name = "RadioWoScan"
        Me.RadioWoScan.Location = New System.Drawing.Point(133, 8)
        Me.RadioWoScan.Size = New System.Drawing.Size(120, 21)
        Me.RadioWoScan.Text = "WoScan"
        Me.Controls.Add(Me.RadioWoScan)
        Me.Label21.Name = "Label21"
        Me.Label21.Location = New System.Drawing.Point(258, 8)
        Me.Label21.Size = New System.Drawing.Size(120, 21)
        Me.Label21.Text = "21"
        Me.Controls.Add(Me.Label21)
        Me.TxtDiaWt.Name = "TxtDiaWt"
        Me.TxtDiaWt.Location = New System.Drawing.Point(383, 8)
        Me.TxtDiaWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtDiaWt)
        Me.Label19.Name = "Label19"
        Me.Label19.Location = New System.Drawing.Point(508, 8)
        Me.Label19.Size = New System.Drawing.Size(120, 21)
        Me.Label19.Text = "19"
        Me.Controls.Add(Me.Label19)
        Me.RadioScan.Name = "RadioScan"
        Me.RadioScan.Location = New System.Drawing.Point(633, 8)
        Me.RadioScan.Size = New System.Drawing.Size(120, 21)
        Me.RadioScan.Text = "Scan"
        Me.Controls.Add(Me.RadioScan)
        Me.RadioAll.Name = "RadioAll"
        Me.RadioAll.Location = New System.Drawing.Point(758, 8)
        Me.RadioAll.Size = New System.Drawing.Size(120, 21)
        Me.RadioAll.Text = "All"
        Me.Controls.Add(Me.RadioAll)
        Me.TxtStWt.Name = "TxtStWt"
        Me.TxtStWt.Location = New System.Drawing.Point(883, 8)
        Me.TxtStWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtStWt)
        Me.Label22.Name = "Label22"
        Me.Label22.Location = New System.Drawing.Point(8, 34)
        Me.Label22.Size = New System.Drawing.Size(120, 21)
        Me.Label22.Text = "22"
        Me.Controls.Add(Me.Label22)
        Me.TxtDiaPcs.Name = "TxtDiaPcs"
        Me.TxtDiaPcs.Location = New System.Drawing.Point(133, 34)
        Me.TxtDiaPcs.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtDiaPcs)
        Me.Label23.Name = "Label23"
        Me.Label23.Location = New System.Drawing.Point(258, 34)
        Me.Label23.Size = New System.Drawing.Size(120, 21)
        Me.Label23.Text = "23"
        Me.Controls.Add(Me.Label23)
        Me.TxtRateId.Name = "TxtRateId"
        Me.TxtRateId.Location = New System.Drawing.Point(383, 34)
        Me.TxtRateId.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtRateId)
        Me.Label18.Name = "Label18"
        Me.Label18.Location = New System.Drawing.Point(508, 34)
        Me.Label18.Size = New System.Drawing.Size(120, 21)
        Me.Label18.Text = "18"
        Me.Controls.Add(Me.Label18)
        Me.TxtNetWt.Name = "TxtNetWt"
        Me.TxtNetWt.Location = New System.Drawing.Point(633, 34)
        Me.TxtNetWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtNetWt)
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New System.Drawing.Point(758, 34)
        Me.Label16.Size = New System.Drawing.Size(120, 21)
        Me.Label16.Text = "16"
        Me.Controls.Add(Me.Label16)
        Me.TxtGrsWt.Name = "TxtGrsWt"
        Me.TxtGrsWt.Location = New System.Drawing.Point(883, 34)
        Me.TxtGrsWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtGrsWt)
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(8, 60)
        Me.Label15.Size = New System.Drawing.Size(120, 21)
        Me.Label15.Text = "15"
        Me.Controls.Add(Me.Label15)
        Me.TxtPieces.Name = "TxtPieces"
        Me.TxtPieces.Location = New System.Drawing.Point(133, 60)
        Me.TxtPieces.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtPieces)
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(258, 60)
        Me.Label13.Size = New System.Drawing.Size(120, 21)
        Me.Label13.Text = "13"
        Me.Controls.Add(Me.Label13)
        Me.CboStockGroup.Name = "CboStockGroup"
        Me.CboStockGroup.Location = New System.Drawing.Point(383, 60)
        Me.CboStockGroup.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.CboStockGroup)
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(508, 60)
        Me.Label12.Size = New System.Drawing.Size(120, 21)
        Me.Label12.Text = "12"
        Me.Controls.Add(Me.Label12)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Location = New System.Drawing.Point(633, 60)
        Me.CboBranch.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.CboBranch)
        Me.Label26.Name = "Label26"
        Me.Label26.Location = New System.Drawing.Point(758, 60)
        Me.Label26.Size = New System.Drawing.Size(120, 21)
        Me.Label26.Text = "26"
        Me.Controls.Add(Me.Label26)
        Me.CboProduct.Name = "CboProduct"
        Me.CboProduct.Location = New System.Drawing.Point(883, 60)
        Me.CboProduct.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.CboProduct)
        Me.CboProductSubGroup.Name = "CboProductSubGroup"
        Me.CboProductSubGroup.Location = New System.Drawing.Point(8, 86)
        Me.CboProductSubGroup.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.CboProductSubGroup)
        Me.Label20.Name = "Label20"
        Me.Label20.Location = New System.Drawing.Point(133, 86)
        Me.Label20.Size = New System.Drawing.Size(120, 21)
        Me.Label20.Text = "20"
        Me.Controls.Add(Me.Label20)
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New System.Drawing.Point(258, 86)
        Me.Label17.Size = New System.Drawing.Size(120, 21)
        Me.Label17.Text = "17"
        Me.Controls.Add(Me.Label17)
        Me.ChkConfirm.Name = "ChkConfirm"
        Me.ChkConfirm.Location = New System.Drawing.Point(383, 86)
        Me.ChkConfirm.Size = New System.Drawing.Size(120, 21)
        Me.ChkConfirm.Text = "Confirm"
        Me.Controls.Add(Me.ChkConfirm)
        Me.TxtTrayDiaWt.Name = "TxtTrayDiaWt"
        Me.TxtTrayDiaWt.Location = New System.Drawing.Point(508, 86)
        Me.TxtTrayDiaWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayDiaWt)
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(633, 86)
        Me.Label7.Size = New System.Drawing.Size(120, 21)
        Me.Label7.Text = "7"
        Me.Controls.Add(Me.Label7)
        Me.TxtTrayNetWt.Name = "TxtTrayNetWt"
        Me.TxtTrayNetWt.Location = New System.Drawing.Point(758, 86)
        Me.TxtTrayNetWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayNetWt)
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(883, 86)
        Me.Label8.Size = New System.Drawing.Size(120, 21)
        Me.Label8.Text = "8"
        Me.Controls.Add(Me.Label8)
        Me.TxtTrayDiaPcs.Name = "TxtTrayDiaPcs"
        Me.TxtTrayDiaPcs.Location = New System.Drawing.Point(8, 112)
        Me.TxtTrayDiaPcs.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayDiaPcs)
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(133, 112)
        Me.Label9.Size = New System.Drawing.Size(120, 21)
        Me.Label9.Text = "9"
        Me.Controls.Add(Me.Label9)
        Me.TxtTrayPcs.Name = "TxtTrayPcs"
        Me.TxtTrayPcs.Location = New System.Drawing.Point(258, 112)
        Me.TxtTrayPcs.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayPcs)
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(383, 112)
        Me.Label10.Size = New System.Drawing.Size(120, 21)
        Me.Label10.Text = "10"
        Me.Controls.Add(Me.Label10)
        Me.TxtTrayGrsWt.Name = "TxtTrayGrsWt"
        Me.TxtTrayGrsWt.Location = New System.Drawing.Point(508, 112)
        Me.TxtTrayGrsWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayGrsWt)
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(633, 112)
        Me.Label11.Size = New System.Drawing.Size(120, 21)
        Me.Label11.Text = "11"
        Me.Controls.Add(Me.Label11)
        Me.TxtTrayTotDiaWt.Name = "TxtTrayTotDiaWt"
        Me.TxtTrayTotDiaWt.Location = New System.Drawing.Point(758, 112)
        Me.TxtTrayTotDiaWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayTotDiaWt)
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(883, 112)
        Me.Label6.Size = New System.Drawing.Size(120, 21)
        Me.Label6.Text = "6"
        Me.Controls.Add(Me.Label6)
        Me.TxtTrayTotNetWt.Name = "TxtTrayTotNetWt"
        Me.TxtTrayTotNetWt.Location = New System.Drawing.Point(8, 138)
        Me.TxtTrayTotNetWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayTotNetWt)
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(133, 138)
        Me.Label4.Size = New System.Drawing.Size(120, 21)
        Me.Label4.Text = "4"
        Me.Controls.Add(Me.Label4)
        Me.TxtTrayTotDiaPcs.Name = "TxtTrayTotDiaPcs"
        Me.TxtTrayTotDiaPcs.Location = New System.Drawing.Point(258, 138)
        Me.TxtTrayTotDiaPcs.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayTotDiaPcs)
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(383, 138)
        Me.Label5.Size = New System.Drawing.Size(120, 21)
        Me.Label5.Text = "5"
        Me.Controls.Add(Me.Label5)
        Me.TxtTrayTotPcs.Name = "TxtTrayTotPcs"
        Me.TxtTrayTotPcs.Location = New System.Drawing.Point(508, 138)
        Me.TxtTrayTotPcs.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayTotPcs)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(633, 138)
        Me.Label2.Size = New System.Drawing.Size(120, 21)
        Me.Label2.Text = "2"
        Me.Controls.Add(Me.Label2)
        Me.TxtTrayTotGrsWt.Name = "TxtTrayTotGrsWt"
        Me.TxtTrayTotGrsWt.Location = New System.Drawing.Point(758, 138)
        Me.TxtTrayTotGrsWt.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayTotGrsWt)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(883, 138)
        Me.Label3.Size = New System.Drawing.Size(120, 21)
        Me.Label3.Text = "3"
        Me.Controls.Add(Me.Label3)
        Me.TxtTrayNo.Name = "TxtTrayNo"
        Me.TxtTrayNo.Location = New System.Drawing.Point(8, 164)
        Me.TxtTrayNo.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTrayNo)
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(133, 164)
        Me.Label1.Size = New System.Drawing.Size(120, 21)
        Me.Label1.Text = "1"
        Me.Controls.Add(Me.Label1)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Location = New System.Drawing.Point(258, 164)
        Me.TxtTagNo.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtTagNo)
        Me.Label14.Name = "Label14"
        Me.Label14.Location = New System.Drawing.Point(383, 164)
        Me.Label14.Size = New System.Drawing.Size(120, 21)
        Me.Label14.Text = "14"
        Me.Controls.Add(Me.Label14)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Location = New System.Drawing.Point(508, 164)
        Me.lblUserName.Size = New System.Drawing.Size(120, 21)
        Me.lblUserName.Text = "UserName"
        Me.Controls.Add(Me.lblUserName)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Location = New System.Drawing.Point(633, 164)
        Me.lblUserCode.Size = New System.Drawing.Size(120, 21)
        Me.lblUserCode.Text = "UserCode"
        Me.Controls.Add(Me.lblUserCode)
        Me.TxtPictName.Name = "TxtPictName"
        Me.TxtPictName.Location = New System.Drawing.Point(758, 164)
        Me.TxtPictName.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtPictName)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Location = New System.Drawing.Point(883, 164)
        Me.TxtPictPath.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtPictPath)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(8, 190)
        Me.TextBox1.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TextBox1)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Location = New System.Drawing.Point(133, 190)
        Me.LblTrans.Size = New System.Drawing.Size(120, 21)
        Me.LblTrans.Text = "Trans"
        Me.Controls.Add(Me.LblTrans)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.Location = New System.Drawing.Point(258, 190)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.TxtOper_Pass)
        Me.Label42.Name = "Label42"
        Me.Label42.Location = New System.Drawing.Point(383, 190)
        Me.Label42.Size = New System.Drawing.Size(120, 21)
        Me.Label42.Text = "42"
        Me.Controls.Add(Me.Label42)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Location = New System.Drawing.Point(508, 190)
        Me.lblSave.Size = New System.Drawing.Size(120, 21)
        Me.lblSave.Text = "Save"
        Me.Controls.Add(Me.lblSave)
        Me.lbldelete.Name = "lbldelete"
        Me.lbldelete.Location = New System.Drawing.Point(633, 190)
        Me.lbldelete.Size = New System.Drawing.Size(120, 21)
        Me.lbldelete.Text = "delete"
        Me.Controls.Add(Me.lbldelete)
        Me.lbledit.Name = "lbledit"
        Me.lbledit.Location = New System.Drawing.Point(758, 190)
        Me.lbledit.Size = New System.Drawing.Size(120, 21)
        Me.lbledit.Text = "edit"
        Me.Controls.Add(Me.lbledit)
        Me.lblnew.Name = "lblnew"
        Me.lblnew.Location = New System.Drawing.Point(883, 190)
        Me.lblnew.Size = New System.Drawing.Size(120, 21)
        Me.lblnew.Text = "new"
        Me.Controls.Add(Me.lblnew)
        Me.lblExit.Name = "lblExit"
        Me.lblExit.Location = New System.Drawing.Point(8, 216)
        Me.lblExit.Size = New System.Drawing.Size(120, 21)
        Me.lblExit.Text = "Exit"
        Me.Controls.Add(Me.lblExit)
        Me.lblView.Name = "lblView"
        Me.lblView.Location = New System.Drawing.Point(133, 216)
        Me.lblView.Size = New System.Drawing.Size(120, 21)
        Me.lblView.Text = "View"
        Me.Controls.Add(Me.lblView)
        Me.ChkSummary.Name = "ChkSummary"
        Me.ChkSummary.Location = New System.Drawing.Point(258, 216)
        Me.ChkSummary.Size = New System.Drawing.Size(120, 21)
        Me.ChkSummary.Text = "Summary"
        Me.Controls.Add(Me.ChkSummary)
        Me.Label24.Name = "Label24"
        Me.Label24.Location = New System.Drawing.Point(383, 216)
        Me.Label24.Size = New System.Drawing.Size(120, 21)
        Me.Label24.Text = "24"
        Me.Controls.Add(Me.Label24)
        Me.CboProductGroup.Name = "CboProductGroup"
        Me.CboProductGroup.Location = New System.Drawing.Point(508, 216)
        Me.CboProductGroup.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.CboProductGroup)
        Me.Label30.Name = "Label30"
        Me.Label30.Location = New System.Drawing.Point(633, 216)
        Me.Label30.Size = New System.Drawing.Size(120, 21)
        Me.Label30.Text = "30"
        Me.Controls.Add(Me.Label30)
        Me.cboMetal.Name = "cboMetal"
        Me.cboMetal.Location = New System.Drawing.Point(758, 216)
        Me.cboMetal.Size = New System.Drawing.Size(120, 21)
        Me.Controls.Add(Me.cboMetal)
        Me.Label28.Name = "Label28"
        Me.Label28.Location = New System.Drawing.Point(883, 216)
        Me.Label28.Size = New System.Drawing.Size(120, 21)
        Me.Label28.Text = "28"
        Me.Controls.Add(Me.Label28)
        Me.ChkBranch.Name = "ChkBranch"
        Me.ChkBranch.Location = New System.Drawing.Point(8, 242)
        Me.ChkBranch.Size = New System.Drawing.Size(120, 21)
        Me.ChkBranch.Text = "Branch"
        Me.Controls.Add(Me.ChkBranch)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(133, 242)
        Me.Button1.Size = New System.Drawing.Size(120, 21)
        Me.Button1.Text = "Button1"
        Me.Controls.Add(Me.Button1)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Location = New System.Drawing.Point(258, 242)
        Me.CmdView.Size = New System.Drawing.Size(120, 21)
        Me.CmdView.Text = "View"
        Me.Controls.Add(Me.CmdView)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.Location = New System.Drawing.Point(383, 242)
        Me.cmdMain.Size = New System.Drawing.Size(120, 21)
        Me.cmdMain.Text = "Main"
        Me.Controls.Add(Me.cmdMain)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Location = New System.Drawing.Point(508, 242)
        Me.CmdExit.Size = New System.Drawing.Size(120, 21)
        Me.CmdExit.Text = "Exit"
        Me.Controls.Add(Me.CmdExit)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Location = New System.Drawing.Point(633, 242)
        Me.CmdDelete.Size = New System.Drawing.Size(120, 21)
        Me.CmdDelete.Text = "Delete"
        Me.Controls.Add(Me.CmdDelete)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Location = New System.Drawing.Point(758, 242)
        Me.CmdEdit.Size = New System.Drawing.Size(120, 21)
        Me.CmdEdit.Text = "Edit"
        Me.Controls.Add(Me.CmdEdit)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Location = New System.Drawing.Point(883, 242)
        Me.CmdSave.Size = New System.Drawing.Size(120, 21)
        Me.CmdSave.Text = "Save"
        Me.Controls.Add(Me.CmdSave)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Location = New System.Drawing.Point(8, 268)
        Me.CmdAdd.Size = New System.Drawing.Size(120, 21)
        Me.CmdAdd.Text = "Add"
        Me.Controls.Add(Me.CmdAdd)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Location = New System.Drawing.Point(8, 302)
        Me.PictureBox1.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.PictureBox1)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Location = New System.Drawing.Point(343, 302)
        Me.PhotoPicture.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.PhotoPicture)
        Me.MsfAdd.Name = "MsfAdd"
        Me.MsfAdd.Location = New System.Drawing.Point(678, 302)
        Me.MsfAdd.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.MsfAdd)
        Me.imgSave.Name = "imgSave"
        Me.imgSave.Location = New System.Drawing.Point(8, 512)
        Me.imgSave.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.imgSave)
        Me.imgDelete.Name = "imgDelete"
        Me.imgDelete.Location = New System.Drawing.Point(343, 512)
        Me.imgDelete.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.imgDelete)
        Me.imgView.Name = "imgView"
        Me.imgView.Location = New System.Drawing.Point(678, 512)
        Me.imgView.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.imgView)
        Me.imgExit.Name = "imgExit"
        Me.imgExit.Location = New System.Drawing.Point(8, 722)
        Me.imgExit.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.imgExit)
        Me.imgEdit.Name = "imgEdit"
        Me.imgEdit.Location = New System.Drawing.Point(343, 722)
        Me.imgEdit.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.imgEdit)
        Me.imgAdd.Name = "imgAdd"
        Me.imgAdd.Location = New System.Drawing.Point(678, 722)
        Me.imgAdd.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.imgAdd)
        Me.MSF.Name = "MSF"
        Me.MSF.Location = New System.Drawing.Point(8, 932)
        Me.MSF.Size = New System.Drawing.Size(330, 200)
        Me.Controls.Add(Me.MSF)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Location = New System.Drawing.Point(8, 1142)
        Me.Panel1.Size = New System.Drawing.Size(24, 8)
        Me.Controls.Add(Me.Panel1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Location = New System.Drawing.Point(38, 1142)
        Me.GroupBox1.Size = New System.Drawing.Size(24, 8)
        Me.Controls.Add(Me.GroupBox1)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Location = New System.Drawing.Point(68, 1142)
        Me.FrameView.Size = New System.Drawing.Size(24, 8)
        Me.Controls.Add(Me.FrameView)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Location = New System.Drawing.Point(98, 1142)
        Me.GroupBox2.Size = New System.Drawing.Size(24, 8)
        Me.Controls.Add(Me.GroupBox2)
        Me.ClientSize = New System.Drawing.Size(1010, 1172)
        Me.Name = "FrmTagedScan"
        Me.Text = "FrmTagedScan"
        Me.ResumeLayout(False)
    End Sub
End Class
