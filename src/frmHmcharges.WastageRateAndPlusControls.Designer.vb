Partial Class frmHmcharges
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents ChkStockUpDate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TxtToWt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasFix As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPcs As System.Windows.Forms.TextBox
    Friend WithEvents CboWas As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TxtFrWt As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents ChkMaster As System.Windows.Forms.CheckBox
    Public WithEvents CmdPlus As System.Windows.Forms.Button
    Friend WithEvents CboHMPlus As System.Windows.Forms.ComboBox
    Friend WithEvents TxtHMPlus As System.Windows.Forms.TextBox
    Friend WithEvents CboMCPlus As System.Windows.Forms.ComboBox
    Friend WithEvents TxtMCPlus As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPlus As System.Windows.Forms.TextBox
    Friend WithEvents CboWasPlus As System.Windows.Forms.ComboBox
    Friend WithEvents ChkStock As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LstTagType As System.Windows.Forms.CheckedListBox
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ListSubProduct As System.Windows.Forms.ListView
    Friend WithEvents ListProduct As System.Windows.Forms.ListView
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
End Class
