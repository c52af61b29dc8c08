' Lists the savings accounts closed on the date picked in DtpRecDate and shows them in DataGrid.
' The label click handlers forward to the matching button handlers. CmdView_Click reads
' SAVINGSCODE into savCode and clears the per-node table SKSavTranCV plus Node_ID. It then copies
' that day's closed SavMaster rows into that table and reads them back, sorted by SavNo, into the
' grid.
Imports System.Data.SqlClient

Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each label click calls its button's handler with the button as sender, so both paths run the
    ''' same code.
    ''' </summary>
    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub LblView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim adp As SqlDataAdapter
        Dim ds As DataSet
        Dim Coll As DataGridViewCellStyle
        Dim strVal As String = ""
        EntMode = 3
        strVal = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        ' Val returns 0 when the setting is missing or not numeric, so the view stops here before
        ' any table is touched.
        If Val(strVal) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        End If
        savCode = Val(strVal)
        Call SKCLEAR("SKSavTranCV" & Node_ID, RepTranCon)
        ' isnull treats a null de as not Y, so only rows with de exactly Y are left out.
        Call SKCREATE("Select Rno,SavNo,CRecIssNo,CAmount,CInterestAmt,CTotAmount,DiffAmt,ClosedDate,ClUpDated,ClUpTime,RefNo,CYearControl,CRefNo,OnlineAdjt,OnUpDated,OnRecIssNo,OnYearControl,OnRefNo,OnBranch,CWeight,CInterestWt,CTotWt,CBranch,CEstNo,CSAllowWt,CWasPer into  " & RepTranDB & ".Dbo.SKSavTranCV" & Node_ID & " from SavMaster where closedDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'", TranCon)
        adp = New SqlDataAdapter("select * from  " & RepTranDB & ".Dbo.SKSavTranCV" & Node_ID & " order by SavNo", TranCon)
        ds = New DataSet
        adp.Fill(ds, "SKSavTranCV" & Node_ID)
        Coll = DataGrid.ColumnHeadersDefaultCellStyle
        Coll.Alignment = DataGridViewContentAlignment.TopLeft
        Coll.BackColor = Color.Yellow
        Coll.ForeColor = Color.Red
        Coll.Font = New Font(Coll.Font.FontFamily, 10.0F, Coll.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        Coll = Nothing
        With DataGrid
            .DataSource = Nothing
            .Visible = True
            .Left = 6
            .Top = 0
            .Height = 600
            .Width = 999
            .DataSource = ds.Tables("SKSavTranCV" & Node_ID)
            .Refresh()
            ' Columns exist only after binding; the first two are Rno and SavNo, the first fields
            ' in the SELECT list.
            .Columns(0).Width = 50
            .Columns(1).Width = 100
            .Focus()
        End With
    End Sub

End Class
