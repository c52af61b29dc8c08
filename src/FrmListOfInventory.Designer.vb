<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmListOfInventory
    Inherits System.Windows.Forms.Form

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmListOfInventory))
        Me.ProductList = New System.Windows.Forms.TreeView()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdModify = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdPeint = New System.Windows.Forms.Button()
        Me.cmdExpand = New System.Windows.Forms.Button()
        Me.cmdCollapse = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ProductList
        '
        Me.ProductList.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductList.Location = New System.Drawing.Point(2, 36)
        Me.ProductList.Name = "ProductList"
        Me.ProductList.Size = New System.Drawing.Size(678, 528)
        Me.ProductList.TabIndex = 0
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAdd.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(257, 5)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(84, 30)
        Me.cmdAdd.TabIndex = 17
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRefresh.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRefresh.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.Color.Blue
        Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.Location = New System.Drawing.Point(1, 5)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(84, 30)
        Me.cmdRefresh.TabIndex = 18
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Blue
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.Location = New System.Drawing.Point(597, 5)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(84, 30)
        Me.cmdClose.TabIndex = 19
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdModify
        '
        Me.cmdModify.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdModify.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdModify.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdModify.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdModify.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModify.ForeColor = System.Drawing.Color.Blue
        Me.cmdModify.Image = CType(resources.GetObject("cmdModify.Image"), System.Drawing.Image)
        Me.cmdModify.Location = New System.Drawing.Point(342, 5)
        Me.cmdModify.Name = "cmdModify"
        Me.cmdModify.Size = New System.Drawing.Size(84, 30)
        Me.cmdModify.TabIndex = 16
        Me.cmdModify.Text = "Modify"
        Me.cmdModify.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExport.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExport.ForeColor = System.Drawing.Color.Blue
        Me.cmdExport.Image = CType(resources.GetObject("cmdExport.Image"), System.Drawing.Image)
        Me.cmdExport.Location = New System.Drawing.Point(512, 5)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(84, 30)
        Me.cmdExport.TabIndex = 15
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'cmdPeint
        '
        Me.cmdPeint.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdPeint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPeint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPeint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPeint.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPeint.ForeColor = System.Drawing.Color.Blue
        Me.cmdPeint.Image = CType(resources.GetObject("cmdPeint.Image"), System.Drawing.Image)
        Me.cmdPeint.Location = New System.Drawing.Point(427, 5)
        Me.cmdPeint.Name = "cmdPeint"
        Me.cmdPeint.Size = New System.Drawing.Size(84, 30)
        Me.cmdPeint.TabIndex = 14
        Me.cmdPeint.Text = "Print"
        Me.cmdPeint.UseVisualStyleBackColor = False
        '
        'cmdExpand
        '
        Me.cmdExpand.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExpand.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExpand.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdExpand.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExpand.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExpand.ForeColor = System.Drawing.Color.Blue
        Me.cmdExpand.Image = CType(resources.GetObject("cmdExpand.Image"), System.Drawing.Image)
        Me.cmdExpand.Location = New System.Drawing.Point(86, 5)
        Me.cmdExpand.Name = "cmdExpand"
        Me.cmdExpand.Size = New System.Drawing.Size(84, 30)
        Me.cmdExpand.TabIndex = 20
        Me.cmdExpand.Text = "Expand"
        Me.cmdExpand.UseVisualStyleBackColor = False
        '
        'cmdCollapse
        '
        Me.cmdCollapse.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdCollapse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCollapse.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdCollapse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCollapse.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCollapse.ForeColor = System.Drawing.Color.Blue
        Me.cmdCollapse.Image = CType(resources.GetObject("cmdCollapse.Image"), System.Drawing.Image)
        Me.cmdCollapse.Location = New System.Drawing.Point(171, 5)
        Me.cmdCollapse.Name = "cmdCollapse"
        Me.cmdCollapse.Size = New System.Drawing.Size(85, 30)
        Me.cmdCollapse.TabIndex = 21
        Me.cmdCollapse.Text = "Collapse"
        Me.cmdCollapse.UseVisualStyleBackColor = False
        '
        'FrmListOfInventory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.OBVITO.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(685, 562)
        Me.Controls.Add(Me.cmdCollapse)
        Me.Controls.Add(Me.cmdExpand)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdModify)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdPeint)
        Me.Controls.Add(Me.ProductList)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmListOfInventory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LIST OF INVENTORY"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProductList As System.Windows.Forms.TreeView
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdModify As System.Windows.Forms.Button
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdPeint As System.Windows.Forms.Button
    Friend WithEvents cmdExpand As System.Windows.Forms.Button
    Friend WithEvents cmdCollapse As System.Windows.Forms.Button
End Class
