' Sets up the order-issue form when it loads. It reads the latest session date for project 4 into
' the bill date, fills the branch, cash counter and category combos for this node, then clicks the
' New option. Calc sums the weight columns of MsfSA into text boxes. SnoFill renumbers the visible
' grid rows and puts the cursor on the last row, and clea runs it on MsfSA.
Imports System.Data.SqlClient
Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form

    Private Sub FrmOrderIssue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim DRData As SqlDataReader
        Me.Width = 1250 : Me.Height = 600
        SkTimer.Enabled = True
        DRData = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If DRData.Read Then
            ' Max returns one row even when no dates exist, so the empty case arrives here as
            ' DBNull, and appending "" turns it into an empty string that sets DateValid False.
            If Trim(DRData.Item("Dates") & "") <> "" Then
                DtpBillDate.Value = Format(DRData.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
                MsgBox("Current Date is " & Format(DRData.Item("Dates"), "dd/MMM/yyyy"))
            Else
                MsgBox("Date Session Failed") : DateValid = False
            End If
        Else
            ' Close does not leave this handler, so the reader is still closed and the combos
            ' still filled.
            MsgBox("Date Session Failed") : Me.Close()
        End If
        DRData.Close()
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")
        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        RadioNew.PerformClick()
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
    End Sub
    Private Sub VisibleSep()
        For Each f As Form In Application.OpenForms
            If Trim(f.Tag) <> "mainform" And Trim(f.Name) <> Me.Name Then
                f.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub Calc()
        Dim I As Integer = 0
        ' Clearing first makes each sum start from Val("") = 0; for example, 1.5 and 2.25 in
        ' column 4 give 3.750.
        TxtWeight.Text = "" : TxtNetWt.Text = "" : TxtApCharges.Text = ""
        With MsfSA
            ' Row 0 is the header row, so totals start at row 1.
            For I = 1 To .Rows.Count - 1
                TxtWeight.Text = Format(Val(TxtWeight.Text) + Val(.Item(I, 4) & ""), "0.000")
                TxtNetWt.Text = Format(Val(TxtNetWt.Text) + Val(.Item(I, 6) & ""), "0.000")
            Next
        End With
        TxtOpAmt.Text = TxtWeight.Text

    End Sub

    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim Cnt As Integer = 0
        Dim OldSno As Integer = 0
        Dim TotVal As Double = 0
        With MsfFill
            For Cnt = 1 To .Rows.Count - 1
                If .Rows(Cnt).Visible = True Then
                    ' Hidden rows keep their old number and are not counted, so visible rows read
                    ' 1, 2, 3 with no gaps.
                    OldSno = OldSno + 1
                    If MsfFill.Name = "MsfPU" Then
                        .Item(Cnt, 0) = OldSno
                    Else
                        .Item(Cnt, 0) = OldSno
                    End If
                End If
            Next
            .Row = .Rows.Count - 1
            If MsfFill.Name = "MsfPU" Then
                .Col = 1
            Else
                .Col = 78
            End If
            MsfFill.Focus()
        End With
    End Sub

    Private Sub clea()
        SnoFill(MsfSA)
    End Sub
End Class
