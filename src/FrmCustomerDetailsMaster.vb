' Looking up a customer by ID or mobile sets CusCode and fills the grid with that customer's
' undeleted persons. Picking a row copies it into the entry fields and records its Person and
' PersonName in EditPerson and EditName, which then act as the row's key. Save inserts when no row
' is picked and otherwise updates the keyed row. Delete only flags the row de='Y'. After a save or
' delete the grid reloads and CmdClear_Click empties the fields and the key, so the next save is
' an insert again.
Imports System.Data.SqlClient
''' <summary>
''' Customer details master (MnuCustomerDetailsMaster): the persons of a customer's family with
''' their birth and wedding dates, blood group and occupation, in CustomerDetails as FrmKYC saves
''' them and the customer lists (reportform) and the estimate read them. A person is known by
''' the customer, the relation (Person) and the name, as the table has no key of its own.
''' </summary>
Public Class FrmCustomerDetailsMaster
    ''' <summary>
    ''' CusCode 0 means no customer has been found, and Save refuses to run. EditPerson and EditName
    ''' keep the row's values as read from the grid, so an update or delete still finds the row
    ''' after the user retypes the relation or name. Both empty means a new person.
    ''' </summary>
    Dim CusCode As Double = 0, EditPerson As String = "", EditName As String = ""

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmCustomerDetailsMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
        ' The relation list offers every relation already stored for any customer, so a new
        ' relation can only be typed.
        CboPerson = FillComboBoxNormal(CboPerson, "select distinct Person Name from .dbo.CustomerDetails with (nolock) where isnull(Person,'')<>'' order by Person", MainCon, "")
        CboBloodGroup = BloodGroupBox(CboBloodGroup)
        CboOccupation = FillComboBoxNormal(CboOccupation, "select distinct Occupation Name from .dbo.Params with (nolock) where isnull(Occupation,'')<>'' and isnull(Active,'')<>'N' order by Occupation", MainCon, "")
    End Sub

    ''' <summary>Enter: the customer by ID or mobile, and the persons entered for them.</summary>
    Private Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' These are cleared first, so a failed lookup leaves no earlier customer for Save to write
        ' against.
        CusCode = 0 : LblCustomer.Text = ""
        ' If several customers share the ID or mobile, the one with the lowest CusCode is taken.
        Dim Da As New SqlDataAdapter("select top 1 CusCode,CusName,Cell from Customer where isnull(de,'')<>'Y' and (Oper_ShName=@ID or Cell=@ID) order by CusCode", MainStr)
        Da.SelectCommand.Parameters.AddWithValue("@ID", Trim(TxtCusID.Text))
        Dim Dt As New DataTable
        Da.Fill(Dt)
        If Dt.Rows.Count = 0 Then MsgBox("Invalid Customer ID") : Msf.DataSource = Nothing : Exit Sub
        CusCode = Val(Dt.Rows(0)("CusCode") & "")
        LblCustomer.Text = Dt.Rows(0)("CusName") & "  " & Dt.Rows(0)("Cell")
        FillDetails()
        ' Clearing after the load drops a row picked for the previous customer, so the next save
        ' inserts for this one.
        CmdClear_Click(CmdClear, e)
    End Sub

    Private Sub FillDetails()
        ' Dates come back as text in style 106, such as "05 Mar 2020", and a null stays null.
        ' Msf_DoubleClick turns that text back into a date with CDate.
        Dim Da As New SqlDataAdapter("select Person,PersonName,convert(varchar(11),DateOfBirth,106) DateOfBirth,convert(varchar(11),WeddingDate,106) WeddingDate,BloodGroup,Occupation from CustomerDetails where CusCode=@CusCode and isnull(de,'')<>'Y' order by Person,PersonName", MainStr)
        Da.SelectCommand.Parameters.AddWithValue("@CusCode", CusCode)
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Msf.DataSource = Dt
    End Sub

    ''' <summary>Enter or a double-click on a person brings it up to be edited or deleted.</summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Enter Then Msf_DoubleClick(Msf, e)
    End Sub

    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        ' Row 0 is the header row.
        If Msf.Row < 1 Or Msf.DataSource Is Nothing Then Exit Sub
        EditPerson = Msf(Msf.Row, "Person") & "" : EditName = Msf(Msf.Row, "PersonName") & ""
        CboPerson.Text = EditPerson : TxtPersonName.Text = EditName
        CboBloodGroup.Text = Msf(Msf.Row, "BloodGroup") & "" : CboOccupation.Text = Msf(Msf.Row, "Occupation") & ""
        ' A null date reads as empty text and leaves the picker unchecked, so saving writes null
        ' again rather than a default date.
        DtpDob.Checked = Trim(Msf(Msf.Row, "DateOfBirth") & "") <> ""
        If DtpDob.Checked Then DtpDob.Value = CDate(Msf(Msf.Row, "DateOfBirth"))
        DtpWeddingDate.Checked = Trim(Msf(Msf.Row, "WeddingDate") & "") <> ""
        If DtpWeddingDate.Checked Then DtpWeddingDate.Value = CDate(Msf(Msf.Row, "WeddingDate"))
        CmdDelete.Enabled = True
        TxtPersonName.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If CusCode = 0 Then MsgBox("Invalid Customer") : TxtCusID.Focus() : Exit Sub
        If Trim(TxtPersonName.Text) = "" Then MsgBox("Invalid Name") : TxtPersonName.Focus() : Exit Sub
        Dim Cmd As New SqlCommand("", New SqlConnection(MainStr))
        ' A typed name that matches an existing person is still inserted as another row when no
        ' row was picked from the grid.
        If EditName = "" Then
            Cmd.CommandText = "insert into CustomerDetails (CusCode,Person,PersonName,BloodGroup,WeddingDate,DateOfBirth,Occupation,updated,upstaff,uptime,edi,de) values (@CusCode,@Person,@PersonName,@BloodGroup,@WeddingDate,@DateOfBirth,@Occupation,@Today,@Staff,@Time,'N','N')"
        Else
            Cmd.CommandText = "update CustomerDetails set Person=@Person,PersonName=@PersonName,BloodGroup=@BloodGroup,WeddingDate=@WeddingDate,DateOfBirth=@DateOfBirth,Occupation=@Occupation,updated=@Today,upstaff=@Staff,uptime=@Time,edi='Y',Transfered='' where " & DetailKey()
        End If
        Cmd.Parameters.AddWithValue("@Person", UCase(Trim(CboPerson.Text)))
        Cmd.Parameters.AddWithValue("@PersonName", UCase(Trim(TxtPersonName.Text)))
        Cmd.Parameters.AddWithValue("@BloodGroup", UCase(Trim(CboBloodGroup.Text)))
        ' An unchecked picker stores null.
        Cmd.Parameters.AddWithValue("@WeddingDate", IIf(DtpWeddingDate.Checked, DtpWeddingDate.Value.Date, DBNull.Value))
        Cmd.Parameters.AddWithValue("@DateOfBirth", IIf(DtpDob.Checked, DtpDob.Value.Date, DBNull.Value))
        Cmd.Parameters.AddWithValue("@Occupation", UCase(Trim(CboOccupation.Text)))
        ' Insert uses only @CusCode, @Today, @Staff and @Time from these. The extra @EditPerson
        ' and @EditName parameters are not referenced by its SQL.
        KeyParameters(Cmd)
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Cmd.Connection.Close()
        MsgBox("Saved", MsgBoxStyle.Information, "R.Admin")
        FillDetails()
        CmdClear_Click(CmdClear, e)
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If EditName = "" Then MsgBox("Select the Person to Delete") : Exit Sub
        If MsgBox("Are You Sure Delete " & EditName, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Admin") <> MsgBoxResult.Yes Then Exit Sub
        ' A deleted row stays in the table. Its de='Y' keeps it out of FillDetails and DetailKey,
        ' so it no longer appears and cannot be edited again.
        Dim Cmd As New SqlCommand("update CustomerDetails set de='Y',Transfered='',BckUp='',DeDated=@Today,DeTime=@Time,DeStaff=@Staff where " & DetailKey(), New SqlConnection(MainStr))
        KeyParameters(Cmd)
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Cmd.Connection.Close()
        FillDetails()
        CmdClear_Click(CmdClear, e)
    End Sub

    Private Function DetailKey() As String
        ' The isnull forms let a row with a null Person or PersonName match the empty text the
        ' grid shows for it. Two live rows with the same customer, relation and name are both
        ' changed.
        Return "CusCode=@CusCode and isnull(Person,'')=@EditPerson and isnull(PersonName,'')=@EditName and isnull(de,'')<>'Y'"
    End Function

    ''' <summary>The customer, the person being edited, and who changes it when.</summary>
    Private Sub KeyParameters(ByVal Cmd As SqlCommand)
        Cmd.Parameters.AddWithValue("@CusCode", CusCode)
        Cmd.Parameters.AddWithValue("@EditPerson", EditPerson)
        Cmd.Parameters.AddWithValue("@EditName", EditName)
        Cmd.Parameters.AddWithValue("@Today", Now.Date)
        ' The time is text without zero padding, so 09:05:07 is stored as "9:5:7".
        Cmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        Cmd.Parameters.AddWithValue("@Staff", UserCode)
    End Sub

    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        EditPerson = "" : EditName = ""
        CboPerson.Text = "" : TxtPersonName.Text = "" : CboBloodGroup.Text = "" : CboOccupation.Text = ""
        DtpDob.Checked = False : DtpWeddingDate.Checked = False
        CmdDelete.Enabled = False
        CboPerson.Focus()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmCustomerDetailsMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
End Class
