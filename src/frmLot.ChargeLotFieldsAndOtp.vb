' Handles keyboard entry of a lot's wastage, making-charge, hallmark, purity and rate fields,
' prices the lot from them, and runs a one-time-code check through SMSTable. Pressing Enter moves
' focus along a fixed chain (TxtWasLot, CboMCLot, TxtMCLot, CboHMLot, TxtHMLot, TxtPurityLot,
' TxtRateLot). The TxtRateLot handler checks the four type combos and writes the computed total
' and per-unit value into TxtTotPC and TxtPc. Each Enter/Leave pair calls BackColorSk with 1 on
' entry and 0 on exit. The category combo loads CboDesiner with matching customers, and OTP stores
' a coded message, then keeps prompting until the entered code matches a stored row, setting
' OTPPass.
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmLot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True by OTP only when the entered code matches a row already flagged Send='Y'.
    ''' </summary>
    Private OTPPass As Boolean
    Friend WithEvents TxtRateLot As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurityLot As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMLot As System.Windows.Forms.TextBox
    Friend WithEvents CboHMLot As System.Windows.Forms.ComboBox
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox

    Private Sub CboMCLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMCLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank MC type keeps focus here, so the chain cannot move on without a type.
            If Trim(CboMCLot.Text) = "" Then
                MsgBox("Fill MC Type")
            Else
                TxtMCLot.Focus()
            End If
        End If
    End Sub

    Private Sub CboMCLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboHMLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboHMLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHMLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank HM type keeps focus here, just as the MC combo does for its type.
            If Trim(CboHMLot.Text) = "" Then
                MsgBox("Fill HM Type")
            Else
                TxtHMLot.Focus()
            End If
        End If
    End Sub

    Private Sub CboHMLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboMCLot.Focus()
        End If
    End Sub

    Private Sub TxtWasLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasLot.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMCLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCLot.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtMCLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboHMLot.Focus()
        End If
    End Sub

    Private Sub TxtMCLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPurityLot.Focus()
        End If
    End Sub

    Private Sub TxtHMLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPurityLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurityLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPurityLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPurityLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero or negative purity can still be accepted by answering Yes. The rate handler
            ' later replaces an exact 0 with 100, but it leaves a negative value as entered.
            If Val(TxtPurityLot.Text) <= 0 Then
                If MsgBox("Invalid Purity. Are You Allow", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "A.Kannan") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            TxtRateLot.Focus()
        End If
    End Sub

    Private Sub TxtPurityLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurityLot.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRateLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRateLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' All four type combos must be filled before pricing. The first blank one gets focus
            ' and the handler stops, so nothing is computed with a partial setup.
            If Trim(CboTypeLot.Text) = "" Then
                MsgBox("Fill Type")
                CboTypeLot.Focus()
                Exit Sub
            End If
            If Trim(CboWasLot.Text) = "" Then
                MsgBox("Fill Wastage Type")
                CboWasLot.Focus()
                Exit Sub
            End If
            If Trim(CboMCLot.Text) = "" Then
                MsgBox("Fill MC Type")
                CboMCLot.Focus()
                Exit Sub
            End If
            If Trim(CboHMLot.Text) = "" Then
                MsgBox("Fill HM Type")
                CboHMLot.Focus()
                Exit Sub
            End If

            'Calculation
            If Val(TxtRateLot.Text) = 0 Then
                MsgBox("Invalid Rate")
                Exit Sub
            End If
            Dim Wastage As Double = 0
            Dim MC As Double = 0
            Dim HM As Double = 0
            Dim Total As Double = 0
            Dim FineWeight As Double = 0
            Dim strsql As String = ""
            Dim StrMC As String = ""
            Dim strHM As String = ""
            Dim FinalPcs As Double = 0
            Dim StrType As String = ""
            ' Only the exact text "GRAM" takes the weight-based pricing path. Any other type,
            ' including a different letter case, is priced per piece in the Else branch.
            If CboTypeLot.Text = "GRAM" Then
                StrType = "G"
                ' Each wastage mode fills one of the four PWas columns in the fragment with the
                ' entered value and zeroes the other three. "%" takes that percentage of gross
                ' weight, "FIX" adds the value as is, "GM" multiplies it by gross weight, and
                ' "PCS" multiplies it by the piece count. The result is rounded to 3 decimals.
                If CboWasLot.Text = "%" Then
                    strsql = ",PWasPer=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasFix=0,PWasGM=0,PWasPCs=0"
                    Wastage = Format(Val(Format(Val(Val(Val(TxtGrossWt.Text) * Val(TxtWasLot.Text)) / 100), "0.000")), "0.000")
                ElseIf CboWasLot.Text = "FIX" Then
                    strsql = ",PWasPer=0,PWasFix=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasGM=0,PWasPCs=0"
                    Wastage = Format(Val(Format(Val(TxtWasLot.Text), "0.000")), "0.000")
                ElseIf CboWasLot.Text = "GM" Then
                    strsql = ",PWasPer=0,PWasFix=0,PWasGM=" & Format(Val(TxtWasLot.Text), "0.000") & ",PWasPCs=0"
                    Wastage = Format(Val(Format(Val(Val(TxtGrossWt.Text) * Val(TxtWasLot.Text)), "0.000")), "0.000")
                ElseIf CboWasLot.Text = "PCS" Then
                    strsql = ",PWasPer=0,PWasFix=0,PWasGM=0,PWasPCs=" & Format(Val(TxtWasLot.Text), "0.000") & ""
                    Wastage = Format(Val(Format(Val(Val(TxtPieces.Text) * Val(TxtWasLot.Text)), "0.000")), "0.000")
                End If
                ' MC modes mirror the wastage modes, with one difference: "%" converts the
                ' percentage of gross weight into money by multiplying by the rate. Every MC
                ' result is rounded to a whole number. For example, 10 g at 10% with rate 5000
                ' gives 1 g × 5000 = 5000.
                If CboMCLot.Text = "%" Then
                    StrMC = ",PMCPer=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCFix=0,PMCGM=0,PMCPCs=0"
                    MC = Format(Val(Val(Val(Val(TxtGrossWt.Text) * Val(TxtMCLot.Text)) / 100)) * Val(TxtRateLot.Text), "0")
                ElseIf CboMCLot.Text = "FIX" Then
                    StrMC = ",PMCPer=0,PMCFix=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCGM=0,PMCPCs=0"
                    MC = Format(Val(TxtMCLot.Text), "0")
                ElseIf CboMCLot.Text = "GM" Then
                    StrMC = ",PMCPer=0,PMCFix=0,PMCGM=" & Format(Val(TxtMCLot.Text), "0.000") & ",PMCPCs=0"
                    MC = Format(Val(Val(TxtGrossWt.Text) * Val(TxtMCLot.Text)), "0")
                ElseIf CboMCLot.Text = "PCS" Then
                    StrMC = ",PMCPer=0,PMCFix=0,PMCGM=0,PMCPCs=" & Format(Val(TxtMCLot.Text), "0.000") & ""
                    MC = Format(Val(Val(TxtPieces.Text) * Val(TxtMCLot.Text)), "0")
                End If
                ' HM uses the same four modes and rounding as MC. For example, FIX 45 gives HM =
                ' 45.
                If CboHMLot.Text = "%" Then
                    strHM = ",PHMPer=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMFix=0,PHMGM=0,PHMPCs=0"
                    HM = Format(Val(Val(Val(Val(TxtGrossWt.Text) * Val(TxtHMLot.Text)) / 100)) * Val(TxtRateLot.Text), "0")
                ElseIf CboHMLot.Text = "FIX" Then
                    strHM = ",PHMPer=0,PHMFix=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMGM=0,PHMPCs=0"
                    HM = Format(Val(TxtHMLot.Text), "0")
                ElseIf CboHMLot.Text = "GM" Then
                    strHM = ",PHMPer=0,PHMFix=0,PHMGM=" & Format(Val(TxtHMLot.Text), "0.000") & ",PHMPCs=0"
                    HM = Format(Val(Val(TxtGrossWt.Text) * Val(TxtHMLot.Text)), "0")
                ElseIf CboHMLot.Text = "PCS" Then
                    strHM = ",PHMPer=0,PHMFix=0,PHMGM=0,PHMPCs=" & Format(Val(TxtHMLot.Text), "0.000") & ""
                    HM = Format(Val(Val(TxtPieces.Text) * Val(TxtHMLot.Text)), "0")
                End If
                ' A purity of exactly 0 is treated as 100, so the fine weight then equals gross
                ' plus wastage.
                If Val(TxtPurityLot.Text) = 0 Then
                    TxtPurityLot.Text = 100
                End If
                ' Fine weight is (gross + wastage) × purity / 100, rounded to 3 decimals. For
                ' example, (10 + 0.8) × 91.6 / 100 = 9.8928, which rounds to 9.893.
                FineWeight = Format(Val(Val(Val(TxtGrossWt.Text) + Val(Wastage)) * Val(TxtPurityLot.Text)) / 100, "0.000")
                ' Total is fine weight × rate plus MC plus HM, rounded to a whole number. With the
                ' figures above, 9.893 × 5000 + 5000 + 45 = 54510.
                Total = Format(Val(Val(FineWeight) * Val(TxtRateLot.Text)) + Val(MC) + Val(HM), "0")
                ' The per-unit figure is total divided by gross weight, to 2 decimals. For
                ' example, 54510 / 10 = 5451.00.
                FinalPcs = Format(Val(Total) / Val(TxtGrossWt.Text), "0.00")
                TxtTotPC.Text = Total
                TxtPc.Text = FinalPcs
            Else
                ' Piece pricing zeroes every wastage, MC and HM column in the fragments. The rate
                ' is the per-piece value and the total is pieces × rate, rounded; for example, 4 ×
                ' 250 = 1000.
                StrType = "P"
                strsql = ",PWasPer=0,PWasFix=0,PWasGM=0,PWasPCs=0"
                StrMC = ",PMCPer=0,PMCFix=0,PMCGM=0,PMCPCs=0"
                strHM = ",PHMPer=0,PHMFix=0,PHMGM=0,PHMPCs=0"
                FinalPcs = Val(TxtRateLot.Text)
                Total = Format(Val(Val(TxtPieces.Text) * Val(TxtRateLot.Text)), "0")
                TxtTotPC.Text = Total
                TxtPc.Text = FinalPcs
            End If
            TxtPc.Focus()

        End If
    End Sub

    Private Sub TxtRateLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = 13 Then
            ' Only for the listed compcode values is a blank category refused. For all other
            ' codes, an empty category just leaves the customer list unfiltered.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRR83" Then
                If Trim(CboCategory.Text) = "" Then
                    MsgBox("Invalid Type") : Exit Sub
                End If
            End If
            ' Loads CboDesiner with customers that have an AcHeadMaster row, where neither the
            ' customer nor the head row has de='Y'. The list is ordered by name and filtered on
            ' category only when one is entered. The category is quote-escaped because it is
            ' placed inside a SQL literal.
            CboDesiner = FillComboBox1(CboDesiner, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & SqlQuote(Trim(CboCategory.Text)) & "'") & " Order By B.CusName", TranCon, "", 1)
            CboDesiner.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the category list with the distinct categories of non-deleted customers
            ' that also have a non-deleted account head in the TRANDB database.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from customer with (nolock) where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a quoted SQL literal, turning a'b into
    ''' a''b. The callers add the surrounding quotes themselves.
    ''' </summary>
    Private Function SqlQuote(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

    Private Sub OTP(ByVal AlertMsg As String, ByVal SendMessages As String, ByVal SendMessages1 As String, ByVal SendOtp As String, ByVal TxtCellNo As String, ByVal TemplateID As String, ByVal PortID As String, ByVal InsertDate As String, ByVal InsertTime As String)
        Dim strValue As String = ""
        Dim strData As String
        Dim rsData As SqlDataReader
        Dim StrOTP As String
        If Trim(TxtCellNo) = "" Then
            MsgBox("Invalid Cell No") : Exit Sub
        End If
        If Trim(SendMessages) = "" Then
            MsgBox("Invalid Message") : Exit Sub
        End If
        ' Flags the existing rows for this mobile and port as Send='Y' before the new row goes in.
        ' If this update fails, no code is created and no prompt is shown.
        If SKCREATE("UpDate SMSTable Set Send='Y',PortNo='" & SqlQuote(Trim(PortID)) & "' where Mobile ='" & SqlQuote(Trim(TxtCellNo)) & "' and PortNo='" & SqlQuote(Trim(PortID)) & "' ", MainCon) = False Then
            MsgBox("Update Error Kindly ReTry") : Exit Sub
        End If
        strValue = "Message"
        ' The stored message is the text before the code, the code itself and the text after it,
        ' joined with nothing in between. The check below rebuilds this same string from the code
        ' the user enters.
        strData = "'" & SqlQuote(SendMessages) & SqlQuote(SendOtp) & SqlQuote(SendMessages1) & "'"
        strValue = strValue & ",INSERTDATE" : strData = strData & ",'" & SqlQuote(Trim(InsertDate)) & "'"
        strValue = strValue & ",INSERTTIME" : strData = strData & ",'" & SqlQuote(InsertTime) & "'"
        strValue = strValue & ",SEND" : strData = strData & ",'" & "N" & "'"
        strValue = strValue & ",PORTNO" : strData = strData & ",'" & SqlQuote(Trim(PortID)) & "'"
        strValue = strValue & ",TemplateID" : strData = strData & ",'" & SqlQuote(Trim(TemplateID)) & "'"
        strValue = strValue & ",Node_Id" : strData = strData & ",'" & SqlQuote(Trim(Node_ID)) & "'"
        ' Two column names are added here but only the CUSCODE value 0; the Mobile value is
        ' appended as the last item of the insert below.
        strValue = strValue & ",CUSCODE" : strValue = strValue & ",Mobile" : strData = strData & ",0"
        If SKCREATE("insert into SMSTable(" & strValue & ") values (" & strData & ",'" & SqlQuote(Trim(TxtCellNo)) & "')", MainCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Kannan") : Exit Sub
        End If
' Both failure paths return here, so the prompt repeats until a code matches or the input is left
' blank.
prevalid1:
        MsgMessage = "Enter OTP for " & AlertMsg
        MsgTitle = "A.Kannan"
        ' MsgMessage, MsgTitle and MsgShow are set before FrmMsgBox is shown modally, and the
        ' reply is read back from MsgReturn. The masking character is cleared afterwards so later
        ' uses of the dialog show plain text.
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' An empty reply ends the check without setting OTPPass, which is the only way out of the
        ' loop other than a match.
        If UCase(Trim(MsgReturn)) = "" Then
            MsgBox("Invalid OTP") : Exit Sub
        End If
        StrOTP = Trim(MsgReturn)
        ' While any row for this mobile, port and date still has its Send flag not equal to 'Y'
        ' and begins with the message prefix, every entry is refused and the prompt repeats.
        rsData = SKDATA("Select * from SMSTable where Mobile ='" & SqlQuote(Trim(TxtCellNo)) & "' and Message like '" & SqlQuote(SendMessages) & "%' and insertDate='" & SqlQuote(InsertDate) & "' and isnull(Send,'')<>'Y' and PortNo='" & SqlQuote(Trim(PortID)) & "' ", MainCon)
        If rsData.Read = True Then
            rsData.Close()
            MsgBox("Invalid Code") : GoTo prevalid1
        End If
        rsData.Close()
        ' Passing needs a row flagged 'Y' for the same mobile, port and date whose full message
        ' equals the prefix, the trimmed entered code and the suffix. Each reader is closed on
        ' both outcomes before the next query or exit.
        rsData = SKDATA("Select * from SMSTable where Mobile ='" & SqlQuote(Trim(TxtCellNo)) & "' and insertDate='" & SqlQuote(InsertDate) & "' and isnull(Send,'')='Y' and PortNo='" & SqlQuote(Trim(PortID)) & "' and Message='" & SqlQuote(SendMessages) & SqlQuote(Trim(StrOTP)) & SqlQuote(SendMessages1) & "'", MainCon)
        If rsData.Read = True Then rsData.Close() : OTPPass = True : Exit Sub
        rsData.Close()
        MsgBox("Invalid Code") : GoTo prevalid1
    End Sub

End Class
