' Handles the gift-issue form's running totals, its view grid and its field highlighting. SavCalc
' and GiftCalc rebuild the summary text boxes from the savings and gift list views. CmdView
' queries non-deleted gift transactions for one branch and date range, in detail or summary form,
' and binds them to the Msf grid with a TOTAL row last. Enter and Leave handlers use BackColorSk
' to colour fields. The key handlers on pieces and rate move focus forward and pass the same key
' event on to the next field's handler.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the savings totals from LstSavings. The quantity ends as the row count and the
    ''' value as the sum of column 2. With rows valued 100, 250.5 and 0, the result is qty "3" and
    ''' value "350.5". An empty list leaves both boxes blank rather than zero.
    ''' </summary>
    Private Sub SavCalc()
        Dim Lst As ListView
        Dim CNT As Integer
        Lst = LstSavings
        TxtSavGiftValue.Text = ""
        TxtSavQty.Text = ""
        ' Val turns non-numeric cell text into 0, so such a row adds nothing to the value but
        ' still counts toward the quantity.
        For CNT = 0 To Lst.Items.Count - 1
            TxtSavQty.Text = CNT + 1
            TxtSavGiftValue.Text = Val(TxtSavGiftValue.Text) + Val(Lst.Items(CNT).SubItems(2).Text)
        Next CNT
        Lst = Nothing
    End Sub
    ''' <summary>
    ''' Totals the gift list: quantity from column 5, value from column 7 and weight from column 10.
    ''' The boxes are cleared first, so an empty list leaves them blank.
    ''' </summary>
    Private Sub GiftCalc()
        Dim Lst As ListView
        Dim CNT As Integer
        Lst = LstGift
        TxtGiftQty.Text = ""
        TxtTotGiftValue.Text = ""
        TxtTotWt.Text = ""
        For CNT = 0 To Lst.Items.Count - 1
            TxtGiftQty.Text = Val(TxtGiftQty.Text) + Val(Lst.Items(CNT).SubItems(5).Text)
            TxtTotGiftValue.Text = Val(TxtTotGiftValue.Text) + Val(Lst.Items(CNT).SubItems(7).Text)
            TxtTotWt.Text = Val(TxtTotWt.Text) + Val(Lst.Items(CNT).SubItems(10).Text)
        Next CNT
        Lst = Nothing
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Leaves the form open but minimized, shows the main form's picture and calls its ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()

    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SSQL As String
        Dim RsTemp As DataSet
        Dim cnt As Integer
        Dim obj As C1.Win.C1FlexGrid.C1FlexGrid
        ' A missing or non-numeric user code gives Val 0, which stops the view before any query
        ' runs.
        If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If
        SSQL = ""
        EntMode = 3
        Dim ConAdapter As SqlDataAdapter
        Using Con As New SqlConnection
        Con.ConnectionString = TranStr
        Con.Open()
        ' Both branches join a data part with Sno 0 to a TOTAL row with Sno 999 through union all.
        ' Ordering by Sno first puts the total last. Rows whose de flag is 'Y' are skipped, and a
        ' null flag counts as not 'Y'.
        If ChkSummary.Checked = False Then
            SSQL = "select TranDate,SavNo,Procode,(select SubProName from " & MAINDB & ".dbo.SubProduct where subcode=G.SubCode and Procode=G.Procode) SubProName" & _
                   ",TagId,SubCode,No_Ins,Remarks,(select SchemeName from " & MAINDB & ".dbo.Scheme where schemecode=G.Schemecode) SchemeName" & _
                   ",Pieces,GrsWeight,Rate,Amount,(select Branch from " & MAINDB & ".dbo.Branch where Branchcode=G.Branch) BranchName,RefNo" & _
                   ",RecIssNo,YearControl,RecIss,CusCode,Node_Id,0 Sno,Branch from gifttrans g where isnull(de,'')<>'Y' and Trandate between '" & VB.Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & VB.Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The branch code is the number after the backtick in the combo text. "Main`12" gives
            ' position 5, so Mid starts at 6 and Val returns 12. With no backtick, InStr returns
            ' 0, Mid takes the whole text, and a leading letter makes Val return 0.
            SSQL = SSQL & " and Branch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
            SSQL = SSQL & " union all select Null TranDate,Null SavNo,Null Procode,'TOTAL' SubProName,Null TagId,Null SubCode,Null No_Ins" & _
                   ",Null Remarks,Null SchemeName" & _
                   ",sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,Null Rate,sum(Amount) Amount,Null BranchName,Null RefNo" & _
                   ",Null RecIssNo,Null YearControl,Null RecIss,Null CusCode,Null Node_Id,999 Sno,Null Branch from gifttrans g where isnull(de,'')<>'Y' and Trandate between '" & VB.Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & VB.Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SSQL = SSQL & " and Branch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
            SSQL = SSQL & " Order By Sno,TranDate,RecIssNo "
        Else
            ' The summary form adds up pieces, weight and amount per scheme, date, receipt/issue
            ' kind and branch. Per-item columns come back as Null so both union parts keep the
            ' same column list.
            SSQL = "select TranDate,Null SavNo,Null Procode,Null SubProName,Null TagId,Null SubCode,Null No_Ins" & _
                   ",Null Remarks,(select SchemeName from " & MAINDB & ".dbo.Scheme where schemecode=G.Schemecode) SchemeName" & _
                   ",sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,Null Rate,sum(Amount) Amount,(select Branch from " & MAINDB & ".dbo.Branch where Branchcode=G.Branch) BranchName" & _
                   ",Null RefNo" & _
                   ",Null RecIssNo,Null YearControl,RecIss,Null CusCode,Null Node_Id,0 Sno,Branch from gifttrans g where isnull(de,'')<>'Y' and Trandate between '" & VB.Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & VB.Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SSQL = SSQL & " and Branch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
            SSQL = SSQL & " group by schemecode,TranDate,RecIss,Branch"
            SSQL = SSQL & " union all select Null TranDate,Null SavNo,Null Procode,'TOTAL' SubProName,Null TagId,Null SubCode,Null No_Ins" & _
                   ",Null Remarks,Null SchemeName" & _
                   ",sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,Null Rate,sum(Amount) Amount,Null BranchName,Null RefNo" & _
                   ",Null RecIssNo,Null YearControl,Null RecIss,Null CusCode,Null Node_Id,999 Sno,Null Branch from gifttrans g where isnull(de,'')<>'Y' and Trandate between '" & VB.Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & VB.Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SSQL = SSQL & " and Branch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
            SSQL = SSQL & " Order By Sno,TranDate,RecIssNo "
        End If
        ConAdapter = New SqlDataAdapter(SSQL, Con)
        RsTemp = New DataSet
        ' The table name carries Node_ID, and the grid binds to that same name below.
        ConAdapter.Fill(RsTemp, "SKGiftTranT" & Node_ID)
        obj = Msf
        With obj
            .Visible = True
            .Left = 6
            .Top = 50
            .Height = 550
            .Width = 1000
            ' The grid is set to Nothing before the new table is bound, so it rebinds even when
            ' the object is similar.
            .DataSource = Nothing
            .DataSource = RsTemp.Tables("SKGiftTranT" & Node_ID)
            .Refresh()
            .Cols(0).Width = 100
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Width = 70
            .Cols(7).Width = 250
            .Cols(8).Width = 150
            .Cols(9).Width = 50
            ' Columns 1 to 5 and 14 onward are hidden, so only columns 6 to 13 show beside column
            ' 0.
            For cnt = 14 To .Cols.Count - 1
                .Cols(cnt).Visible = False
            Next
            .Focus()
        End With
        obj = Nothing
        Exit Sub
        End Using
    End Sub
    
    ''' <summary>
    ''' Late binding under Option Strict Off lets any control with a BackColor property be passed
    ''' in. Pattern 1 gives white, which the Enter handlers use. Any other value gives a light blue,
    ''' which the Leave handlers use.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.White
        Else
            Str.backcolor = System.Drawing.Color.FromArgb(CType(204, Integer), CType(225, Integer), CType(255, Integer))
        End If
    End Sub


    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

   
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.LostFocus
    End Sub

    Private Sub CmdAdd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover

    End Sub

    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click

    End Sub

    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click

    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click

    End Sub

    Private Sub CmdDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseHover

    End Sub

    Private Sub CmdEdit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseHover

    End Sub

    Private Sub CmdExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseHover

    End Sub

    Private Sub CmdSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseHover

    End Sub

    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover
    End Sub

    Private Sub CmdDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseLeave

    End Sub

    Private Sub CmdEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseLeave


    End Sub

    Private Sub CmdExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseLeave

    End Sub

    Private Sub CmdSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseLeave

    End Sub

    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave

    End Sub

    Private Sub CboSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Clears amount, pieces, installments and rate. The weight box is left as it is.
    ''' </summary>
    Private Sub cls()
        TxtAmount.Text = ""
        TxtPieces.Text = ""
        TxtNo_Ins.Text = ""
        TxtRate.Text = ""
    End Sub

    Private Sub TxtPieces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Key code 13 is Enter. If pieces is positive, focus moves to weight. If a weight is
        ' already there, the same event goes to TxtWt_KeyDown, so the entry chain goes on without
        ' another keypress. If pieces is zero or not a number, a message is shown.
        If e.KeyCode = 13 Then
            If Val(TxtPieces.Text) > 0 Then
                TxtWt.Focus()
                If Val(TxtWt.Text) > 0 Then
                    TxtWt_KeyDown(TxtWt, e)
                End If
            Else
                MsgBox("Invalid Pieces")
            End If
        End If
    End Sub

    Private Sub TxtPieces_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub TxtPieces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = 13 Then
            ' Amount is pieces × rate unless a weight is entered, in which case weight × rate
            ' takes its place. Pieces 2, rate 50 and weight 0 give 100.00. Weight 3.5 gives
            ' 175.00.
            TxtAmount.Text = Format(Val(TxtPieces.Text) * Val(TxtRate.Text), "0.00")
            If Not Val(TxtWt.Text) = 0 Then TxtAmount.Text = Format(Val(TxtWt.Text) * Val(TxtRate.Text), "0.00")
            TxtAmount.Focus()
            ' Only for the company codes listed, the Enter event goes on to TxtAmount_KeyDown, so
            ' amount handling runs at once. Other codes stop with focus on the amount box.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then TxtAmount_KeyDown(TxtAmount, e)
        Else
            ' Every key other than Enter is marked as handled here.
            e.Handled = True
        End If
    End Sub

End Class
