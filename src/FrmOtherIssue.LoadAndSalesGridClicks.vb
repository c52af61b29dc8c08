' Prepares the issue-entry form when it opens and keeps its clock and node fields updated
' afterward. Loading works out a stock branch from the company code and builds a database prefix
' and a connection string for estimates from parameter settings. It then fills the option lists
' and the branch and counter lists for this node, selects new-entry mode and reads the working
' date. The date lookup sets DateValid, which the timer checks on every tick, so a failed lookup
' ends with the form closing. StockBranch, StrEstimate, RTranStr and StrDate are assigned here but
' declared outside these handlers.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub FrmOtherIssue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rs As SqlDataReader
        Dim cmbo As ComboBox
        With Me
            .Width = 1250
            .Height = 600
        End With

        ' Listed company codes use a fixed branch. Any other code takes the number after the first
        ' backtick in the branch text.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
            StockBranch = 1
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            StockBranch = 4
        Else
            ' Example: "ABC`12" gives InStr 4 and Mid from 5, so "12" and 12. Without a backtick,
            ' InStr is 0 and the whole text goes to Val, which yields 0 for a name starting with a
            ' letter.
            StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If
        SubProductWiseWastage = False
        ' The flag is on only when the parameter text, trimmed and upper-cased, is exactly "Y".
        If UCase(Trim(SKPARAMCONTROL("SUBPRODUCTWISEWASTAGE", "PARAMTEXT"))) = "Y" Then
            SubProductWiseWastage = True
        End If

        StrEstimate = ""
        StrEstServer = ""
        StrEstTranDB = ""

        StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
        If Trim(StrEstimate) <> "" Then
            ' Appends the last four characters of TRANDB. Example: code "EST" with TRANDB
            ' "ABCD0001" gives "EST0001" and "EST0001.Dbo.". TRANDB needs at least four
            ' characters, or Mid receives a start below 1 and raises an error.
            StrEstTranDB = StrEstimate & Mid(Trim(TRANDB), (Len(Trim(TRANDB)) - 3))
            StrEstimate = StrEstimate & Mid(Trim(TRANDB), (Len(Trim(TRANDB)) - 3)) & ".Dbo."
        Else
            StrEstimate = TRANDB & ".Dbo."
            StrEstTranDB = TRANDB
        End If

        StrEstServer = Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
        If Trim(StrEstServer) <> "" Then
            ' A configured server turns the prefix into a linked-server name, such as
            ' "[SRV].EST0001.Dbo.".
            StrEstimate = "[" & StrEstServer & "]." & StrEstimate
        Else
            StrEstServer = server
        End If


        RTranStr = TmpStrConnectionString

        ' Swaps the text "=!=" plus the server name for the estimate server, then swaps the main
        ' database name for the estimate database.
        RTranStr = Replace(RTranStr, "=!=" & Trim(server), StrEstServer)
        RTranStr = Replace(RTranStr, Trim(MAINDB), Trim(StrEstTranDB))


        With TabEstimate
            ' Index 2 goes before index 1, because removing 1 first would shift the later page
            ' down and remove the wrong one.
            .TabPages.RemoveAt(2)
            .TabPages.RemoveAt(1)
        End With

        cmbo = CboTransactionType
        cmbo.Items.Clear()
        cmbo.Items.Add("OTHER ISSUE")
        cmbo.Items.Add("MELTING")
        cmbo.Items.Add("DEALER RETURN")
        cmbo.Text = cmbo.Items(0)
        cmbo = Nothing

        cmbo = CboCashExchange
        cmbo.Items.Clear()
        cmbo.Items.Add("CASH")
        cmbo.Items.Add("EXCHANGE")
        cmbo = Nothing

        GSTNO = ""
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
            GSTNO = "00AAAAA0000A0Z0"

        ElseIf UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            GSTNO = "00BBBBB0000B0Z0"
        End If


        cmbo = CboOnlineType
        cmbo.Items.Clear()
        cmbo.Items.Add("OTHER ISSUE")
        cmbo.Items.Add("MELTING")
        cmbo.Items.Add("DEALER RETURN")
        cmbo.Text = cmbo.Items(0)
        cmbo = Nothing

        cmbo = CboViewType
        cmbo.Items.Clear()
        cmbo.Items.Add("OTHER ISSUE")
        cmbo.Items.Add("MELTING")
        cmbo.Items.Add("DEALER RETURN")
        cmbo.Text = cmbo.Items(0)
        cmbo = Nothing


        ' Only active branches and counters tied to this node's active counter are listed. Quotes
        ' in Node_ID are doubled so the SQL literal stays intact.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")

        cmbo = CboTransactionType
        cmbo.Items.Clear()
        cmbo.Items.Add("OTHER ISSUE")
        cmbo.Items.Add("MELTING")
        cmbo.Items.Add("DEALER RETURN")
        cmbo.Text = cmbo.Items(0)
        cmbo = Nothing

        cmbo = CboSettings
        cmbo.Items.Clear()
        cmbo.Text = ""
        cmbo.Items.Add("NONE")
        cmbo.Items.Add("OPEN")
        cmbo.Items.Add("CLOSE")
        cmbo.Text = cmbo.Items(0)
        cmbo = Nothing

        cmbo = CboMethod
        cmbo.Items.Clear()
        cmbo.Items.Add("By %")
        cmbo.Items.Add("By Rate")
        cmbo = Nothing

        SkTimer.Enabled = True

        ' Runs the new-entry option's click handler as if the user had chosen it.
        RadioNew.PerformClick()


        ' Worked out again now that CboBranch has been filled, so the fallback reads the loaded
        ' branch text.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
            StockBranch = 1
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            StockBranch = 4
        Else
            StockBranch = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If

        ' Takes the latest session date for project 4.
        rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If rs.Read = True Then
            ' A row with a null date leaves DateValid False, so the timer closes the form on its
            ' next tick. When no row comes back, the form closes at once.
            If Trim(rs!Dates & "") <> "" Then
                DtpBillDate.Value = CDate(Format(rs!Dates, "dd/MMM/yyyy"))
                StrDate = Format(rs!Dates, "dd/MMM/yyyy")
                DateValid = True
                MsgBox("Current Date is " & Format(rs!Dates, "dd/MMM/yyyy"))
            Else
                MsgBox("Date Session Failed")
                DateValid = False
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
        End If
        rs.Close()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = DateTime.Now.ToLongTimeString
        TxtNodeId.Text = Trim(Node_ID)
        ' Timer-driven close, so a failed date session cannot be used for entry.
        If DateValid = False Then
            Me.Close()
        End If
    End Sub

    Private Sub MsfSalEstimate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.Click

    End Sub

    Private Sub MsfSA_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.DoubleClick

    End Sub
End Class
