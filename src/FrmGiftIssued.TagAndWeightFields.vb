' Finds an item by tag number, fills the issue fields and then saves. Enter on the tag box first
' searches Taged for an unissued tag. If none is found, it searches NonTaged for a tag whose
' received pieces still exceed its issued pieces. Either hit fills rate, pieces, weights, product
' and sub-product, then passes the same key event to the sub-product's Enter handler. StrNonTag
' records which search matched, and Escape calls SaveTran.
Imports System.Data.OleDb
Partial Public Class FrmGiftIssued
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to "N" before the tagged search and to "Y" before the non-tagged search. It decides
    ''' whether TxtWt is overwritten with the gross weight.
    ''' </summary>
    Dim StrNonTag As String = ""
    Dim StockCategoryRep As Object = "N"
    Dim cuspurity As Double = 0

    ' Not made here: this screen never uses them, and Mono's OleDb cannot make a connection or
    ' a command builder (it throws, and so does the finalizer of the half-made object).
    Public Con As OleDbConnection
    Public Ada1 As New OleDbDataAdapter
    Public cmd1 As OleDbCommandBuilder
    Public Dt1 As New DataTable

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is set before the main window is shown, so this screen opens inside it.
        MdiParent = MainForm
        MainForm.Show()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub TxtTagNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtTagNo.Text) = "" Then MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "R.Anand") : Exit Sub
            ' Single quotes are doubled because the tag is joined into SQL text rather than passed
            ' as a parameter.
            Dim TagNo As String = Replace(Trim(TxtTagNo.Text), "'", "''")
            Dim n As Integer = 0
            ' Pieces and weight are cleared first, so a tag that matches nothing leaves them
            ' empty.
            StrNonTag = "N" : TxtPieces.Text = "" : TxtGrsWt.Text = ""
            ' A row with no IDate is a tag not yet issued.
            Dim rs As SqlClient.SqlDataReader = conset.SKDATA("select * from Taged where TAgId='" & TagNo & "' and isnull(IDate,'')='' ", conset.TranCon)
            ' Only the first row is used: the body closes the reader and exits after one pass.
            While rs.Read
                TxtRate.Text = Val(rs("RateId") & "")
                Dim Procode As Integer = Val(rs("Procode") & "")
                Dim subcode As Integer = Val(rs("Subcode") & "")
                TxtPieces.Text = Val(rs("Pieces") & "")
                TxtGrsWt.Text = Val(rs("GrsWeight") & "")
                ' StrNonTag is "N" on this path, so TxtWt takes the gross weight.
                If UCase(Trim(StrNonTag)) <> "Y" Then TxtWt.Text = Val(rs("GrsWeight") & "")
                CmbProduct = FillComboBox1(CmbProduct, "Select ProName Name, Procode Code from Product where Procode=" & Procode, MainCon, "", 1)
                If CmbProduct.Items.Count > 0 Then CmbProduct.Text = CmbProduct.Items(0)
                CmbSubProduct = FillComboBox1(CmbSubProduct, "Select SubProName Name, Subcode Code from SubProduct where Subcode=" & subcode, MainCon, "", 1)
                If CmbSubProduct.Items.Count > 0 Then CmbSubProduct.Text = CmbSubProduct.Items(0)
                ' Forwarding the same Enter event lets the sub-product's handler continue the
                ' entry flow.
                CmbSubProduct_KeyDown(CmbSubProduct, e)
                TxtPieces.Focus()
                rs.Close()
                Exit Sub
            End While
            rs.Close()
            ' n is still 0 here, so the non-tagged search always runs when no tagged row was read.
            If n = 0 Then
                StrNonTag = "Y"
                n = n + 1
                ' Pieces, gross weight and net weight are the tag's receipts (RecIss 'R') minus
                ' its other rows, skipping rows with De 'Y'. The HAVING clause keeps the tag only
                ' while its piece balance is above zero. For example, 5 received and 3 issued
                ' gives 2 pieces, while 5 received and 5 issued returns no row and ends in
                ' "Invalid Gift Product".
                rs = conset.SKDATA("Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' group by TagId) Pieces,(Select Top 1 RateID from " & TRANDB & ".Dbo.NonTaged T where T.tagid='" & TagNo & "' and isnull(RateID,0)<>0 and RecIss='R' and isnull(T.De,'')<>'Y') RateID,(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' group by TagId) GrsWeight,(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' group by TagId) NetWeight,S.SubProName,S.ProCode,T.SubCode from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)", conset.TranCon)
                While rs.Read
                    TxtRate.Text = Val(rs("RateId") & "")
                    Dim Procode As Integer = Val(rs("Procode") & "")
                    Dim subcode As Integer = Val(rs("Subcode") & "")
                    TxtPieces.Text = Val(rs("Pieces") & "")
                    TxtGrsWt.Text = Val(rs("GrsWeight") & "")
                    ' StrNonTag is "Y" on this path, so a weight already typed in TxtWt is kept.
                    If UCase(Trim(StrNonTag)) <> "Y" Then TxtWt.Text = Val(rs("GrsWeight") & "")
                    CmbProduct = FillComboBox1(CmbProduct, "Select ProName Name, Procode Code from Product where Procode=" & Procode, MainCon, "", 1)
                    If CmbProduct.Items.Count > 0 Then CmbProduct.Text = CmbProduct.Items(0)
                    CmbSubProduct = FillComboBox1(CmbSubProduct, "Select SubProName Name, Subcode Code from SubProduct where Subcode=" & subcode, MainCon, "", 1)
                    If CmbSubProduct.Items.Count > 0 Then CmbSubProduct.Text = CmbSubProduct.Items(0)
                    CmbSubProduct_KeyDown(CmbSubProduct, e)
                    TxtPieces.Focus()
                    rs.Close()
                    Exit Sub
                End While
                rs.Close()
                MsgBox("Invalid Gift Product")
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape on the tag box saves the entries made so far.
            SaveTran()
        End If
    End Sub

    Private Sub TxtTagNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTagNo.KeyPress
        ' Each typed character is upper-cased, so tags are entered in capitals.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWt.KeyDown
        ' Enter on the weight runs the rate box's Enter handling directly, so the same next step
        ' follows.
        If e.KeyCode = Keys.Enter Then TxtRate_KeyDown(TxtRate, e)
    End Sub

    Private Sub TxtWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboScheme_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboScheme.SelectedIndexChanged

    End Sub


End Class
