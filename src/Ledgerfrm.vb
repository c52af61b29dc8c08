Imports System.Data.SqlClient
' The ledger of one account: its collection and purchase-side rows (Collection, DPurchase) of the
' chosen branches and projects between two dates, after its opening balance, with a running
' balance. The trial balance and the final accounts open it on an account row (CmbLedger, dates,
' branches, projects set, then DtpToDate_KeyDown and CmdOk_Click); the menu opens it on its own.
Partial Public Class Ledgerfrm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub Ledgerfrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250 : Me.Height = 650
        CmbLedger = FillComboBoxSet1(CmbLedger, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' Order By Name", TranCon, "", 1)
        CboBranch = FillListView(CboBranch, 280, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "")
        CboProject = FillListView(CboProject, 280, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        DtpFrDate.Value = MainForm.DtpFinancialYearFrDate.Value.Date
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        ChkOpening.Checked = True
    End Sub

    Private Sub Ledgerfrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        VLedgerfrm = False
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmbLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLedger.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    ''' <summary>
    ''' Enter (and the calls with conset.E1, which stands for Enter, after the dates are copied
    ''' in) checks the range and moves on to OK.
    ''' </summary>
    Public Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e Is Nothing OrElse e.KeyCode = Keys.Enter Then
            If DtpFrDate.Value.Date > DtpToDate.Value.Date Then DtpFrDate.Value = DtpToDate.Value.Date
            CmdOk.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Lists the ledger: the opening balance before the from date (with ChkOpening), then every
    ''' row of the period by date, receipts (R) as credit and the rest as debit, each with the
    ''' balance so far (credit less debit); a total row, and the closing balance as Cr or Dr.
    ''' </summary>
    Public Sub CmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' FillComboBoxSet1 binds the ledgers: the name shows and the value is "`code".
        Dim Ledger As String = IIf(CmbLedger.SelectedValue Is Nothing, CmbLedger.Text, CmbLedger.SelectedValue & "")
        Dim Code As Double = Val(Trim(Mid(Ledger, InStr(Trim(Ledger), "`") + 1)))
        If Code = 0 Then MsgBox("Invalid Ledger") : CmbLedger.Focus() : Exit Sub
        Dim Filter As String = " where isnull(de,'')<>'Y' and CusCode=@Code"
        Dim Values As New List(Of Object)
        Filter &= CheckedIn(Values, "Branch", CboBranch, " and Branch in(", ")") & CheckedIn(Values, "Project", CboProject, " and isnull(ProjectCode,0) in(", ")")
        Dim Rows As String = "select RDate,isnull(BillNo,'') BillNo,ltrim(isnull(EntryPoint,'') + ' ' + isnull(Remarks,'')) Particulars,case when RecIss='R' then Amount else 0 end Credit,case when RecIss='R' then 0 else Amount end Debit from "
        Dim Sql As String = "select 0 Sno,RDate,BillNo,Particulars,Credit,Debit from (" & Rows & "Collection" & Filter & " and RDate between @Fr and @To union all " & Rows & "DPurchase" & Filter & " and RDate between @Fr and @To) T"
        If ChkOpening.Checked Then
            Sql = "select -1 Sno,@Fr RDate,'' BillNo,'OPENING BALANCE' Particulars,isnull(sum(Credit),0) Credit,isnull(sum(Debit),0) Debit from (" & Rows & "Collection" & Filter & " and RDate<@Fr union all " & Rows & "DPurchase" & Filter & " and RDate<@Fr) O union all " & Sql
        End If
        Sql &= " order by Sno,RDate,BillNo"
        Dim Con As New SqlConnection(TranStr)
        Dim Balance As Double = 0, TotCr As Double = 0, TotDr As Double = 0
        With Msf
            .Rows.Count = 1
            .Cols.Count = 7
            .Item(0, 0) = "S.No" : .Item(0, 1) = "Date" : .Item(0, 2) = "Bill No" : .Item(0, 3) = "Particulars"
            .Item(0, 4) = "Credit" : .Item(0, 5) = "Debit" : .Item(0, 6) = "Balance"
            .Cols(0).Width = 50 : .Cols(1).Width = 90 : .Cols(2).Width = 120 : .Cols(3).Width = 450
            .Cols(4).Width = 120 : .Cols(5).Width = 120 : .Cols(6).Width = 140
            Try
                Con.Open()
                Dim Cmd As SqlCommand = SKParams(New SqlCommand(Sql, Con), Values.ToArray())
                Cmd.Parameters.AddWithValue("@Code", Code)
                Cmd.Parameters.AddWithValue("@Fr", DtpFrDate.Value.Date)
                Cmd.Parameters.AddWithValue("@To", DtpToDate.Value.Date)
                Dim Rd As SqlDataReader = Cmd.ExecuteReader()
                While Rd.Read
                    Dim Cr As Double = Val(Rd("Credit") & ""), Dr As Double = Val(Rd("Debit") & "")
                    Balance += Cr - Dr : TotCr += Cr : TotDr += Dr
                    .Rows.Count += 1
                    Dim r As Integer = .Rows.Count - 1
                    .Item(r, 0) = r
                    .Item(r, 1) = Format(Rd("RDate"), "dd/MM/yyyy")
                    .Item(r, 2) = Trim(Rd("BillNo") & "")
                    .Item(r, 3) = Trim(Rd("Particulars") & "")
                    .Item(r, 4) = Format(Cr, "0.00")
                    .Item(r, 5) = Format(Dr, "0.00")
                    .Item(r, 6) = Format(Balance, "0.00")
                End While
                Rd.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            Finally
                Con.Close()
            End Try
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 3) = "TOTAL"
            .Item(.Rows.Count - 1, 4) = Format(TotCr, "0.00")
            .Item(.Rows.Count - 1, 5) = Format(TotDr, "0.00")
            .Item(.Rows.Count - 1, 6) = Format(Balance, "0.00")
        End With
        LblBalance.Text = "Closing Balance : " & Format(Math.Abs(Balance), "0.00") & IIf(Balance >= 0, " Cr", " Dr")
        Msf.Focus()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
