' FrmBarcodeBulk: the bulk barcode dialog that the tagging, transfer, estimate and other-issue
' screens open with ShowDialog. The operator scans or types tag numbers; each tag in stock (in
' Taged, not issued, not deleted) is listed with Sele = Y; Space on a row takes it out or back in.
' Ok hands the list to MainForm.MsfTaged, where the callers read the TagID of every row whose
' Sele is Y; Close hands on an empty list.
Imports System.Data.SqlClient
Partial Public Class FrmBarcodeBulk
    Inherits System.Windows.Forms.Form

    Private Tags As DataTable

    Private Sub FrmBarcodeBulk_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CmdClear_Click(CmdClear, EventArgs.Empty)
    End Sub

    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        Tags = New DataTable
        Tags.Columns.Add("Sele", GetType(String))
        Tags.Columns.Add("TagID", GetType(String))
        Tags.Columns.Add("SubProName", GetType(String))
        Tags.Columns.Add("Pieces", GetType(Double))
        Tags.Columns.Add("GrsWeight", GetType(Double))
        Tags.Columns.Add("NetWeight", GetType(Double))
        ShowTags()
        TxtTagNo.Text = ""
        TxtTagNo.Focus()
    End Sub

    Private Sub ShowTags()
        Msf.DataSource = Nothing
        Msf.DataSource = Tags
        Dim n As Integer = 0
        For Each r As DataRow In Tags.Rows
            If Trim(r("Sele") & "") = "Y" Then n = n + 1
        Next
        LblCount.Text = "Selected : " & n & " of " & Tags.Rows.Count
    End Sub

    ''' <summary>Enter lists the scanned tag when it is in stock and not listed yet.</summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim TagNo As String = UCase(Trim(TxtTagNo.Text))
        If TagNo = "" Then Exit Sub
        For Each r As DataRow In Tags.Rows
            If UCase(Trim(r("TagID") & "")) = TagNo Then
                MsgBox("This TagNo Already Exist")
                TxtTagNo.SelectAll()
                Exit Sub
            End If
        Next
        Dim Cmd As SqlCommand = SKCommand("select TagID,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=T.SubCode) SubProName,Pieces,GrsWeight,NetWeight from Taged T with (nolock) where TagID=@TagID and isnull(De,'')<>'Y' and isnull(IDate,'')=''", TranCon)
        Cmd.Parameters.AddWithValue("@TagID", TagNo)
        Dim Found As Boolean = False
        Using Rd As SqlDataReader = Cmd.ExecuteReader()
            If Rd.Read Then
                Tags.Rows.Add("Y", Trim(Rd("TagID") & ""), Trim(Rd("SubProName") & ""), Val(Rd("Pieces") & ""), Val(Rd("GrsWeight") & ""), Val(Rd("NetWeight") & ""))
                Found = True
            End If
        End Using
        If Not Found Then
            MsgBox("Invalid TagNo")
            TxtTagNo.SelectAll()
            Exit Sub
        End If
        ShowTags()
        TxtTagNo.Text = ""
        TxtTagNo.Focus()
    End Sub

    ''' <summary>Space takes the current tag out of the selection or puts it back.</summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Space AndAlso Msf.Row >= 1 AndAlso Msf.Row <= Tags.Rows.Count Then
            Dim r As DataRow = Tags.Rows(Msf.Row - 1)
            r("Sele") = If(Trim(r("Sele") & "") = "Y", "", "Y")
            Dim Row As Integer = Msf.Row
            ShowTags()
            Msf.Row = Row
        ElseIf e.KeyCode = Keys.Escape Then
            TxtTagNo.Focus()
        End If
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        MainForm.MsfTaged.DataSource = Nothing
        MainForm.MsfTaged.DataSource = Tags.Copy()
        Me.Close()
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Tags.Rows.Clear()
        CmdOk_Click(CmdOk, e)
    End Sub

    ''' <summary>
    ''' The dialog is only hidden when it closes; it lets go of the screen that opened it here, so
    ''' that disposing it later (or finalizing it) does not lay out that screen again.
    ''' </summary>
    Private Sub FrmBarcodeBulk_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Owner = Nothing
    End Sub
End Class
