' Puts the sales form into new-bill mode and clears the cash-denomination entry boxes. On a new
' bill it loads the logos, takes the latest session date for project 4 from DateSession into the
' bill date and StrDate, and closes the form if no date is found. It then fills the tax types,
' clears the form through Cls, runs the activation handler again, picks a cash counter, and sets
' StockBranch from compcode or the branch combo.
Imports System.Data.SqlClient

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim Var As SqlDataReader
        PhotoPictureLogo.Load(SKCurDir & "\sksun.jpg")
        PhotoPictureLogo1.Load(SKCurDir & "\sksun.jpg")
        PhotoPictureLogo2.Load(SKCurDir & "\sksun.jpg")
        FormStarted = True
        ChkLedger.Checked = False
        TabEstimate.SelectedIndex = 0
        MsfView.Visible = False
        Var = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Var.Read = True Then
            ' Appending "" turns a null maximum into empty text, so an empty session is treated
            ' the same as a missing row.
            If Trim(Var.Item("Dates") & "") <> "" Then
                DtpBillDate.Value = Format(Var.Item("Dates"), "dd/MMM/yyyy")
                StrDate = Format(Var.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                ' Each failure path closes the reader before closing the form and leaving.
                Var.Close()
                Me.Close()
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Var.Close()
            Me.Close()
            Exit Sub
        End If
        Var.Close()
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items.Item(0)
        End With
        ' Index 1 requires the combo to already hold at least two items.
        CboCashExchange.Text = CboCashExchange.Items.Item(1)
        Cls()
        FrameView.Visible = False
        FrmSales_Activated(Me, e)
        If Trim(Me.CboCashCounter.Text) = "" Then
            ' A single counter is selected automatically and its key handler is run. With several
            ' counters, the user chooses after focus moves there.
            If Me.CboCashCounter.Items.Count = 1 Then
                Me.CboCashCounter.Text = Me.CboCashCounter.Items(0)
                CboCashCounter_KeyDown(Me.CboCashCounter, E1)
            Else : Me.CboCashCounter.Focus() : End If
        Else
            CboCashCounter_KeyDown(Me.CboCashCounter, E1)
        End If
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
            StockBranch = 1
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            StockBranch = 4
        Else
            If CboBranch.Items.Count > 0 And Trim(CboBranch.Text) = "" Then CboBranch.Text = CboBranch.Items(0)
            ' For "MAIN`3", InStr gives 5, so Mid starts at 6 and Val returns 3. Without a
            ' backtick, InStr returns 0, so Val reads the whole text.
            StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If
        ' The version check runs last, after all setup, and a failed check closes the form.
        If Not VersionCheck(compcode) Then Me.Close()
    End Sub

    ''' <summary>
    ''' Blanks every quantity and total box together with the overall totals.
    ''' </summary>
    Private Sub ClsCashDenomination()
        TxtQty.text = ""
        txtQty1.Text = ""
        TxtQty10.text = ""
        TxtQty100.text = ""
        TxtQty1000.text = ""
        TxtQty2000.text = ""
        TxtQty200.text = ""
        TxtQty2.text = ""
        TxtQty20.text = ""
        TxtQty5.text = ""
        TxtQty50.text = ""
        TxtQty500.text = ""
        TxtQtyCoin.text = ""
        txtTot1.Text = ""
        TxtTot10.text = ""
        TxtTot100.text = ""
        TxtTot1000.text = ""
        TxtTot2000.text = ""
        TxtTot200.text = ""
        TxtTot2.text = ""
        TxtTot20.text = ""
        TxtTot5.text = ""
        TxtTot50.text = ""
        TxtTot500.text = ""
        txtTotal.Text = ""
        TxtTotalAmt.Text = ""
        TxtTotCoins.text = ""
        TxtTotQty.text = ""
    End Sub

End Class
