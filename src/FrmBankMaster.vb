''' <summary>
''' Bank and card master (BankMaster): each bank's ledger (BankAcCode), the kind of payment it
''' takes (flag: R card, CH cheque, Q/O/DD/NE/RT other modes) and its commission.
''' </summary>
Public Class FrmBankMaster
    ''' <summary>
    ''' Keeps the BankMaster rows in one grid: the view query fills it, shared master helpers edit
    ''' it, and saving hands it to MasterSave with the table, its Code key and the BankName and
    ''' Active columns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmBankMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Banks with Active N are left out, but a null Active still counts as active; SNo is a
        ' constant 0.
        MasterView(Msf, "Select 0 SNo,BankName,Code Code,BankAcCode,flag,CommPer,Commission,Active from BankMaster where isnull(Active,'')<>'N' order by BankName")
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The grid is read again only when MasterSave returns True.
        If MasterSave(Msf, "BankMaster", "Code", "BankName", "Active") Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
