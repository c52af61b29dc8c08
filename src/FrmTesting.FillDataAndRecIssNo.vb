' Loads the settlement row selected in MsfShow into the testing form. It clears the fields, picks
' the metal, and copies the first matching Testing record into a single data row of Msf. It then
' finds the melting lots tied to the same settlement to set the melting number. Calc runs last,
' after Msf, TxtMeltingNo and TxtRecIssNo have been filled. TxtRecIssNo is set only by code,
' because its key handlers mark every keystroke as handled.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class FrmTesting
    Inherits System.Windows.Forms.Form

    Private Sub FillDatas()
        Call cls()
        ' cls runs before these guards, so the form is left cleared when no row is selected or
        ' viewing is off.
        If MsfShow.Row < 0 Then Exit Sub
        If ViewShowTF = False Then Exit Sub
        ' Doubled quotes keep the grid's metal code valid inside the SQL literal. The first match
        ' becomes CboMetal.Text, which the melting query later binds as @MetalName.
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where MetalCode='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' Order by Name", conset.MainCon, "")
        If CboMetal.Items.Count > 0 Then CboMetal.Text = CboMetal.Items(0)
        Dim Dr As Data.SqlClient.SqlDataReader
        ' Nulls count as zero. For example, Weight 10.000, NetWeight 9.500 and RtPureWt 0.300 give
        ' AssayWt 0.500 and TestingLoss 0.200. Only the first row read is used.
        Dr = conset.SKDATA("Select Weight,SubCode,NetWeight ReturnWt,isnull(Weight,0)-isnull(NetWeight,0) AssayWt,Procode,RtPureWt,isnull(Weight,0)-(isnull(NetWeight,0)+isnull(RtPureWt,0)) TestingLoss,Purity,CertificateNo,Amount,CusCode,(Select Top 1 Oper_ShName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Lab,(Select Top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) RtItem,(Select Top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.ProCode) RtPureItem from Testing D where isnull(de,'')<>'Y' and Entrypoint='TESTING' and SettRecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and SettBillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " ", conset.TranCon)
        If Dr.Read Then
            With Msf
                ' Resets the grid to a header plus one data row, with the row index in column 0.
                .Rows.Count = 2
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(Dr("Lab") & "")
                .Item(.Row, 2) = Format(Val(Dr("Weight") & ""), "0.000")
                .Item(.Row, 3) = Trim(Dr("RtItem") & "")
                .Item(.Row, 4) = Format(Val(Dr("ReturnWt") & ""), "0.000")
                .Item(.Row, 5) = Format(Val(Dr("AssayWt") & ""), "0.000")
                .Item(.Row, 6) = Trim(Dr("RtPureItem") & "")
                .Item(.Row, 7) = Format(Val(Dr("RtPureWt") & ""), "0.000")
                .Item(.Row, 8) = Format(Val(Dr("TestingLoss") & ""), "0.000")
                .Item(.Row, 9) = Val(Dr("Purity") & "")
                .Item(.Row, 10) = Trim(Dr("CertificateNo") & "")
                .Item(.Row, 11) = Format(Val(Dr("Amount") & ""), "0.00")
                ' Columns 12 to 14 hold the numeric codes behind the names shown in columns 1, 3
                ' and 6.
                .Item(.Row, 12) = Val(Dr("ProCode") & "")
                .Item(.Row, 13) = Val(Dr("SubCode") & "")
                .Item(.Row, 14) = Val(Dr("CusCode") & "")
            End With
        End If
        Dr.Close()
        Dim Sql As String
        Sql = ""

        With MsfMeltNo
            .Visible = True
            ' Sums the weight per melting lot. Only lots dated on or before the bill date are
            ' kept, and only if their BillNo appears among the Testing rows of this settlement.
            Sql = "select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,Sum(Weight) Weight,RefNo,BillNo,YearControl,Branch from Melting "
            Sql = Sql & " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            Sql = Sql & " and Metal=(select top 1 MetalCode from " & conset.MAINDB & ".dbo.Metal where MetalName=@MetalName) and BillNo in(select billno from Testing where isnull(de,'')<>'Y' and Entrypoint='TESTING' and SettRecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and SettBillNo=@SettBillNo and SettRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & ") "
            Sql = Sql & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch order by RDate,RecIssNo"
            Dim CN1 As New SqlConnection
            CN1.ConnectionString = conset.TranStr
            CN1.Open()
            Try
            Dim ad As New SqlDataAdapter(Sql, CN1)
            ad.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            ad.SelectCommand.Parameters.AddWithValue("@SettBillNo", Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""))
            Dim ds As New DataSet
            ad.Fill(ds, "SKSeper" & conset.Node_ID)
            ' Clearing DataSource first forces a rebind. The table name carries Node_ID.
            .DataSource = Nothing : .DataSource = ds.Tables("SKSeper" & conset.Node_ID)
            .Cols(0).Width = 75
            .Cols(1).Width = 80
            .Cols(2).Visible = False
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            ' The earliest lot by date and number sets TxtMeltingNo. If there are none, the value
            ' from cls remains.
            If .Rows.Count > 1 Then
            .Row = 1
            TxtMeltingNo.Text = Val(.Item(.Row, "MeltingNo"))
            End If
            ' The grid only holds the lookup result, so it is hidden again.
            .Visible = False
            Finally
            ' The connection closes even when Fill throws.
            CN1.Close()
            End Try
        End With
        TxtRecIssNo.Text = Val(MsfShow.Item(MsfShow.Row, "BillNo") & "")
        Call Calc()
    End Sub

    Private Sub TxtRecIssNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRecIssNo.KeyDown
        ' This and the KeyPress handler swallow input, so the number can only come from FillDatas.
        e.Handled = True
    End Sub

    Private Sub TxtRecIssNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRecIssNo.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtRecIssNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRecIssNo.TextChanged
    End Sub
End Class
