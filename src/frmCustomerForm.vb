' frmCustomerForm: the customer entry that the sales bill (FrmSales) and the repair booking open
' from their new-address button, starting it in add mode (CmdAdd_Click). Save gives the customer
' the next code of Code.cuscode and writes a Customer row (MAINDB) with the fields that the bill
' reads back (name, salutation, S/o, door no., address lines, area, city, pincode, phone, cell,
' e-mail, PAN). Opened from the sales bill (ReturnSet "SALES"), it hands the new customer back
' to the bill.
Imports System.Data.SqlClient
Partial Public Class frmCustomerForm
    Inherits System.Windows.Forms.Form

    Private Sub frmCustomerForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With CboSalutation
            ' The items are cleared before the four salutations are added, so loading the form
            ' again does not duplicate them.
            .Items.Clear()
            .Items.Add("MR") : .Items.Add("MRS") : .Items.Add("MS") : .Items.Add("DR")
        End With
        ' The combo field is replaced by the control that AreaBox returns. The city box below is
        ' set the same way.
        CboArea = AreaBox(CboArea)
        CboCity = CityBox(CboCity)
    End Sub

    Public Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Only text boxes and combo boxes placed directly in FrameCustomer are cleared. A combo
        ' keeps its items and loses only its text.
        For Each C As Control In FrameCustomer.Controls
            If TypeOf C Is TextBox Or TypeOf C Is ComboBox Then C.Text = ""
        Next
        CmdSave.Enabled = True
        CboSalutation.Focus()
    End Sub

    ''' <summary>
    ''' Saves the customer. A name is required. Returns the new customer code, or 0 when nothing
    ''' was saved.
    ''' </summary>
    Public Function SaveCustomer() As Double
        ' A name of only spaces counts as blank. The 0 returned here is what CmdSave_Click reads
        ' as nothing saved.
        If Trim(TxtName.Text) = "" Then
            MsgBox("Invalid Customer Name")
            TxtName.Focus()
            Return 0
        End If
        Dim Con As New SqlConnection(MainStr)
        Dim Tr As SqlTransaction = Nothing
        Dim CusCode As Double = 0
        Try
            Con.Open()
            ' The counter update and the Customer insert share one transaction, so a failed insert
            ' also undoes the counter step.
            Tr = Con.BeginTransaction()
            ' The counter is raised before it is read, so the code taken is one past the last one
            ' issued.
            Dim Cmd As New SqlCommand("update Code set cuscode=isnull(cuscode,0)+1", Con, Tr)
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "select isnull(max(cuscode),0) from Code"
            CusCode = Val(Cmd.ExecuteScalar() & "")
            Cmd.CommandText = "select isnull(max(cuscode),0) from Customer"
            Dim Used As Double = Val(Cmd.ExecuteScalar() & "")
            ' If Customer already holds a code at or above the counter, the next free code is used
            ' and written back to Code. For example, a counter of 101 with a highest Customer code
            ' of 150 gives 151, and Code is set to 151.
            If Used >= CusCode Then
                CusCode = Used + 1
                Cmd.Parameters.AddWithValue("@CusCode", CusCode)
                Cmd.CommandText = "update Code set cuscode=@CusCode"
                Cmd.ExecuteNonQuery()
                ' The parameters are cleared so that @CusCode, which is added again below, is not
                ' defined twice on the insert.
                Cmd.Parameters.Clear()
            End If
            Cmd.Parameters.AddWithValue("@CusCode", CusCode)
            Cmd.Parameters.AddWithValue("@CusName", UCase(Trim(TxtName.Text)))
            Cmd.Parameters.AddWithValue("@Salutation", Trim(CboSalutation.Text))
            Cmd.Parameters.AddWithValue("@Sof", UCase(Trim(TxtSo.Text)))
            Cmd.Parameters.AddWithValue("@DoorNo", UCase(Trim(TxtDoorNo.Text)))
            Cmd.Parameters.AddWithValue("@Add1", UCase(Trim(TxtAddress1.Text)))
            Cmd.Parameters.AddWithValue("@Add2", UCase(Trim(TxtAddress2.Text)))
            Cmd.Parameters.AddWithValue("@Add3", UCase(Trim(TxtAddress3.Text)))
            ' Only the text before a backtick is stored, so "NORTH`12" gives "NORTH". Text with no
            ' backtick is stored whole. City works the same way.
            Cmd.Parameters.AddWithValue("@Area", UCase(Trim(Mid(CboArea.Text, 1, IIf(InStr(CboArea.Text, "`") > 0, InStr(CboArea.Text, "`") - 1, Len(CboArea.Text))))))
            Cmd.Parameters.AddWithValue("@City", UCase(Trim(Mid(CboCity.Text, 1, IIf(InStr(CboCity.Text, "`") > 0, InStr(CboCity.Text, "`") - 1, Len(CboCity.Text))))))
            Cmd.Parameters.AddWithValue("@PinCode", Trim(TxtPincode.Text))
            Cmd.Parameters.AddWithValue("@Phone", Trim(TxtPhone.Text))
            Cmd.Parameters.AddWithValue("@Cell", Trim(TxtCellNo.Text))
            Cmd.Parameters.AddWithValue("@Email", Trim(TxtEmail.Text))
            Cmd.Parameters.AddWithValue("@PanNo", UCase(Trim(TxtPanNo.Text)))
            Cmd.Parameters.AddWithValue("@Branch", Val(DefaultBranch))
            Cmd.Parameters.AddWithValue("@UpDated", Now.Date)
            Cmd.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            ' sms is always written as 'Y', and baddebts, edi and de as 'N'.
            Cmd.CommandText = "insert into Customer(cuscode,CusName,Salutation,Sof,DoorNo,Add1,Add2,Add3,Area,City,PinCode,Phone,Cell,Email,PanNo,Branch,sms,baddebts,updated,uptime,edi,de)" &
                " values (@CusCode,@CusName,@Salutation,@Sof,@DoorNo,@Add1,@Add2,@Add3,@Area,@City,@PinCode,@Phone,@Cell,@Email,@PanNo,@Branch,'Y','N',@UpDated,@UpTime,'N','N')"
            Cmd.ExecuteNonQuery()
            Tr.Commit()
        Catch ex As Exception
            ' Any failure rolls the transaction back and returns 0. The Finally block closes the
            ' connection on both paths.
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
            Return 0
        Finally
            Con.Close()
        End Try
        Return CusCode
    End Function

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim CusCode As Double = SaveCustomer()
        ' A result of 0 leaves the form open with its fields unchanged, so the user can correct
        ' them and save again.
        If CusCode = 0 Then Exit Sub
        ReturnText = CusCode
        MsgBox("Saved Customer Code " & CusCode)
        If ReturnSet = "SALES" Then
            ' ReturnSet is cleared before the hand-back, so a later save from this form is not
            ' sent to the sales bill.
            ReturnSet = ""
            FrmSales.TxtCell.Text = Trim(TxtCellNo.Text)
            ' With a salutation the bill shows, for example, "MR.RAVI". Without one it shows only
            ' the name.
            FrmSales.TxtNames.Text = IIf(Trim(CboSalutation.Text) = "", "", Trim(CboSalutation.Text) & ".") & UCase(Trim(TxtName.Text))
            FrmSales.TxtCusCode.Text = CusCode
            Me.Close()
            FrmSales.BringToFront()
            FrmSales.TxtCell.Focus()
        Else
            ' When the form was not opened from the sales bill, it clears itself for the next
            ' customer.
            CmdAdd_Click(CmdAdd, SKClick)
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub frmCustomerForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The flag is reset when the form closes, whichever button closed it.
        VfrmCustomerForm = False
    End Sub

    ''' <summary>Enter moves to the next field, as the other entry screens do.</summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalutation.KeyDown, TxtName.KeyDown, TxtSo.KeyDown, TxtDoorNo.KeyDown, TxtAddress1.KeyDown, TxtAddress2.KeyDown, TxtAddress3.KeyDown, CboArea.KeyDown, CboCity.KeyDown, TxtPincode.KeyDown, TxtPhone.KeyDown, TxtCellNo.KeyDown, TxtEmail.KeyDown, TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled keeps Enter from reaching the control once focus has moved.
            e.Handled = True
            ' Focus moves forward through tab-stop controls, including nested ones, and wraps from
            ' the last field back to the first.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Enter, TxtName.Enter, TxtSo.Enter, TxtDoorNo.Enter, TxtAddress1.Enter, TxtAddress2.Enter, TxtAddress3.Enter, CboArea.Enter, CboCity.Enter, TxtPincode.Enter, TxtPhone.Enter, TxtCellNo.Enter, TxtEmail.Enter, TxtPanNo.Enter
        sender.BackColor = Color.Gold
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Leave, TxtName.Leave, TxtSo.Leave, TxtDoorNo.Leave, TxtAddress1.Leave, TxtAddress2.Leave, TxtAddress3.Leave, CboArea.Leave, CboCity.Leave, TxtPincode.Leave, TxtPhone.Leave, TxtCellNo.Leave, TxtEmail.Leave, TxtPanNo.Leave
        sender.BackColor = Color.White
    End Sub
End Class
