' Fills in a party's combined opening amount and weight on this repair-issue form, and shows a
' pick list of repair orders for the first column of the sales grid. Pressing Enter in the party
' combo resolves the typed text to a customer code, either directly or through a dealer-seal
' lookup that can re-enter the handler. The code is then used to total OpeningBal and DPurchase
' rows. The party, opening and purchase queries share TranCon and the MainForm command and reader
' fields, and the customer lookup uses MainCon. FillProduct places the MsfSaProduct grid over the
' current MsfSA row, and the sub-name combo's keys pass on to that grid.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown

        If e.KeyCode = Keys.Enter Then
            Dim StrPartyName, StrPartySealName As String
            StrPartyName = ""
            StrPartyName = ""
            ' Text without a backtick is taken as a dealer seal to look up, not as a chosen party.
            ' Only text with a backtick goes on to the balance queries below.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                StrPartySealName = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' The first lookup needs an exact DealerSeal match. One hit is taken straight
                    ' away and the handler runs again with that item's text. Several hits open the
                    ' drop-down with F4 so the user can choose.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, , 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    Else
                        ' If nothing matched exactly, a prefix LIKE search on the seal is run. For
                        ' the listed company codes it also requires an ACCOUNTS customer that is
                        ' not marked deleted. If neither search finds anything, control falls
                        ' through to the "Party Name Invalid" message.
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(StrPartySealName, "'", "''") & "%' Order By B.CusName", TranCon, , 1)
                        Else
                            CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(StrPartySealName, "'", "''") & "%' Order By Name", TranCon, , 1)
                        End If
                        If CmbParty.Items.Count = 1 Then
                            CmbParty.Text = CmbParty.Items(0)
                            CmbParty_KeyDown(CmbParty, E1)
                            Exit Sub
                        ElseIf CmbParty.Items.Count > 1 Then
                            CmbParty.Focus()
                            SendKeys.Send("{F4}")
                            Exit Sub
                        End If
                    End If
                End If
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub

            End If
            ' Both totals are cleared first, because the purchase step below adds onto whatever
            ' the opening step leaves here.
            TxtOpAmt.Text = ""
            TxtOpWeight.Text = ""

            '------  Sales opening
            MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
            ' A non-zero state means the connection is not closed. It is closed and reopened so
            ' each command starts on a fresh connection.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()

            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
                If MainForm.RSS("Weight") IsNot DBNull.Value Then TxtOpWeight.Text = Format(MainForm.RSS("Weight"), "0.000")
                If MainForm.RSS("Amount") IsNot DBNull.Value Then TxtOpAmt.Text = Format(MainForm.RSS("Amount"), "0.00")
            End If
            ' The rate is fixed at 1, so dividing issue weights by it leaves them unchanged apart
            ' from rounding to three decimals.
            Dim PurConverRate As Double
            PurConverRate = 1


            ' The sign depends on ConvertString. For amount, '' and 'WC' count receipts as
            ' positive, 'WR' counts issues as positive, and every other code adds 0. For weight,
            ' only 'WC', 'WR' and 'CW' count, with receipts positive and issues negative.
            MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                   " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                   " when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," & _
                   "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurConverRate) & ",3) end)" & _
                   " when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurConverRate) & ",3) end)" & _
                   " when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurConverRate) & ",3) END)" & _
                   "    else 0 End) Weight" & _
                   "  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "" & _
                   "   and isnull(de,'')<>'Y' ", TranCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()

            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
                ' The purchase net is added to the opening figure. An opening of 10.000 plus a
                ' purchase net of -2.500 shows 7.500. A NULL sum leaves the opening value as it
                ' is.
                If MainForm.RSS("Weight") IsNot DBNull.Value Then TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS("Weight"), "0.000")), "0.000")
                If MainForm.RSS("Amount") IsNot DBNull.Value Then TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS("Amount"), "0.00")), "0.00")
            End If


            ' The customer reader is opened here, and closed at once as nothing is read from it.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            MainForm.RSS.Close()

            TxtStaffName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists every undeleted party whose Metals code is G, S, P, O or D. When
            ' CboCategory has text, the list is also limited to that customer category.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  and isnull(A.Metals,'') in('G','S','P','O','D')  " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, , 1)
            SendKeys.Send("{F4}")
            Exit Sub

        End If

    End Sub
    ''' <summary>
    ''' Str is late-bound, so any object with a backcolor member works. Pattern 1 gives aqua, 2
    ''' gives the 255,224,192 colour, and any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        ' Leaving the party combo resets it to white through the default branch.
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        ' Enter is passed to the product grid's own KeyDown handler with the same event arguments,
        ' so the grid acts as if the key was pressed on it. This only happens while the grid is
        ' shown.
        If e.KeyCode = 13 Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct.Focus()
            End If
        End If

    End Sub

    Private Sub FillProduct(ByVal RepairNo As String)
        Dim Cnsal As SqlConnection
        Dim SqlStr As String, SqlDa As System.Data.SqlClient.SqlDataAdapter, SqlDS As DataSet
        Dim RowNo As Integer, ColMovStr As Integer
        Dim Sno As Integer
        ' The grid is only built for column 1 of MsfSA.
        If MsfSA.Col = 1 Then
            With MsfSaProduct
                Sno = 0
                ' The pick list is placed under the current sales row, and row 0 is treated as row
                ' 1. Row 3 gives Top = 3*19+157 = 214.
                Sno = MsfSA.Row
                If Sno = 0 Then Sno = 1
                .Top = (Sno * 19) + 157
                .Width = 1200
                .Height = 225
                .Left = 15
                .Visible = True
                Cnsal = New SqlConnection
                Cnsal.ConnectionString = TranStr

                Cnsal.Open()
                SqlStr = ""

                SqlStr = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) RepairDate,OrderNo,RecIssno BillNo,StoneLine," & _
                            "(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product," & _
                            "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description," & _
                            "SubCode,Pieces,TagGrsWeight Weight,0 DustWt,TagGrsWeight NetWeight,Remarks Work," & _
                            "convert(varchar,DueDate,103) DueDates,DueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category," & _
                            "Metal,Procode,RefNo,YearControl,Branch,RDate From JewelOrder D "
                ' Only undeleted JewelOrder rows whose OrderNo starts with JR and that have an
                ' SRDate are listed. A blank RepairNo lists all of them, and otherwise only the
                ' RecIssNo equal to Val(RepairNo) is listed.
                SqlStr = SqlStr + " where isnull(OrderNo,'') Like 'JR%' and isnull(SRDate,'')<>'' and isnull(de,'')<>'Y'"
                If Trim(RepairNo) = "" Then
                Else
                    SqlStr = SqlStr + "  and RecIssNo=" & Val(RepairNo) & " "
                End If
                SqlStr = SqlStr + " order by RDate,RecIssNo"

                SqlDa = New SqlDataAdapter(SqlStr, Cnsal)
                SqlDS = New DataSet
                ' The table name carries the Node_ID suffix, and the same name is used to read it
                ' back for binding.
                SqlDa.Fill(SqlDS, "SKSalProduct" & Node_ID)
                Cnsal.Close()
                ' The DataSource is set to Nothing before rebinding, so the grid drops the old
                ' table before it takes the new one.
                .DataSource = Nothing
                .DataSource = SqlDS.Tables("SKSalProduct" & Node_ID)

                ' Widths and visibility are set by column index, so reordering the select list
                ' changes which field each setting applies to.
                .Cols(0).Width = 40
                .Cols(1).Width = 40
                .Cols(2).Width = 75
                .Cols(3).Visible = False
                .Cols(4).Width = 100
                .Cols(5).Visible = False

                .Cols(6).Width = 75
                .Cols(7).Width = 250
                .Cols(8).Visible = False
                .Cols(9).Width = 75
                .Cols(10).Width = 75
                .Cols(11).Width = 75
                .Cols(12).Width = 75
                .Cols(13).Width = 200
                .Cols(14).Width = 75
                .Refresh()

                ColMovStr = 0
                ' Every column from index 15 on is hidden, including DueDate, Category, Metal,
                ' Procode, RefNo, YearControl, Branch and RDate. Their values stay in the row but
                ' are not shown.
                For ColMovStr = 15 To .Cols.Count - 1
                    .Cols(ColMovStr).Visible = False
                Next
                ' Row 0 is skipped, and each later row gets its row number written into column 0
                ' as a serial number.
                For RowNo = 1 To .Rows.Count - 1
                    .Item(RowNo, 0) = RowNo
                Next
                ' Focus moves to CboSASubName, so the Enter and Down keys in that combo's KeyDown
                ' handler can reach the new grid.
                CboSASubName.Focus()
            End With

        ElseIf MsfSA.Col = 88 Then

        End If

    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
    End Sub

End Class
