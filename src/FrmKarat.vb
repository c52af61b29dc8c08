''' <summary>
''' Karat master (KARAT): the karats that sales rate settings and stock types are priced by, with
''' their order and Active.
''' </summary>
Public Class FrmKarat
    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm, so the child always opens inside
    ''' a visible parent window.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmKarat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Loading fills the grid at once, by the same path the View button uses.
        Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Rows with Active 'N' are hidden, and a NULL Active counts as active through isnull. SNo
        ' is a constant 0 placeholder column.
        MasterView(Msf, "Select 0 SNo,KaratName,Karat_Code Code,KaratOrder,Active from KARAT where isnull(Active,'')<>'N' order by KaratOrder,KaratName")
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The grid is reloaded only when MasterSave reports success, so a failed save leaves the
        ' edited rows on screen.
        If MasterSave(Msf, "KARAT", "Karat_Code", "KaratName", "Active") Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
