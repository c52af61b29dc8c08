' FillProduct handles a cell of the order grid MsfSA, and what it does depends on which column is
' current. In column 80, when column 78 is blank, it opens the MsfSaProduct pop-up, fills it with
' active SubProduct rows and moves focus to CboSASubName. In column 88 it may ask for a password,
' depending on the company code. It then copies the row's making, hallmark and wastage figures
' into twelve text boxes and shows the FrameWastage panel. Finally it fills MsfWastage with the
' master charges from HmMcWastage beside the row's estimated values. It relies on state shared
' with the rest of the form: conset, SubProductWiseWastage and StrRateMode.
Imports System.Data.SqlClient
Imports aForge.Video.DirectShow
Imports aForge.Video
Imports System.Drawing.Imaging
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1BarCode
Imports C1.C1Excel
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads MsfSA.Col and MsfSA.Row, so the caller must set both first. Nothing happens in any
    ''' column other than 80 or 88, or in column 80 when column 78 of the row already holds text.
    ''' </summary>
    Private Sub FillProduct()
        Dim Cn As SqlConnection
        Dim Da As SqlDataAdapter
        Dim DtSSA As DataSet
        Dim MyStr As String
        Dim GetVa As Double
        Dim sno As Integer
        Dim rsTemp As SqlDataReader
        If MsfSA.Col = 80 And Trim(MsfSA.Item(MsfSA.Row, 78) & "") = "" Then
            Dim MyGrid As C1FlexGrid
            MyGrid = MsfSaProduct
            Dim CA As Integer = 0
            ' The pop-up's top edge is set from the number in column 77 of the row. A value of 3
            ' gives 3 * 19 + 142 = 199. Zero, blank or non-numeric text makes Val return 0, which
            ' is treated as 1, giving 161.
            CA = Val(MsfSA.Item(MsfSA.Row, 77) & "")
            If CA = 0 Then CA = 1
            MyGrid.Top = (CA * 19) + 142
            MyGrid.Width = 550
            MyGrid.Height = 225
            MyGrid.Left = 135
            ' Size and position are applied before this check. If the grid is already open, a
            ' repeat call only moves it and skips the database reload.
            If MyGrid.Visible = True Then Exit Sub
            MyGrid.Visible = True
            Cn = New SqlClient.SqlConnection
            Cn.ConnectionString = conset.MainStr
            Cn.Open()

            MyStr = ""
            ' The literal 0 in SNo only reserves the column; the loop below overwrites it with row
            ' numbers. Rows whose Active is null pass the isnull filter, so only rows marked 'N'
            ' are left out.
            MyStr = "Select 0 SNo,SubShName Product,SubProName Description,SubCode From SubProduct "
            MyStr = MyStr & " where isnull(Active,'')<>'N' "
            MyStr = MyStr & " order by SubShName"
            Da = New SqlDataAdapter(MyStr, Cn)
            DtSSA = New DataSet
            ' Each call fills a new DataSet. The table name carries conset.Node_ID, and the
            ' binding below looks the table up under that same name.
            Da.Fill(DtSSA, "SKSalProduct" & conset.Node_ID)
            Cn.Close()
            ' The DataSource is cleared before the new table is bound, so the grid takes its
            ' columns again from the fresh table.
            MyGrid.DataSource = Nothing
            MyGrid.DataSource = DtSSA.Tables("SKSalProduct" & conset.Node_ID)
            MyGrid.Cols(0).Width = 40
            MyGrid.Cols(1).Width = 100
            MyGrid.Cols(2).Width = 350

            ' SubCode stays in the bound table but is hidden from the user.
            MyGrid.Cols(3).Visible = False
            MyGrid.Refresh()
            sno = 0
            ' Numbering starts at row 1, so row 0, the header, keeps its caption. Five products
            ' give Rows.Count = 6 and numbers 1 to 5. With no products the loop does not run.
            For sno = 1 To MyGrid.Rows.Count - 1
                MyGrid.Item(sno, 0) = sno
            Next

            ' Focus goes to CboSASubName while the pop-up stays visible. Setting MyGrid to Nothing
            ' only drops the local reference; the grid itself stays open.
            CboSASubName.Focus()
            MyGrid = Nothing
        ElseIf MsfSA.Col = 88 Then
            ' Company codes are grouped for the password check, and each group compares against
            ' its own parameter key. Any other company goes straight on to the rate panel. The
            ' typed text is trimmed and upper-cased, but the stored parameter is only upper-cased.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" _
                Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                conset.MsgMessage = "Enter Password for Rate Method"
                conset.MsgTitle = "R.Anand"

                ' The shared FrmMsgBox input is masked only for this prompt. PasswordChar is
                ' cleared after ShowDialog so later prompts through the same box show plain text.
                FrmMsgBox.TxtInput.PasswordChar = "*"

                FrmMsgBox.TxtInput.Text = ""
                conset.MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""

                ' A wrong password leaves before any text box, label or panel is changed, so the
                ' row's values stay as they were.
                If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("ORDERRATEMETHODPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            ElseIf UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Then
                conset.MsgMessage = "Enter Password for Rate Method"
                conset.MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                conset.MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("ORDERRATEMETHODPASSWORD2", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            ElseIf UCase(Trim(conset.compcode)) = "SRRB8" Then
                conset.MsgMessage = "Enter Password for Rate Method"
                conset.MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                conset.MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("ORDERRATEMETHODPASSWORD3", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If

            Dim MyGrid As C1FlexGrid
            MyGrid = MsfSA
            ' Columns 18 to 29 of the row come in three groups of four, each in the order fixed,
            ' per-gram, per-piece and percent. Making charge is 18 to 21, hallmark 22 to 25 and
            ' wastage 26 to 29. Val turns a blank cell into 0.
            TxtMCfix.Text = Val(MyGrid.Item(MyGrid.Row, 18) & "")
            TxtMCgm.Text = Val(MyGrid.Item(MyGrid.Row, 19) & "")
            TxtMCpcs.Text = Val(MyGrid.Item(MyGrid.Row, 20) & "")
            TxtMCper.Text = Val(MyGrid.Item(MyGrid.Row, 21) & "")
            TxtHMfix.Text = Val(MyGrid.Item(MyGrid.Row, 22) & "")
            TxtHMgm.Text = Val(MyGrid.Item(MyGrid.Row, 23) & "")
            TxtHMpcs.Text = Val(MyGrid.Item(MyGrid.Row, 24) & "")
            TxtHMper.Text = Val(MyGrid.Item(MyGrid.Row, 25) & "")
            TxtWasFix.Text = Val(MyGrid.Item(MyGrid.Row, 26) & "")
            TxtWasgm.Text = Val(MyGrid.Item(MyGrid.Row, 27) & "")
            TxtWasPcs.Text = Val(MyGrid.Item(MyGrid.Row, 28) & "")
            TxtWasPer.Text = Val(MyGrid.Item(MyGrid.Row, 29) & "")
            MyGrid = Nothing
            ' Column 11 holds "name`code". The label takes the text before the backtick (empty
            ' when there is none), and the lookup below takes the number after it.
            LblProduct.Text = Trim(Mid(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), 1, Math.Max(0, InStr(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), "`") - 1)))
            ' The wastage panel is shown before any lookup. It stays visible even when the lookups
            ' below find nothing or exit early.
            Dim FDG As Panel
            FDG = FrameWastage
            FDG.Visible = True
            FDG.Top = 2
            FDG.Left = 332
            FDG.Width = 403
            FDG.Height = 485
            FDG.Refresh()
            FDG = Nothing

            Dim FsgRate As C1FlexGrid
            FsgRate = MsfWastage
            ' The grid is reset to a single header row with three columns. Each block below adds
            ' one row at the end and makes it current before writing it, so rows appear in the
            ' order written.
            FsgRate.Clear()
            FsgRate.Rows.Count = 1
            FsgRate.Cols.Count = 3
            FsgRate.Row = FsgRate.Rows.Count - 1
            FsgRate.Item(FsgRate.Row, 0) = "Details"
            FsgRate.Item(FsgRate.Row, 1) = "Actual"
            FsgRate.Item(FsgRate.Row, 2) = "Estimated"
            ' StrRateMode is a form-level flag, and here it is set back to False every time the
            ' panel opens.
            StrRateMode = False
            GetVa = 0
            ' The customer named FIXWASTAGE supplies the cuscode that keys the HmMcWastage slabs.
            ' If no such customer exists, no rows are added and the grid keeps only its header.
            rsTemp = conset.SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", conset.MainCon)
            If rsTemp.Read = True Then
                If Not rsTemp.Item("CusCode") Is DBNull.Value Then
                    GetVa = Val(rsTemp("cuscode"))
                End If
                ' The record exists, but its code is null or zero. The user is told to create the
                ' head, and the panel is left showing only the header row.
                If Val(GetVa) = 0 Then
                    MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                    Exit Sub
                End If
                ' SubProductWiseWastage decides the key. When true, the lookup uses the
                ' sub-product code in column 11; otherwise it uses the product code in column 10.
                ' Both take the number after the backtick: "Ring`12" gives 12. Text with no
                ' backtick gives InStr 0, so Mid returns the whole text and Val gives 0. The row's
                ' weight in column 5 is written with three decimals, so 8.5 becomes 8.500, and
                ' must fall inside the slab's range, ends included. Rows flagged de = 'Y' are left
                ' out.
                If SubProductWiseWastage = True Then
                    rsTemp = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and " &
                                            "cuscode=" & Val(GetVa) & " and " & Format(Val(Trim(MsfSA.Item(MsfSA.Row, 5) & "")), "0.000") & " between fromweight and ToWeight and " _
                                            & "Subcode=" & Val(Mid(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), InStr(Trim(MsfSA.Item(MsfSA.Row, 11) & ""), "`") + 1)) & " ", conset.MainCon)
                Else
                    rsTemp = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and " &
                                            "cuscode=" & Val(GetVa) & " and " & Format(Val(Trim(MsfSA.Item(MsfSA.Row, 5) & "")), "0.000") & " between fromweight and ToWeight and " _
                                            & "Procode=" & Val(Mid(Trim(MsfSA.Item(MsfSA.Row, 10) & ""), InStr(Trim(MsfSA.Item(MsfSA.Row, 10) & ""), "`") + 1)) & " ", conset.MainCon)
                End If

                ' Only the first matching slab is read. The Actual column gets the master value,
                ' and the Estimated column gets the matching text box filled from the row above.
                If rsTemp.Read = True Then
                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Was %"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("WasPer") & "")
                    ' A zero estimate shows as an empty cell rather than 0. For example, TxtWasPer
                    ' holding "0" leaves the cell blank, while "2.5" shows 2.5.
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtWasPer.Text) = 0, "", Val(TxtWasPer.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Was_GM"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("WasGm") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtWasgm.Text) = 0, "", Val(TxtWasgm.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Was_Fix"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("WasFix") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtWasFix.Text) = 0, "", Val(TxtWasFix.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Was_Pcs"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("WasPcs") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtWasPcs.Text) = 0, "", Val(TxtWasPcs.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "MC %"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("McPer") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtMCper.Text) = 0, "", Val(TxtMCper.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "MC_GM"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("McGm") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtMCgm.Text) = 0, "", Val(TxtMCgm.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "MC_Fix"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("McFix") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtMCfix.Text) = 0, "", Val(TxtMCfix.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "MC_Pcs"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("MCPcs") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtMCpcs.Text) = 0, "", Val(TxtMCpcs.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "HM %"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("HMPer") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtHMper.Text) = 0, "", Val(TxtHMper.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "HM_GM"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("HMGM") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtHMgm.Text) = 0, "", Val(TxtHMgm.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "HM_Fix"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("HMFix") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtHMfix.Text) = 0, "", Val(TxtHMfix.Text))

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "HM_Pcs"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("HMPCs") & "")
                    FsgRate.Item(FsgRate.Row, 2) = IIf(Val(TxtHMpcs.Text) = 0, "", Val(TxtHMpcs.Text))

                    ' Rate, Rate % and Rate Plus come only from the slab. Nothing on the row
                    ' matches them, so their Estimated cells stay blank.
                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Rate"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("Rate") & "")
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Rate %"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("RatePlusPer") & "")
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Rate Plus"
                    FsgRate.Item(FsgRate.Row, 1) = Val(rsTemp.Item("RatePlus") & "")
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    ' Market Rate is taken from column 34 of the order row, and the same value
                    ' goes into both columns.
                    FsgRate.Item(FsgRate.Row, 0) = "Market Rate"
                    FsgRate.Item(FsgRate.Row, 1) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                    FsgRate.Item(FsgRate.Row, 2) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                Else
                    ' When no slab matches, the same sixteen labels are written with empty values.
                    ' The panel keeps one layout whether or not a slab was found, and only Market
                    ' Rate is filled in.
                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Was %"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Was_GM"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Was_Fix"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Was_Pcs"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "MC %"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "MC_GM"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "MC_Fix"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "MC_Pcs"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "HM %"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "HM_GM"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "HM_Fix"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "HM_Pcs"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Rate"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Rate %"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Rate Plus"
                    FsgRate.Item(FsgRate.Row, 1) = ""
                    FsgRate.Item(FsgRate.Row, 2) = ""

                    FsgRate.Rows.Count = FsgRate.Rows.Count + 1
                    FsgRate.Row = FsgRate.Rows.Count - 1
                    FsgRate.Item(FsgRate.Row, 0) = "Market Rate"
                    FsgRate.Item(FsgRate.Row, 1) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                    FsgRate.Item(FsgRate.Row, 2) = Val(MsfSA.Item(MsfSA.Row, 34) & "")
                End If
            End If

            ' Only the local reference is released; MsfWastage keeps the rows just written.
            FsgRate = Nothing
        End If
    End Sub

End Class
