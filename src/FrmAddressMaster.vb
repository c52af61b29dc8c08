Imports System.Data.SqlClient
' The address lookup lists of the General Master menu (MnuArea, MnuCity, MnuCategory,
' MnuOccupation, MnuReligion, MnuBloodGroup): MainForm sets LookupName, the column of Params, before
' it shows this screen. The list is what conset's list helpers and areacitycate fill into the
' customer screens; Add puts a new name in Params, Delete marks its rows Active 'N', which those
' lists leave out.
Public Class FrmAddressMaster
    Public LookupName As String = "Area"

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmAddressMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = UCase(LookupName) & " MASTER"
        LblName.Text = LookupName
        FillList()
    End Sub

    Private Sub FillList()
        Select Case LookupName
            Case "Area" : CboName = AreaBox(CboName)
            Case "City" : CboName = CityBox(CboName)
            Case "Category" : CboName = CategoryBox(CboName)
            Case "Religion" : CboName = ReligionBox(CboName)
            Case "BloodGroup" : CboName = BloodGroupBox(CboName)
            Case "Occupation" : CboName = FillComboBoxNormal(CboName, "select distinct Occupation Name from .dbo.Params with (nolock) where isnull(Occupation,'')<>'' and isnull(Active,'')<>'N' order by Occupation", MainCon, "")
        End Select
        CboName.Text = ""
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        If Trim(CboName.Text) = "" Then
            MsgBox("Enter the " & LookupName)
            CboName.Focus()
            Exit Sub
        End If
        If CboName.FindStringExact(Trim(CboName.Text)) >= 0 Then
            MsgBox(Trim(CboName.Text) & " Already Exists")
            Exit Sub
        End If
        Save("insert into Params (" & LookupName & ",Active) values (@Name,'Y')")
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If CboName.FindStringExact(Trim(CboName.Text)) < 0 Then
            MsgBox("Select the " & LookupName & " to Delete")
            Exit Sub
        End If
        If MsgBox("Do You Want Delete " & Trim(CboName.Text), vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub
        Save("update Params set Active='N' where " & LookupName & "=@Name")
    End Sub

    Private Sub Save(ByVal StrSql As String)
        Dim Cmd As New SqlCommand(StrSql, MainCon)
        Cmd.Parameters.AddWithValue("@Name", Trim(CboName.Text))
        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Cmd.Connection.Close()
        FillList()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmAddressMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
End Class
