' Sets up a cash-to-weight or weight-to-cash conversion entry screen inside the main MDI window.
' Load fills the lookup lists from the database and checks the date session, branch and cash
' counter. It then enables SkTimer and clicks RadioNew in code. RadioNew_Click sets EntMode to 1,
' reloads the entry lists, clears the amount and weight boxes through tot, and proposes the next
' entry number. In this code the branch and cash counter lists are filled only in Load, so Load
' must run before an entry is started.
Partial Public Class FrmSmithConversion
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0

    Private Sub FrmSmithConversion_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Each time the form is activated it goes back to 1250 by 650 in the normal window state,
        ' even if it was maximized or resized.
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form becomes a child of MainForm in the constructor, so MainForm is shown too for
        ' the child to appear inside it.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmSmithConversion_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub FrmSmithConversion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub FrmSmithConversion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        With CboConvertType
            .Items.Clear()
            .Items.Add(("Cash To Weight"))
            .Items.Add(("Weight To Cash"))
            .Text = .Items(0)
        End With
        Dim DR As SqlClient.SqlDataReader
        ' Only the latest session date for project 4 is read. A missing row and a blank or null
        ' date give the same failure message, and loading carries on either way.
        DR = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If DR.Read = True Then
            If Trim(DR!Dates & "") = "" Then
                MsgBox("Date Session Failed")
            Else
                MsgBox("Current Date is " & Format(DR!Dates, "dd/MMM/yyyy"))
            End If
        Else
            MsgBox("Date Session Failed")
        End If
        ' The reader is closed whether or not a row was read.
        If DR.IsClosed = False Then DR.Close()
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and CompCode='" & Trim(compcode) & "'", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'", MainCon, "")
        ' With no branch or no cash counter, the form closes and Load exits before SkTimer is
        ' enabled and before any new entry is started.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            Me.Close()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            Me.Close()
            Exit Sub
        End If
        SkTimer.Enabled = True
        ' This click runs RadioNew_Click, which prepares the first new entry.
        RadioNew.PerformClick()
    End Sub

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        EntMode = 1
        TxtRoundOff.Text = ""
        With CboRecIss
            .Items.Clear()
            .Items.Add(("RECEIPT"))
            .Text = .Items(0)
        End With

        With CboTrantype
            .Items.Clear()
            ' Each transaction type holds a label and a two-letter code joined by a backtick.
            .Items.Add(("OTHERS`OT"))
            .Items.Add(("PURCHASE`PU"))
            .Items.Add(("SALES`SA"))
            .Items.Add(("REPAIR`RE"))
            .Items.Add(("APPROVAL`AP"))
            .Items.Add(("MANUFACTURING`MF"))
            .Items.Add(("BRANCH`BR"))
            .Text = .Items(0)
        End With

        With CboPCW
            .Items.Clear()
            .Items.Add(("GRAM"))
            .Items.Add(("PIECES"))
            .Items.Add(("CARAT"))
            .Text = .Items(0)
        End With


        tot()
        CmbParty.Text = ""
        ' This query keeps the same Active filter as Load, so only active metals are listed.
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        Dim DR As SqlClient.SqlDataReader
        ' The proposed number is the highest SalesNo in Category plus one. For example, a maximum
        ' of 57 gives 58, while no row or a null maximum leaves 0 and gives 1.
        TxtRecIssNo.Text = Int(0)
        DR = SKDATA("Select max(SalesNo) EstNo from Category", MainCon)
        If DR.Read = True Then
            If DR!EstNo Is System.DBNull.Value = False Then
                TxtRecIssNo.Text = Val(DR!EstNo)
            End If
        End If
        If DR.IsClosed = False Then DR.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        CboConvertType.Focus()
    End Sub


    Sub tot()
        ' Clears every amount, rate and weight box so a new entry carries over no totals.
        TxtOPWt.Text = ""
        TxtTotCAmount.Text = ""
        TxtBalamount.Text = ""
        TxtBalWeight.Text = ""
        TxtCurAmount.Text = ""
        TxtCurRate.Text = ""
        TxtCurWeight.Text = ""
        TxtOpWeight.Text = ""
        TxtOpAmt.Text = ""
        TxtCalcAmt.Text = ""
        TxtConvertWt.Text = ""
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
