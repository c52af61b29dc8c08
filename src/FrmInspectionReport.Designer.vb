<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInspectionReport
    Inherits System.Windows.Forms.Form

    ' The approval report had its declarations (FrmInspectionReport.vb) and code but no layout:
    ' this InitializeComponent creates every declared control. The filters sit on Panel1 in the
    ' order their Enter keys move through them (metal, branch, counter, tag type, category,
    ' product, sub product, size, days, dates), as the other issue report lays out the same ones,
    ' with the party, its cell search and address list, the ticks and the buttons; the grid
    ' below.

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.cboMetal = New System.Windows.Forms.ComboBox
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.CboPCounter = New System.Windows.Forms.ComboBox
        Me.CboTagType = New System.Windows.Forms.ComboBox
        Me.CboCategory = New System.Windows.Forms.ComboBox
        Me.CboProName = New System.Windows.Forms.ComboBox
        Me.CboSubProName = New System.Windows.Forms.ComboBox
        Me.CboSize = New System.Windows.Forms.ComboBox
        Me.TxtCellSearch = New System.Windows.Forms.ComboBox
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.TxtDays = New System.Windows.Forms.TextBox
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.ChkNil = New System.Windows.Forms.CheckBox
        Me.ChkDetails = New System.Windows.Forms.CheckBox
        Me.ChkPartyBreakUp = New System.Windows.Forms.CheckBox
        Me.LstName = New System.Windows.Forms.ListView
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SKTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        With Me.Label3 : .Name = "Label3" : .Text = "Metal" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(7, 11) : End With
        With Me.Label26 : .Name = "Label26" : .Text = "Branch" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(7, 43) : End With
        With Me.Label12 : .Name = "Label12" : .Text = "Counter" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(7, 75) : End With
        With Me.Label13 : .Name = "Label13" : .Text = "TagType" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(7, 107) : End With
        With Me.Label2 : .Name = "Label2" : .Text = "Category" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(7, 139) : End With
        With Me.Label17 : .Name = "Label17" : .Text = "Product" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(290, 11) : End With
        With Me.Label20 : .Name = "Label20" : .Text = "SubProduct" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(290, 43) : End With
        With Me.Label45 : .Name = "Label45" : .Text = "Size" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(290, 75) : End With
        With Me.Label4 : .Name = "Label4" : .Text = "Days" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(290, 107) : End With
        With Me.Label42 : .Name = "Label42" : .Text = "From Date" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(635, 11) : End With
        With Me.Label47 : .Name = "Label47" : .Text = "To Date" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(635, 43) : End With
        With Me.Label1 : .Name = "Label1" : .Text = "Cell No" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(635, 75) : End With
        With Me.Label9 : .Name = "Label9" : .Text = "Party" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(635, 107) : End With
        With Me.cboMetal : .Name = "cboMetal" : .Location = New System.Drawing.Point(75, 8) : .Size = New System.Drawing.Size(205, 23) : .TabIndex = 0 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.CboBranch : .Name = "CboBranch" : .Location = New System.Drawing.Point(75, 40) : .Size = New System.Drawing.Size(205, 23) : .TabIndex = 1 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.CboPCounter : .Name = "CboPCounter" : .Location = New System.Drawing.Point(75, 72) : .Size = New System.Drawing.Size(205, 23) : .TabIndex = 2 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.CboTagType : .Name = "CboTagType" : .Location = New System.Drawing.Point(75, 104) : .Size = New System.Drawing.Size(205, 23) : .TabIndex = 3 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.CboCategory : .Name = "CboCategory" : .Location = New System.Drawing.Point(75, 136) : .Size = New System.Drawing.Size(205, 23) : .TabIndex = 4 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.CboProName : .Name = "CboProName" : .Location = New System.Drawing.Point(375, 8) : .Size = New System.Drawing.Size(250, 23) : .TabIndex = 5 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.CboSubProName : .Name = "CboSubProName" : .Location = New System.Drawing.Point(375, 40) : .Size = New System.Drawing.Size(250, 23) : .TabIndex = 6 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.CboSize : .Name = "CboSize" : .Location = New System.Drawing.Point(375, 72) : .Size = New System.Drawing.Size(250, 23) : .TabIndex = 7 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.TxtDays : .Name = "TxtDays" : .Location = New System.Drawing.Point(375, 104) : .Size = New System.Drawing.Size(60, 23) : .TabIndex = 8 : End With
        With Me.DtpFrDate : .Name = "DtpFrDate" : .Location = New System.Drawing.Point(705, 8) : .Size = New System.Drawing.Size(140, 23) : .TabIndex = 9 : .Format = System.Windows.Forms.DateTimePickerFormat.Custom : .CustomFormat = "dd/MMM/yyyy" : End With
        With Me.DtpToDate : .Name = "DtpToDate" : .Location = New System.Drawing.Point(705, 40) : .Size = New System.Drawing.Size(140, 23) : .TabIndex = 10 : .Format = System.Windows.Forms.DateTimePickerFormat.Custom : .CustomFormat = "dd/MMM/yyyy" : End With
        With Me.TxtCellSearch : .Name = "TxtCellSearch" : .Location = New System.Drawing.Point(705, 72) : .Size = New System.Drawing.Size(140, 23) : .TabIndex = 11 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.CmbParty : .Name = "CmbParty" : .Location = New System.Drawing.Point(705, 104) : .Size = New System.Drawing.Size(298, 23) : .TabIndex = 12 : .FlatStyle = System.Windows.Forms.FlatStyle.Popup : End With
        With Me.ChkNil : .Name = "ChkNil" : .Text = "Nil" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(290, 140) : .TabIndex = 13 : End With
        With Me.ChkDetails : .Name = "ChkDetails" : .Text = "Details" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(360, 140) : .TabIndex = 14 : End With
        With Me.ChkPartyBreakUp : .Name = "ChkPartyBreakUp" : .Text = "Party BreakUp" : .AutoSize = True : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(450, 140) : .TabIndex = 15 : End With
        With Me.LstName : .Name = "LstName" : .View = System.Windows.Forms.View.Details : .Location = New System.Drawing.Point(853, 8) : .Size = New System.Drawing.Size(150, 87) : .TabStop = False : End With
        With Me.CmdView : .Name = "CmdView" : .Text = "&View" : .Enabled = False : .FlatStyle = System.Windows.Forms.FlatStyle.Flat : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(815, 134) : .Size = New System.Drawing.Size(91, 31) : .TabIndex = 16 : End With
        With Me.CmdExit : .Name = "CmdExit" : .Text = "E&xit" : .FlatStyle = System.Windows.Forms.FlatStyle.Flat : .ForeColor = System.Drawing.Color.Blue : .Location = New System.Drawing.Point(912, 134) : .Size = New System.Drawing.Size(91, 31) : .TabIndex = 17 : End With
        With Me.Panel1 : .Name = "Panel1" : .BackColor = System.Drawing.Color.Transparent : .Location = New System.Drawing.Point(3, 4) : .Size = New System.Drawing.Size(1008, 170) : .TabIndex = 0 : End With
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.Label26, Me.Label12, Me.Label13, Me.Label2, Me.Label17, Me.Label20, Me.Label45, Me.Label4, Me.Label42, Me.Label47, Me.Label1, Me.Label9, Me.cboMetal, Me.CboBranch, Me.CboPCounter, Me.CboTagType, Me.CboCategory, Me.CboProName, Me.CboSubProName, Me.CboSize, Me.TxtDays, Me.DtpFrDate, Me.DtpToDate, Me.TxtCellSearch, Me.CmbParty, Me.ChkNil, Me.ChkDetails, Me.ChkPartyBreakUp, Me.LstName, Me.CmdView, Me.CmdExit})
        With Me.Msf : .Name = "Msf" : .AllowEditing = False : .BackColor = System.Drawing.Color.White : .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row : .Location = New System.Drawing.Point(3, 178) : .Size = New System.Drawing.Size(1008, 382) : .TabIndex = 1 : End With
        Me.SKTimer.Interval = 1000
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 563)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Msf)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmInspectionReport"
        Me.Text = "APPROVAL REPORT"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
