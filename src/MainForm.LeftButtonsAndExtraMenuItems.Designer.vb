Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents TblRcmd1 As System.Windows.Forms.Button
    Friend WithEvents TblLeft As System.Windows.Forms.TableLayoutPanel
    Public WithEvents TblLcmd15 As System.Windows.Forms.Button
    Public WithEvents TblLcmd14 As System.Windows.Forms.Button
    Public WithEvents TblLcmd13 As System.Windows.Forms.Button
    Public WithEvents TblLcmd12 As System.Windows.Forms.Button
    Public WithEvents TblLcmd11 As System.Windows.Forms.Button
    Public WithEvents TblLcmd10 As System.Windows.Forms.Button
    Public WithEvents TblLcmd9 As System.Windows.Forms.Button
    Public WithEvents TblLcmd8 As System.Windows.Forms.Button
    Public WithEvents TblLcmd7 As System.Windows.Forms.Button
    Public WithEvents TblLcmd6 As System.Windows.Forms.Button
    Public WithEvents TblLcmd5 As System.Windows.Forms.Button
    Public WithEvents TblLcmd4 As System.Windows.Forms.Button
    Public WithEvents TblLcmd3 As System.Windows.Forms.Button
    Public WithEvents TblLcmd2 As System.Windows.Forms.Button
    Public WithEvents TblLcmd1 As System.Windows.Forms.Button
    Public WithEvents ButNormal As System.Windows.Forms.Button
    Public WithEvents ButFocus2 As System.Windows.Forms.Button
    Public WithEvents ButFocus1 As System.Windows.Forms.Button
    Public WithEvents ButFocus As System.Windows.Forms.Button
    Public WithEvents ButImage As System.Windows.Forms.Button
    Friend WithEvents MnuUserMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRackPrint As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAccountsReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDeliveryChallan As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesReportWeightRangeWise As System.Windows.Forms.MenuItem
    Friend WithEvents MnuJournalAccounts As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCreditNote As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDebitNote As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOrnamentMetalEntryReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCategoryWisePurchaseReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRelease As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGiftIssueNew As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGiftCouponReport As System.Windows.Forms.MenuItem
End Class
