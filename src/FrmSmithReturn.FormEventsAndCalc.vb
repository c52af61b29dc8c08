' Drives the smith return entry form: activation resizes it and calls VisibleSep, choosing New
' resets the entry fields, loads active metals and proposes the next number, and CalC rebuilds the
' footer totals from the Msf grid. Database reads go through conset on MainCon, and the user
' labels are copied from frmSKSUNMAIN.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every activation, so the fixed 1250 by 650 size and normal window state are
    ''' reapplied each time the form regains focus.
    ''' </summary>
    Private Sub FrmSmithReturn_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub
    Dim StrEstimate As String = ""
    Dim r As Integer = 0

    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm so the child has a visible
    ''' container.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmSmithReturn_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub RadioNew_Click(sender As Object, e As EventArgs) Handles RadioNew.Click
        EntMode = 1
        TxtRate.Text = ""
        TxtTotalAmt.Text = ""
        MsfShow.Visible = False
        IntLineSet = 0
        TxtRemarks.Text = ""
        CmbParty.Text = ""
        LstAddress.Items.Clear()
        ' Metals whose Active is null still appear, because isnull turns null into an empty
        ' string, which differs from 'N'.
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        TxtRecIssNo.Text = 0
        Dim dataread As SqlDataReader = Nothing
        ' With no row or a null maximum the number stays 0 and becomes 1 below; a maximum of 41
        ' yields 42.
        dataread = conset.SKDATA("Select max(SalesNo) EstNo from Category", MainCon)
        If dataread.Read Then
            If Not dataread("EstNo") Is System.DBNull.Value Then TxtRecIssNo.Text = Val(dataread("EstNo"))
        End If
        If Not dataread.IsClosed Then dataread.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' Without a logged-in user name, cls is skipped and only the message is shown.
        If Trim(lblUserName.Text) = "" Then
            MsgBox("Kindly Valid Login")
        Else
            Call cls()
            CboMetal.Focus()
        End If
    End Sub
    Private Sub CalC()
        With Msf
            Dim r As Integer = 0
            TxtQty.Text = ""
            TxtGrsWt.Text = ""
            TxtStnWt.Text = ""
            TxtNetWt.Text = ""
            TxtWastage.Text = ""
            TxtTotWt.Text = ""
            ' The purity boxes are cleared but never summed, since grid columns 8 to 10 are not
            ' read in the loop.
            TxtPuritys.Text = ""
            TxtWasP.Text = ""
            TxtNTPurity.Text = ""
            TxtPureWt.Text = ""
            TxtMC.Text = ""
            TxtStoneAmt.Text = ""
            TxtHM.Text = ""
            ' Starts at row 1, skipping row 0. Each total is re-read from its own formatted text,
            ' and blank cells add 0 through Val, so two rows with gross 1.5 and 2.25 give 3.750.
            For r = 1 To .Rows.Count - 1
                TxtQty.Text = Val(TxtQty.Text) + Val(.Item(r, 2) & "")
                TxtGrsWt.Text = Format(Val(TxtGrsWt.Text) + Val(.Item(r, 3) & ""), "0.000")
                TxtStnWt.Text = Format(Val(TxtStnWt.Text) + Val(.Item(r, 4) & ""), "0.000")
                TxtNetWt.Text = Format(Val(TxtNetWt.Text) + Val(.Item(r, 5) & ""), "0.000")
                TxtWastage.Text = Format(Val(TxtWastage.Text) + Val(.Item(r, 6) & ""), "0.000")
                TxtTotWt.Text = Format(Val(TxtTotWt.Text) + Val(.Item(r, 7) & ""), "0.000")
                TxtPureWt.Text = Format(Val(TxtPureWt.Text) + Val(.Item(r, 11) & ""), "0.000")
                TxtMC.Text = Format(Val(TxtMC.Text) + Val(.Item(r, 12) & ""), "0.00")
                TxtStoneAmt.Text = Format(Val(TxtStoneAmt.Text) + Val(.Item(r, 13) & ""), "0.00")
                TxtHM.Text = Format(Val(TxtHM.Text) + Val(.Item(r, 14) & ""), "0.00")
            Next
        End With
    End Sub

End Class
