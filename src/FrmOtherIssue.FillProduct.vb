' FillProduct reacts to the current cell of grid MsfSA in one of two ways. In column 80, when
' column 78 of the current row is blank, it places the MsfSaProduct popup below that row, loads
' the active sub-products into it, numbers the rows and moves focus to CboSASubName. In column 88,
' it copies the row's charge values into the text boxes, shows FrameWastage and rebuilds
' MsfWastage as a Details/Actual/Estimated table. The Actual figures come from an HmMcWastage
' weight slab, and the Estimated figures are read back from those text boxes, so the text boxes
' must be filled before the table is built.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    'Code for fill the Product at the MSFGrid Event
    Private Sub FillProduct()
        ' Both conditions must hold for the popup branch; a non-blank column 78 in column 80 skips
        ' both branches, because the ElseIf only tests for column 88.
        If MsfSA.Col = 80 And Trim(MsfSA.Item(MsfSA.Row, 78) & "") = "" Then
            With MsfSaProduct
                Dim R As Integer = 0
                ' Column 77 sets the vertical position; Val turns a blank or non-numeric cell into
                ' 0, which is raised to 1. For example, R=3 gives Top = 3*19+142 = 199, and R=0
                ' gives 1*19+142 = 161.
                R = Val(MsfSA.Item(MsfSA.Row, 77) & "")
                If R = 0 Then R = 1
                .Top = R * 19 + 142
                .Width = 550
                .Height = 225
                .Left = 135
                ' Position and size are still updated for an already visible popup, but the reload
                ' and refocus are skipped, so repeated calls do not requery the database.
                If .Visible = True Then Exit Sub
                .Visible = True

                Dim CmdTmp As SqlConnection
                CmdTmp = New SqlConnection
                ' This connection is built from conset.MainStr and is separate from
                ' conset.MainCon, which the column 88 branch uses.
                CmdTmp.ConnectionString = conset.MainStr
                CmdTmp.Open()

                Dim strSql As String = ""
                Dim Da As SqlDataAdapter
                Dim Ds As DataSet
                'fill the product


                strSql = ""
                ' SNo is selected as a constant 0 only to reserve grid column 0, which the loop
                ' below overwrites with running numbers. SubCode is fetched as column 3 and then
                ' hidden.
                strSql = "Select 0 SNo,SubShName Product,SubProName Description,SubCode From SubProduct "
                ' isnull maps a NULL Active to '', so only rows explicitly marked 'N' are
                ' excluded.
                strSql = strSql + " where isnull(Active,'')<>'N' "
                strSql = strSql + " order by SubShName"
                Da = New SqlDataAdapter(strSql, CmdTmp)
                Ds = New DataSet
                ' The table name carries conset.Node_ID, and the same expression must be used when
                ' binding below or Tables() will not find it.
                Da.Fill(Ds, "SKSalProduct" & conset.Node_ID)
                CmdTmp.Close()
                ' The binding is cleared before the new table is attached, so the grid does not
                ' keep the previous result.
                .DataSource = Nothing
                .DataSource = Ds.Tables("SKSalProduct" & conset.Node_ID)
                ' The widths follow the SELECT column order: SNo, Product, Description, with
                ' SubCode hidden.
                .Cols(0).Width = 40
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                .Cols(3).Visible = False
                .Refresh()

                Dim I As Integer = 0
                ' Numbering starts at row 1 and leaves row 0 untouched, so with three products the
                ' rows receive 1, 2 and 3.
                For I = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next
                CboSASubName.Focus()
            End With
        ElseIf MsfSA.Col = 88 Then
            With MsfSA
                ' Val turns blank cells into 0. Columns 18–21 feed the MC boxes, 22–25 the HM
                ' boxes and 26–29 the wastage boxes, each group in fix, gm, pcs, per order.
                TxtMCfix.Text = Val(.Item(.Row, 18) & "")
                TxtMCgm.Text = Val(.Item(.Row, 19) & "")
                TxtMCpcs.Text = Val(.Item(.Row, 20) & "")
                TxtMCper.Text = Val(.Item(.Row, 21) & "")

                TxtHMfix.Text = Val(.Item(.Row, 22) & "")
                TxtHMgm.Text = Val(.Item(.Row, 23) & "")
                TxtHMpcs.Text = Val(.Item(.Row, 24) & "")
                TxtHMper.Text = Val(.Item(.Row, 25) & "")

                TxtWasFix.Text = Val(.Item(.Row, 26) & "")
                TxtWasgm.Text = Val(.Item(.Row, 27) & "")
                TxtWasPcs.Text = Val(.Item(.Row, 28) & "")
                TxtWasPer.Text = Val(.Item(.Row, 29) & "")
            End With

            ' Column 11 holds "name`code", and the label takes the part before the backtick. If
            ' the backtick is missing, the label is left empty.
            LblProduct.Text = Trim(Mid(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), 1, Math.Max(0, InStr(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), "`") - 1)))

            ' The frame's position and size are fixed values and do not depend on the current row.
            With FrameWastage
                .Visible = True
                .Top = 2
                .Left = 332
                .Width = 403
                .Height = 485
                .Refresh()
            End With

            With MsfWastage
                ' Clearing and setting Rows.Count to 1 leaves only the header row, so each call
                ' rebuilds the table from scratch.
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 3
                ' Every append below follows the same pattern: Rows.Count grows by one and .Row
                ' points at the new last row, so .Item(.Row, n) writes into it.
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Details"
                .Item(.Row, 1) = "Actual"
                .Item(.Row, 2) = "Estimated"

                ' This flag is reset on every rebuild, before any lookup can exit the method
                ' early.
                StrRateMode = False

                Dim RdTmp As SqlClient.SqlDataReader
                Dim FixW As Double = 0
                ' The customer row named FIXWASTAGE supplies the cuscode that keys the HmMcWastage
                ' lookup. If no such row exists, the method ends with only the header row in the
                ' table.
                RdTmp = conset.SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", conset.MainCon)
                If RdTmp.Read Then
                    ' The DBNull check runs before Val, so a NULL CusCode leaves FixW at 0 and
                    ' triggers the message below.
                    If RdTmp.Item("CusCode") Is DBNull.Value = False Then FixW = Val(RdTmp.Item("cuscode"))
                    ' A zero code stops the rebuild after the message, leaving the frame shown
                    ' with only the header row.
                    If Val(FixW) = 0 Then
                        MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                        Exit Sub
                    End If
                    ' The flag decides the lookup key. It is either the sub-product code after the
                    ' backtick in column 11 or the product code after the backtick in column 10.
                    ' The weight in column 5 is formatted to three decimals and tested against the
                    ' slab. For example, "12.5" becomes 12.500 between fromweight and ToWeight,
                    ' and "RING`42" yields InStr 5, Mid from 6, giving 42. Without a backtick, Mid
                    ' starts at 1 and Val reads only the leading digits of the whole text.
                    If SubProductWiseWastage = True Then
                        RdTmp = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(FixW) & " and " & Format(Val(Trim(MsfSA.Item(MsfSA.Row, 5) & "")), "0.000") & " between fromweight and ToWeight and Subcode=" & Val(Mid(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), InStr(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), "`") + 1)) & " ", conset.MainCon)
                    Else
                        RdTmp = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(FixW) & " and " & Format(Val(Trim(MsfSA.Item(MsfSA.Row, 5) & "")), "0.000") & " between fromweight and ToWeight and Procode=" & Val(Mid(Trim(MsfSA.Item(MsfSA.Row, 10) & ""), InStr(Trim(MsfSA.Item(MsfSA.Row, 10) & ""), "`") + 1)) & " ", conset.MainCon)
                    End If

                    ' Only the first matching slab row is read. Its master values go into Actual,
                    ' and the text box values go into Estimated.
                    If RdTmp.Read Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was %"
                        .Item(.Row, 1) = Val(RdTmp.Item("WasPer") & "")
                        ' A zero estimate is shown as blank, so only non-zero row values appear in
                        ' the Estimated column.
                        .Item(.Row, 2) = IIf(Val(TxtWasPer.Text) = 0, "", Val(TxtWasPer.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_GM"
                        .Item(.Row, 1) = Val(RdTmp.Item("WasGm") & "")
                        .Item(.Row, 2) = IIf(Val(TxtWasgm.Text) = 0, "", Val(TxtWasgm.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_Fix"
                        .Item(.Row, 1) = Val(RdTmp.Item("WasFix") & "")
                        .Item(.Row, 2) = IIf(Val(TxtWasFix.Text) = 0, "", Val(TxtWasFix.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_Pcs"
                        .Item(.Row, 1) = Val(RdTmp.Item("WasPcs") & "")
                        .Item(.Row, 2) = IIf(Val(TxtWasPcs.Text) = 0, "", Val(TxtWasPcs.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC %"
                        .Item(.Row, 1) = Val(RdTmp.Item("McPer") & "")
                        .Item(.Row, 2) = IIf(Val(TxtMCper.Text) = 0, "", Val(TxtMCper.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_GM"
                        .Item(.Row, 1) = Val(RdTmp.Item("McGm") & "")
                        .Item(.Row, 2) = IIf(Val(TxtMCgm.Text) = 0, "", Val(TxtMCgm.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_Fix"
                        .Item(.Row, 1) = Val(RdTmp.Item("McFix") & "")
                        .Item(.Row, 2) = IIf(Val(TxtMCfix.Text) = 0, "", Val(TxtMCfix.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_Pcs"
                        .Item(.Row, 1) = Val(RdTmp.Item("MCPcs") & "")
                        .Item(.Row, 2) = IIf(Val(TxtMCpcs.Text) = 0, "", Val(TxtMCpcs.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM %"
                        .Item(.Row, 1) = Val(RdTmp.Item("HMPer") & "")
                        .Item(.Row, 2) = IIf(Val(TxtHMper.Text) = 0, "", Val(TxtHMper.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_GM"
                        .Item(.Row, 1) = Val(RdTmp.Item("HMGM") & "")
                        .Item(.Row, 2) = IIf(Val(TxtHMgm.Text) = 0, "", Val(TxtHMgm.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_Fix"
                        .Item(.Row, 1) = Val(RdTmp.Item("HMFix") & "")
                        .Item(.Row, 2) = IIf(Val(TxtHMfix.Text) = 0, "", Val(TxtHMfix.Text))

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_Pcs"
                        .Item(.Row, 1) = Val(RdTmp.Item("HMPCs") & "")
                        .Item(.Row, 2) = IIf(Val(TxtHMpcs.Text) = 0, "", Val(TxtHMpcs.Text))

                        ' The three rate rows take only master values and always leave Estimated
                        ' blank.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate"
                        .Item(.Row, 1) = Val(RdTmp.Item("Rate") & "")
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate %"
                        .Item(.Row, 1) = Val(RdTmp.Item("RatePlusPer") & "")
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate Plus"
                        .Item(.Row, 1) = Val(RdTmp.Item("RatePlus") & "")
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        ' Market Rate comes from column 34 of the current row and fills both
                        ' columns, the same as in the no-match branch.
                        .Item(.Row, 0) = "Market Rate"
                        .Item(.Row, 1) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                        .Item(.Row, 2) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                    Else
                        ' When no slab matches, the same sixteen labels are added in the same
                        ' order with blank values. The table layout is therefore identical either
                        ' way, and only Market Rate carries a figure.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was %"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_GM"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_Fix"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Was_Pcs"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC %"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_GM"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_Fix"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "MC_Pcs"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM %"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_GM"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_Fix"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "HM_Pcs"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate %"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Rate Plus"
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Market Rate"
                        ' Column 34 is read again here, so Market Rate is filled even when no
                        ' master slab was found.
                        .Item(.Row, 1) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                        .Item(.Row, 2) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                    End If
                End If
            End With
        End If
    End Sub
End Class
