' Turns MainForm.rep into one customer list: Load picks a caption, column and table kind from
' Lists, then runs the query at once through CmdView_Click. That handler builds one of four SQL
' shapes and fills the grid row by row from a data reader, ending with a count row. It reads the
' shared List field, so Load must have set it first. Closing the form hands the screen back to
' MainForm.
Imports System.Data.SqlClient
''' <summary>
''' The customer lists of the Customer Reports menu (MnuNameWise ... MnuReligionWise,
''' MnuWedBirthReport): MainForm sets rep before it shows this screen, and the customers come
''' sorted by that field, so equal values stand together. The personal details (birth and wedding
''' dates, occupation, blood group) are those FrmKYC saves for each person in CustomerDetails.
''' </summary>
Public Class reportform
    ' rep: caption, column, and D where the column is in CustomerDetails.
    Private Shared ReadOnly Lists As New Dictionary(Of Integer, String()) From {
        {6, {"NAME", "CusName", ""}}, {7, {"SOF", "Sof", ""}}, {8, {"COF", "cof", ""}}, {9, {"DOOR NO", "DoorNo", ""}},
        {10, {"ADDRESS1", "Add1", ""}}, {11, {"ADDRESS2", "Add2", ""}}, {12, {"ADDRESS3", "Add3", ""}}, {13, {"AREA", "Area", ""}},
        {14, {"CITY", "City", ""}}, {15, {"PHONE NO", "Phone", ""}}, {16, {"CELL NO", "Cell", ""}}, {17, {"BIRTH DATE", "DateOfBirth", "D"}},
        {18, {"WEDDING DATE", "WeddingDate", "D"}}, {19, {"CATEGORY", "Category", ""}}, {20, {"OCCUPATION", "Occupation", "D"}},
        {21, {"BLOOD GROUP", "BloodGroup", "D"}}, {22, {"RELIGION", "Religion", ""}}, {23, {"WEDDING / BIRTH DAY", "", "D"}}}
    Dim List() As String

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub reportform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
        ' A rep outside 6 to 23 has no entry, and the dictionary lookup throws.
        List = Lists(MainForm.rep)
        Me.Text = "CUSTOMER LIST - " & List(0) & " WISE"
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Cols As String = "C.Oper_ShName CusID,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Cell,"
        Dim StrSql As String
        ' Without D the list comes from Customer alone and the person columns are empty strings,
        ' so the reader loop sees the same columns in every shape.
        If List(2) = "" Then
            StrSql = "select " & Cols & "'' Person,'' PersonName,'' Kind,C." & List(1) & " Grp from Customer C with (nolock) where isnull(C.de,'')<>'Y' order by C." & List(1) & ",C.CusName"
        Else
            Dim Details As String = " from CustomerDetails D with (nolock),Customer C with (nolock) where C.CusCode=D.CusCode and isnull(D.de,'')<>'Y' and isnull(C.de,'')<>'Y'"
            If List(1) = "" Then
                ' Entry 23 has no column: birthdays and wedding days are unioned and labelled by
                ' Kind. They are ordered by month and day only, so the year never matters. A
                ' person with both dates appears twice.
                StrSql = "select * from (select " & Cols & "D.Person,D.PersonName,'BIRTH DAY' Kind,D.DateOfBirth Grp" & Details & " and D.DateOfBirth is not null union all "
                StrSql &= "select " & Cols & "D.Person,D.PersonName,'WEDDING DAY' Kind,D.WeddingDate Grp" & Details & " and D.WeddingDate is not null) L order by month(Grp),day(Grp),CusName"
            ElseIf List(1).Contains("Date") Then
                ' Date columns drop NULL dates and sort by month and day, giving a calendar order
                ' whatever the year.
                StrSql = "select " & Cols & "D.Person,D.PersonName,'' Kind,D." & List(1) & " Grp" & Details & " and D." & List(1) & " is not null order by month(D." & List(1) & "),day(D." & List(1) & "),C.CusName"
            Else
                ' Other detail columns keep NULL values, which SQL Server sorts first.
                StrSql = "select " & Cols & "D.Person,D.PersonName,'' Kind,D." & List(1) & " Grp" & Details & " order by D." & List(1) & ",C.CusName"
            End If
        End If
        With Msf
            .Clear()
            ' Row 0 gets the title in every cell, so free merging draws it as one banner; row 1
            ' holds the headings.
            .Rows.Count = 2 : .Cols.Count = 10 : .Rows.Fixed = 2
            For i As Integer = 0 To .Cols.Count - 1
                .Item(0, i) = Me.Text
            Next
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(0).AllowMerging = True
            Dim Head() As String = {"Sno", List(0), "ID", "Customer Name", "Person", "Person Name", "Address", "Area", "City", "Cell"}
            For i As Integer = 0 To Head.Length - 1
                .Item(1, i) = Head(i)
            Next
            Dim Rs As SqlDataReader = SKDATA(StrSql, MainCon)
            Do While Rs.Read
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                ' With two fixed rows the first data row is index 2, so the serial starts at 1.
                .Item(.Row, 0) = .Row - 1
                If TypeOf Rs("Grp") Is Date Then
                    ' Kind is empty except in the wedding/birthday list, and Trim then drops the
                    ' leading space.
                    .Item(.Row, 1) = Trim(Rs("Kind") & " " & Format(Rs("Grp"), "dd/MMM/yyyy"))
                Else
                    .Item(.Row, 1) = Trim(Rs("Grp") & "")
                End If
                .Item(.Row, 2) = Trim(Rs("CusID") & "")
                .Item(.Row, 3) = Trim(Rs("CusName") & "")
                .Item(.Row, 4) = Trim(Rs("Person") & "")
                .Item(.Row, 5) = Trim(Rs("PersonName") & "")
                .Item(.Row, 6) = Trim(Trim(Rs("DoorNo") & "") & " " & Trim(Rs("Add1") & "") & " " & Trim(Rs("Add2") & "") & " " & Trim(Rs("Add3") & ""))
                .Item(.Row, 7) = Trim(Rs("Area") & "")
                .Item(.Row, 8) = Trim(Rs("City") & "")
                .Item(.Row, 9) = Trim(Rs("Cell") & "")
            Loop
            Rs.Close()
            .Rows.Count += 1
            ' Rows.Count now counts two fixed rows, n customers and this row, so minus 3 gives n:
            ' 5 customers make 8 rows and "TOTAL ( 5 )".
            .Item(.Rows.Count - 1, 3) = "TOTAL ( " & .Rows.Count - 3 & " )"
            .AutoSizeCols()
        End With
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub reportform_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
End Class
