' Builds a market-rate view in the MSF grid: three fixed header rows, then one row per active
' stock type, each filled from the newest non-deleted MarketRate record for that stock type and
' metal. Stock types come from one adapter fill on a connection that is closed at once. Rates are
' read per row through conset.SKDATA. The metal and branch combos narrow both queries unless blank
' or "ALL". Enter or a metal change reruns the view, and F1 reloads the metal list.
Imports System.Data.SqlClient
Partial Public Class FrmMarketRate
    Inherits System.Windows.Forms.Form

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click

        With MSF
            ' Cutting the grid back to one row discards earlier results, so repeated views rebuild
            ' the headers instead of appending below old data.
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 12
            .Item(.Row, 0) = "Branch"
            .Cols(0).Visible = False
            .Item(.Row, 1) = "Metal"
            .Cols(1).Width = 200
            .Item(.Row, 2) = "StockType"
            .Cols(2).Width = 350
            .Item(.Row, 3) = "Sales Rate"
            .Cols(3).Width = 100
            .Item(.Row, 4) = "Purchase Rate"
            .Cols(4).Width = 100
            .Item(.Row, 5) = "Purchase Rate"
            .Cols(5).Width = 100
            .Item(.Row, 6) = "Purchase Rate"
            .Cols(6).Width = 100
            .Item(.Row, 7) = "Purchase Rate"
            .Cols(7).Width = 100
            .Item(.Row, 8) = "StockTypeCode"
            .Item(.Row, 9) = "Metal_code"
            .Item(.Row, 10) = "BranchCode"
            .Item(.Row, 11) = "MetalCode"
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            ' Free merging combined with row-level AllowMerging lets the four identical "Purchase
            ' Rate" labels merge into one cell, with "Exchange" and "Cash" merging in pairs
            ' beneath.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 4) = "Exchange"
            .Item(.Row, 5) = "Exchange"
            .Item(.Row, 6) = "Cash"
            .Item(.Row, 7) = "Cash"
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 4) = "By %"
            .Item(.Row, 5) = "By Rate"
            .Item(.Row, 6) = "By %"
            .Item(.Row, 7) = "By Rate"
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ' The three header rows stay fixed while scrolling, so data rows start at index 3.
            .Rows.Fixed = 3
        End With

        Dim QryStr As String = "", Ferf As Double = 0
        Dim GR As SqlDataReader

        Dim cmDCB As New SqlCommandBuilder
        Dim adp As New SqlDataAdapter
        Dim dt1 As New DataTable

        dt1 = New DataTable
        Dim cn As New SqlConnection
        cn.ConnectionString = conset.MainStr
        cn.Open()

        ' The subquery attaches the metal's short code, and isnull(Active,'')<>'N' counts a null
        ' Active as active.
        QryStr = "Select (select top 1 metalcode from metal where metal_code=d.metal_code) MetalCode," &
        "* from StockType D where isnull(Active,'')<>'N' "
        ' The filter applies only to a real metal name; doubling single quotes keeps a name such
        ' as O'Ring inside the SQL literal.
        If Trim(CboMetalV.Text) <> "" And Trim(CboMetalV.Text) <> "ALL" Then
            QryStr = QryStr & " and isnull(Metal_Code,0)=(select top 1 Metal_Code from Metal where " &
                "MetalName='" & Replace(Trim(CboMetalV.Text), "'", "''") & "') "
        End If
        QryStr = QryStr & " Order by Metal_Code,StockType"
        adp = New SqlDataAdapter(QryStr, cn)
        cmDCB = New SqlCommandBuilder(adp)
        ' Finally closes the connection even when Fill throws; the exception still propagates.
        Try
            adp.Fill(dt1)
        Finally
            cn.Close()
        End Try

        r = 0
        ' Every stock type gets a grid row even without a rate record; then only columns 2, 8, 9
        ' and 11 are filled.
        While r < dt1.Rows.Count

            MSF.Rows.Count = MSF.Rows.Count + 1
            MSF.Row = MSF.Rows.Count - 1

            MSF.Item(MSF.Row, 2) = Trim(dt1.Rows(r)("StockType") & "")
            MSF.Item(MSF.Row, 8) = Val(dt1.Rows(r)("StockTypeCode") & "")
            MSF.Item(MSF.Row, 9) = Val(dt1.Rows(r)("Metal_Code") & "")
            MSF.Item(MSF.Row, 11) = UCase(Trim(dt1.Rows(r)("MetalCode") & ""))

            ' CONVERT style 100 yields text like "Jan  5 2024  9:30AM", and Right(...,7) with
            ' LTrim leaves "9:30AM".
            QryStr = "Select Top 1 LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) Times, " &
                    "(Select top 1 Branch from .dbo.Branch with (nolock) " &
                    "where BranchCode=D.Branch) BranchName,(Select top 1 MetalName from Metal where " &
                    "metal_Code=D.Metal_Code) Metal,(Select top 1 StockType from StockType where " &
                    "StockTypeCode=D.StockTypeCode) StockType,* From MarketRate D where isnull(de,'')<>'Y' "

            If Trim(CboMetalV.Text) <> "" And Trim(CboMetalV.Text) <> "ALL" Then
                QryStr = QryStr & " and isnull(Metal_Code,0)=(select top 1 Metal_Code from Metal where " &
                    "MetalName='" & Replace(Trim(CboMetalV.Text), "'", "''") & "') "
            End If

            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                QryStr = QryStr & " and isnull(Branch,0)=(select top 1 BranchCode from .dbo.Branch with (nolock) where " &
                                "Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If

            QryStr = QryStr & " and StockTypeCode=" & Val(dt1.Rows(r)("StockTypeCode") & "")
            QryStr = QryStr & " and Metal_Code=" & Val(dt1.Rows(r)("Metal_Code") & "")
            ' Top 1 with this ordering picks the latest date, and on the same date the highest
            ' RNo.
            QryStr = QryStr & " order by IDate Desc, RNo Desc"

            GR = conset.SKDATA(QryStr, conset.MainCon)
            If GR.Read = True Then

                ' The date part plus the time text, e.g. "05/Jan/2024 9:30AM", is parsed by CDate.
                ' Because this runs for each matched row, the picker ends on the last matched
                ' stock type's time, not necessarily the latest.
                DtpBillDate.Value = CDate(Format(GR("IDate"), "dd/MMM/yyyy") & " " & Trim(GR("Times") & ""))
                MSF.Item(MSF.Row, 1) = Trim(GR("Metal") & "")
                ' Replaces the stock type name written earlier with the one looked up through the
                ' rate record.
                MSF.Item(MSF.Row, 2) = Trim(GR("StockType") & "")
                MSF.Item(MSF.Row, 3) = Trim(GR("SRate") & "")
                MSF.Item(MSF.Row, 4) = Trim(GR("ERatePer") & "")
                MSF.Item(MSF.Row, 5) = Trim(GR("ERate") & "")
                MSF.Item(MSF.Row, 6) = Trim(GR("CRatePer") & "")
                MSF.Item(MSF.Row, 7) = Trim(GR("CRate") & "")

            End If
            r = r + 1
        End While

        MSF.Refresh()

    End Sub

    Private Sub CboMetalV_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetalV.Enter

    End Sub

    Private Sub CboMetalV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetalV.KeyDown
        Select Case e.KeyCode

            Case Keys.Enter
                ' Enter reruns the view using the combo's current text.
                cmdView_Click(cmdView, e)
            Case Keys.F1
                ' F1 refills the metal list with an "ALL" entry, then sends F4 to drop the list
                ' open.
                CboMetalV = conset.FillComboBoxNormal(CboMetalV, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", conset.MainCon, "ALL")
                SendKeys.Send("{F4}")
        End Select


    End Sub

    ''' <summary>
    ''' Minimizes every open form except those tagged "mainform" and this form, matched by Name.
    ''' </summary>
    Private Sub VisibleSep()

        For Each c As Form In Application.OpenForms

            If Trim(c.Tag) <> "mainform" And Trim(c.Name) <> Name Then
                c.WindowState = FormWindowState.Minimized

            End If

        Next

    End Sub

    Private Sub CboMetalV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetalV.SelectedIndexChanged
        ' Any selection change, including one made while the list is refilled, reruns the whole
        ' view.
        cmdView_Click(cmdView, e)
    End Sub

End Class
