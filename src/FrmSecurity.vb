' Shows and replaces one operator's rights. Loading the form fills the operator list. View, from
' the button or from Enter in the list, reads that operator's SecurityMast rows once into a table.
' It then builds one grid row for each tagged main-menu item, walked depth-first, followed by one
' row for each entry of Codes; each row is filled from its stored right or defaults to no rights.
' Save writes the grid back in one transaction: it deletes all of the operator's rows and inserts
' one row for each grid row, so what the grid shows is what the operator ends up with.
Imports System.Data.SqlClient
''' <summary>
''' User authorization (SecurityMast): every item of the main menu, by its Tag, and then each
''' right that the code checks by its code (SKAccess, SKVisible), with the user's rights on it:
''' Visible (MenuVisible shows the item), Access (SKAccess) and the add, edit, delete and view
''' counts that SKAllowCnt reads. Save replaces the user's rows.
''' </summary>
Public Class FrmSecurity
    ''' <summary>The rights the code checks by code, each with what it allows.</summary>
    Private ReadOnly Codes(,) As String = {{"SK2", "SAVINGS RECEIPT DATE"}, {"SK6", "KYC EDIT"}, {"SK7", "SAVINGS CLOSING"},
        {"SK8", "SAVINGS CLOSING REMARKS SAVE"}, {"SK13", "SAVINGS ABSTRACT DETAILS"}, {"SK16", "SAVINGS RESTRICT"},
        {"SK17", "SAVINGS ENTRY EDIT AND DELETE"}, {"SK20", "DATE CHANGE, APPROVAL AND DELETE OF ENTRIES"}, {"SK24", "TAG EDIT AND DATE"},
        {"SK25", "SALES BILL: SALES"}, {"SK26", "SALES BILL: PURCHASE"}, {"SK27", "SALES BILL: SALES RETURN"}, {"SK28", "SALES BILL: EXCHANGE"},
        {"SK29", "SALES BILL: ORDER BOOKING"}, {"SK30", "SALES BILL: ORDER DELIVERY"}, {"SK31", "SALES BILL: OTHER ISSUE"},
        {"SK32", "SALES BILL: MELTING"}, {"SK33", "SALES BILL: DEALER RETURN"}, {"SK34", "SALES BILL: BRANCH ISSUE"},
        {"SK35", "SALES BILL: REPAIR BOOKING"}, {"SK36", "SALES BILL: REPAIR DELIVERY"}, {"SK40", "SALES BILL DATE"},
        {"SK42", "WASTAGE CHANGE"}, {"REPHUIDSHOW", "REPORTS: HUID"}, {"SALESREPTOTAL", "SALES REPORTS: TOTALS"},
        {"SAVCASHPAID", "SAVINGS CLOSING CASH PAID"}, {"SAVTRANCOLLTYPE", "SAVINGS RECEIVED TYPE"}}

    Public Sub New()
        InitializeComponent()
        ' Opens as an MDI child of MainForm and also shows MainForm.
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmSecurity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Operators whose de flag is 'Y' are left out, and isnull makes a null flag count as not
        ' 'Y'.
        CboOperator = FillComboBoxNormal(CboOperator, "Select OperName Name from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "")
    End Sub

    Private Sub CboOperator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOperator.KeyDown
        ' Enter runs the same View handler as the button, then moves focus to the grid so the
        ' rights can be edited straight away.
        If e.KeyCode = Keys.Enter Then Call CmdView_Click(CmdView, e) : Msf.Focus()
    End Sub

    ''' <summary>Lists the menu, each item indented under its parent, and the rights by code, with the chosen user's rights.</summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Rights As New DataTable, T As New DataTable
        ' All of the operator's rights are read once here, and RightRow then looks up each code in
        ' this table in memory instead of querying once per row.
        Dim Da As New SqlDataAdapter("select controlcode,visible,Access,AddCnt,EditCnt,DeleteCnt,ViewCnt from SecurityMast where Oper_Code=@Oper_Code", MainStr)
        Da.SelectCommand.Parameters.AddWithValue("@Oper_Code", MasterParent("Operator", "Oper_Code", "OperName", CboOperator.Text))
        Da.Fill(Rights)
        For Each Col As String In New String() {"SNo", "Menu", "Code", "Visible", "Access", "AddCnt", "EditCnt", "DeleteCnt", "ViewCnt"}
            ' SNo and the four counts are typed Integer so the grid holds numbers there, while
            ' Menu, Code, Visible and Access are text.
            T.Columns.Add(Col, IIf(Col Like "*Cnt" Or Col = "SNo", GetType(Integer), GetType(String)))
        Next
        ' Menu rows come first and the Codes rows follow, and Save writes them back in this same
        ' order.
        Call MenuRows(MainForm.SKMainMenu.MenuItems, "", Rights, T)
        For LopI As Integer = 0 To Codes.GetUpperBound(0)
            Call RightRow(Codes(LopI, 0) & " " & Codes(LopI, 1), Codes(LopI, 0), Rights, T)
        Next
        With Msf
            .DataSource = T
            .Cols("Code").Visible = False : .Cols(1).Width = 300
            ' Every row was added with SNo 0, so it is numbered here from row 1, because row 0 of
            ' the grid is the header; the first right shows 1.
            For LopI As Integer = 1 To .Rows.Count - 1
                .Item(LopI, 0) = LopI
            Next
        End With
    End Sub

    ''' <summary>
    ''' Walks the menu depth-first, listing each item before its children and giving each level four
    ''' more spaces of indent. An item with a blank Tag is skipped together with its whole submenu,
    ''' because Continue For also skips the recursive call.
    ''' </summary>
    Private Sub MenuRows(ByVal Items As Menu.MenuItemCollection, ByVal Indent As String, ByVal Rights As DataTable, ByVal T As DataTable)
        For Each Item As MenuItem In Items
            If Trim(Item.Tag & "") = "" Then Continue For
            Call RightRow(Indent & Item.Text, Item.Tag, Rights, T)
            Call MenuRows(Item.MenuItems, Indent & "    ", Rights, T)
        Next
    End Sub

    Private Sub RightRow(ByVal Text As String, ByVal Code As String, ByVal Rights As DataTable, ByVal T As DataTable)
        ' Quotes in the code are doubled so the DataTable.Select filter stays valid; for example,
        ' O'X becomes controlcode='O''X'. Only the first matching row is used.
        Dim Right() As DataRow = Rights.Select("controlcode='" & Replace(Code, "'", "''") & "'")
        If Right.Length > 0 Then
            T.Rows.Add(0, Text, Code, Right(0)("visible") & "", Right(0)("Access") & "", Val(Right(0)("AddCnt") & ""), Val(Right(0)("EditCnt") & ""), Val(Right(0)("DeleteCnt") & ""), Val(Right(0)("ViewCnt") & ""))
        Else
            ' A code with no stored row is shown with no rights: Visible and Access are 'N' and
            ' all counts are 0.
            T.Rows.Add(0, Text, Code, "N", "N", 0, 0, 0, 0)
        End If
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim User As Double = MasterParent("Operator", "Oper_Code", "OperName", CboOperator.Text)
        ' A zero code means the name in the box did not resolve to an operator, so the save stops
        ' before anything is deleted.
        If User = 0 Then MsgBox("Select The User", MsgBoxStyle.Information, "LANVALIO") : CboOperator.Focus() : Exit Sub
        Dim Con As New SqlConnection(MainStr), Tr As SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction
            ' The delete and the inserts share one transaction, so if any insert fails the
            ' rollback keeps the operator's old rows.
            Dim Cmd As New SqlCommand("delete from SecurityMast where Oper_Code=@Oper_Code", Con, Tr)
            Cmd.Parameters.AddWithValue("@Oper_Code", User)
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "insert into SecurityMast (controlcode,Oper_Code,active,Access,visible,AddCnt,EditCnt,DeleteCnt,ViewCnt) values (@controlcode,@Oper_Code,'Y',@Access,@visible,@AddCnt,@EditCnt,@DeleteCnt,@ViewCnt)"
            ' The parameters are created once with empty values, and only their values change for
            ' each row, so this one command serves every insert.
            For Each Col As String In New String() {"@controlcode", "@Access", "@visible", "@AddCnt", "@EditCnt", "@DeleteCnt", "@ViewCnt"}
                Cmd.Parameters.AddWithValue(Col, "")
            Next
            With Msf
                For LopI As Integer = 1 To .Rows.Count - 1
                    Cmd.Parameters("@controlcode").Value = .Item(LopI, "Code") & ""
                    ' Anything other than Y, ignoring case and spaces, is stored as N; for
                    ' example, " y" becomes Y and a blank becomes N.
                    Cmd.Parameters("@Access").Value = IIf(UCase(Trim(.Item(LopI, "Access") & "")) = "Y", "Y", "N")
                    Cmd.Parameters("@visible").Value = IIf(UCase(Trim(.Item(LopI, "Visible") & "")) = "Y", "Y", "N")
                    For Each Col As String In New String() {"AddCnt", "EditCnt", "DeleteCnt", "ViewCnt"}
                        ' Val turns blank or non-numeric text into 0, so such a count is saved as
                        ' 0.
                        Cmd.Parameters("@" & Col).Value = Val(.Item(LopI, Col) & "")
                    Next
                    Cmd.ExecuteNonQuery()
                Next
            End With
            Tr.Commit()
        Catch ex As Exception
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "LANVALIO Warning")
        Finally
            Con.Close()
        End Try
    End Sub

    Private Sub CmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class
