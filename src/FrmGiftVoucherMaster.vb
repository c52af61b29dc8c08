''' <summary>
''' Gift voucher master (GiftVoucher): each voucher by its ID, the customer it is given to, its
''' last day and days; the sales bill adjusts it by VoucherID.
''' </summary>
Public Class FrmGiftVoucherMaster
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmGiftVoucherMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        MasterView(Msf, "Select 0 SNo,VoucherID,VoucherID Code,CusCode,TODATE,DaysV from GiftVoucher where isnull(de,'')<>'Y' order by VoucherID")
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If MasterSave(Msf, "GiftVoucher", "VoucherID", "VoucherID", "de") Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
