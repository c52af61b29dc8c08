' Checks each entered tag against Taged and lists it in the grid, then writes the chosen branch
' and transport details onto every listed tag in one transaction. Load fills the branch combo and
' sets up the grid with a header row. KeyDown adds tags one row at a time. Save reads the grid
' from row 1 down, then clears it back to the header.
Imports System.Data.SqlClient

' Branch marking: the tags entered (TxtTagNo, listed in MsfSales) are marked for the branch they
' are to go to (CboToBranch), with the transport details, on their Taged rows (TransBranch,
' TransCompCode, LR number and date, transport, bags, form); the branch issue screen
' (FrmJewelleryBranchSendTaged) sends the tags marked for a branch.
Partial Class FrmJewelleryBranchIssueT

    Private Sub FrmJewelleryBranchIssueT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Rows with a null Active count as active, because isnull turns null into an empty string,
        ' which is not 'N'.
        CboToBranch = FillComboBox(CboToBranch, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by BranchCode", MainCon, "")
        With MsfSales
            .Visible = True
            .Location = New Point(10, 60) : .Size = New Size(700, 200)
            ' Row 0 is the header, so a grid with one row holds no tags. Save checks for this and
            ' starts its loop at row 1.
            .Rows.Count = 1 : .Cols.Count = 5
            .Item(0, 0) = "TagID" : .Item(0, 1) = "SubProduct" : .Item(0, 2) = "Pieces" : .Item(0, 3) = "GrsWeight" : .Item(0, 4) = "NetWeight"
            .BringToFront()
        End With
    End Sub

    ''' <summary>Enter puts an unsold tag on the list.</summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode <> Keys.Enter Or Trim(TxtTagNo.Text) = "" Then Exit Sub
        ' A tag qualifies only if its IDate is null or empty and De is not 'Y'. Save's update
        ' repeats this filter, so a tag issued after listing is skipped rather than marked.
        Dim Cmd As New SqlCommand("select TagId,(select top 1 SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=T.SubCode),Pieces,GrsWeight,NetWeight from Taged T where TagId=@TagId and isnull(IDate,'')='' and isnull(de,'')<>'Y'", New SqlConnection(TranStr))
        Cmd.Parameters.AddWithValue("@TagId", UCase(Trim(TxtTagNo.Text)))
        Cmd.Connection.Open()
        Dim Rd As SqlDataReader = Cmd.ExecuteReader()
        If Rd.Read Then
            ' The five reader columns are copied in query order into the new last row, matching
            ' the headers set at load.
            MsfSales.Rows.Count = MsfSales.Rows.Count + 1
            For c As Integer = 0 To 4
                MsfSales.Item(MsfSales.Rows.Count - 1, c) = Rd(c)
            Next
        Else
            MsgBox("Invalid TagNo")
        End If
        Cmd.Connection.Close()
        TxtTagNo.Text = ""
        TxtTagNo.Focus()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim ToBranch As Integer = CodePart(CboToBranch.Text)
        ' These checks exit before any connection opens, so nothing needs rolling back.
        If ToBranch <= 0 Then MsgBox("Invalid Branch") : CboToBranch.Focus() : Exit Sub
        If MsfSales.Rows.Count <= 1 Then MsgBox("No Record Found") : TxtTagNo.Focus() : Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        Dim Tr As SqlTransaction = Con.BeginTransaction()
        ' TransCompCode is taken from the main database's Branch row for the target code.
        Dim Cmd As New SqlCommand("update Taged set Transfered='',TransBranch=@ToBranch,TransCompCode=(select top 1 compcode from " & MAINDB & ".dbo.Branch where BranchCode=@ToBranch),LRNo=@LRNo,LRDate=@LRDate,TransPort=@TransPort,No_Bags=@Bags,FormType=@FormType,FormNo=@FormNo where TagId=@TagId and isnull(IDate,'')='' and isnull(de,'')<>'Y'", Con, Tr)
        Cmd.Parameters.AddWithValue("@ToBranch", ToBranch)
        Cmd.Parameters.AddWithValue("@LRNo", Trim(TxtLRNO.Text))
        Cmd.Parameters.AddWithValue("@LRDate", DtpLRDate.Value.Date)
        Cmd.Parameters.AddWithValue("@TransPort", Trim(CboTransport.Text))
        Cmd.Parameters.AddWithValue("@Bags", CInt(Val(TxtBags.Text)))
        Cmd.Parameters.AddWithValue("@FormType", Trim(CboFormType.Text))
        Cmd.Parameters.AddWithValue("@FormNo", Trim(TxtFormNo.Text))
        ' The parameter is added once with a placeholder value. The loop changes only its value,
        ' so one command serves every row inside Tr.
        Cmd.Parameters.AddWithValue("@TagId", "")
        For r As Integer = 1 To MsfSales.Rows.Count - 1
            Cmd.Parameters("@TagId").Value = Trim(MsfSales.Item(r, 0) & "")
            Cmd.ExecuteNonQuery()
        Next
        Tr.Commit()
        Con.Close()
        ' The count is the grid rows minus the header, so 4 rows gives "Marked 3 Tags". The branch
        ' name is the combo text before the backtick.
        MsgBox("Marked " & MsfSales.Rows.Count - 1 & " Tags for " & Trim(Split(CboToBranch.Text, "`")(0)))
        MsfSales.Rows.Count = 1
    End Sub
End Class
