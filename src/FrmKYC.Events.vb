' Wires the KYC form's keyboard flow. Each field's Enter or Leave sets its colour through
' BackColorSk, and a lookup table or a per-field handler moves focus on Enter. F1 fills a combo
' from the database or a helper. A search list is built into cusflx and the family rows into
' ChildBirth. Two shared flags steer the handlers: ad decides whether Enter in the name or mobile
' field searches or just moves on, and MainCon is shared by the readers, so each reader is closed
' before the next query. The timer can end the whole program.
Imports System.Data.SqlClient
''' <summary>
''' The KYC screen's handlers of the customer's own fields and the personal details group, as its
''' other fields have them (FrmKYC.PersonalAddressAndWorkFields): the focus colour on Enter and Leave, Enter on to the next
''' field, F1 lists, names typed in capitals; in view the name or mobile lists the customers to
''' pick; the persons of the family entered into ChildBirth, which the save writes to
''' CustomerDetails.
''' </summary>
Partial Public Class FrmKYC

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboArea.Enter, CboAreaMaster.Enter, CboBloodGroup.Enter, CboCategory.Enter, CboCity.Enter, CboDistrict.Enter, CboOccupation.Enter, CboReligion.Enter, CboSalutation.Enter, CboState.Enter, CboTaluca.Enter, DtpChildDob.Enter, DtpWeddingDate.Enter, TxtAddress1.Enter, TxtAddress2.Enter, TxtAddress3.Enter, TxtCellNo.Enter, TxtChildName.Enter, TxtCo.Enter, TxtDoorNo.Enter, TxtEmail.Enter, TxtName.Enter, TxtPanNo.Enter, TxtPhone.Enter, TxtPincode.Enter, TxtSo.Enter, cbomember.Enter
        ' Enter passes 1 and the matching Leave handler passes 0, so BackColorSk turns the
        ' highlight on and off in pairs.
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboArea.Leave, CboAreaMaster.Leave, CboBloodGroup.Leave, CboCategory.Leave, CboCity.Leave, CboDistrict.Leave, CboOccupation.Leave, CboReligion.Leave, CboSalutation.Leave, CboState.Leave, DtpChildDob.Leave, DtpWeddingDate.Leave, TxtAddress1.Leave, TxtAddress2.Leave, TxtAddress3.Leave, TxtCellNo.Leave, TxtChildName.Leave, TxtCo.Leave, TxtDoorNo.Leave, TxtEmail.Leave, TxtName.Leave, TxtPhone.Leave, TxtPincode.Leave, TxtSo.Leave, cbomember.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>A button is gold while it has focus (CmdAdd_Enter and the others) and clear again after.</summary>
    Private Sub CmdView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Enter
        CmdView.BackColor = Color.Gold
    End Sub

    Private Sub Button_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Leave, CmdDelete.Leave, CmdEdit.Leave, CmdExit.Leave, CmdSave.Leave, CmdView.Leave
        ' sender is an Object, so BackColor and SelectAll below are resolved late, at run time.
        ' Transparent undoes the gold set by the Enter handlers.
        sender.BackColor = Color.Transparent
    End Sub

    ''' <summary>The date masks are typed over whole.</summary>
    Private Sub Date_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChildDob.GotFocus, DtpWeddingDate.GotFocus
        ' Selecting all means the first typed character replaces the whole mask text rather than
        ' being inserted into it.
        sender.SelectAll()
    End Sub

    Private Sub Upper_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress, TxtAddress2.KeyPress, TxtAddress3.KeyPress, TxtCo.KeyPress, TxtDoorNo.KeyPress, TxtName.KeyPress, TxtSo.KeyPress
        ' Each typed character is replaced by its upper-case form before it reaches the box. For
        ' example, "a" becomes "A", while digits and symbols pass through unchanged.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtPincode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPincode.KeyPress
        ' Only digits and Backspace (8) get through; any other character is dropped by marking it
        ' handled. Enter is dropped here too, but KeyDown has already run, so Field_KeyDown still
        ' moves focus on.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then e.Handled = True
    End Sub

    ''' <summary>Nothing follows a change of these; their values are read when the customer is saved.</summary>
    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellNo.TextChanged, TxtDoorNo.TextChanged, TxtEmail.TextChanged, TxtName.TextChanged, TxtPhone.TextChanged, TxtSo.TextChanged, CboArea.SelectedIndexChanged, CboAreaMaster.SelectedIndexChanged, CboCategory.SelectedIndexChanged, CboCity.SelectedIndexChanged, CboDistrict.SelectedIndexChanged, CboReligion.SelectedIndexChanged, CboSalutation.SelectedIndexChanged, cboAgent.SelectedIndexChanged, cbomember.SelectedIndexChanged, cbowholesalerate.SelectedIndexChanged, ChildBirth.SelectedIndexChanged, ChkCredit.CheckedChanged, chkSms.CheckedChanged
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The program stops once MainForm's from-date is later than its to-date.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the modal message box, since ticks keep arriving while
            ' the box waits and would raise it again.
            SkTimer.Enabled = False
            ' End terminates the whole application at once, with no form closing events.
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>Enter moves on through the customer's fields, in the order the other fields' handlers continue.</summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalutation.KeyDown, TxtSo.KeyDown, TxtCo.KeyDown, TxtPhone.KeyDown, TxtEmail.KeyDown, TxtPanNo.KeyDown, TxtDoorNo.KeyDown, TxtAddress1.KeyDown, TxtAddress2.KeyDown, TxtAddress3.KeyDown, TxtPincode.KeyDown, TxtChildName.KeyDown, DtpChildDob.KeyDown, DtpWeddingDate.KeyDown, CboCategory.KeyDown, cbowholesalerate.KeyDown, chkSms.KeyDown
        ' Every other key is left to the control's normal handling.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' Each row pairs a field with the one that follows it. For example, Enter in TxtAddress3
        ' goes to CboArea. Every field in the Handles list appears exactly once as a first
        ' element.
        Dim Nexts(,) As Control = {{CboSalutation, TxtName}, {TxtSo, TxtCo}, {TxtCo, TxtSpouseName}, {TxtPhone, TxtCellNo}, {TxtEmail, TxtPanNo}, {TxtPanNo, CboBankName},
                                   {TxtDoorNo, TxtAddress1}, {TxtAddress1, TxtAddress2}, {TxtAddress2, TxtAddress3}, {TxtAddress3, CboArea}, {TxtPincode, ChkSameAddress},
                                   {TxtChildName, DtpChildDob}, {DtpChildDob, DtpWeddingDate}, {DtpWeddingDate, CboBloodGroup},
                                   {CboCategory, CboAreaMaster}, {cbowholesalerate, chkSms}, {chkSms, ChkCredit}}
        For I As Integer = 0 To Nexts.GetUpperBound(0)
            ' The comparison is by reference, so only the row holding the actual sender control
            ' moves focus.
            If Nexts(I, 0) Is sender Then Nexts(I, 1).Focus()
        Next
    End Sub

    ''' <summary>In view, Enter lists the customers whose name (or mobile) begins with the text; otherwise it moves on.</summary>
    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown, TxtCellNo.KeyDown
        ' Other keys are left to the control.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' ad and the Ad that cusflx_KeyDown sets to 7 are the same variable, since VB ignores
        ' case. Once a customer is loaded, Enter here stops searching and just moves on.
        If ad <> 4 Then
            If sender Is TxtName Then CboGender.Focus() Else TxtWhatsappNo.Focus()
            Exit Sub
        End If
        ' Only the column name is spliced in, and it is one of two fixed names picked by the
        ' sender. The typed text goes in as a parameter. Deleted rows (de = 'Y') are skipped.
        Dim Da As New SqlDataAdapter("select CusName,Sof,isnull(DoorNo,'')+' '+isnull(Add1,'') Address,Area,City,Cell,CusCode from Customer where isnull(de,'')<>'Y' and " & IIf(sender Is TxtName, "CusName", "Cell") & " like @Find order by CusName", MainStr)
        ' The trailing % makes this a prefix match; for example, "RAM" finds "RAMESH" and "RAMA".
        Da.SelectCommand.Parameters.AddWithValue("@Find", Trim(sender.Text) & "%")
        Dim Dt As New DataTable
        Da.Fill(Dt)
        ' With no match, the existing list and its visibility are left untouched.
        If Dt.Rows.Count = 0 Then MsgBox("Invalid Customer") : Exit Sub
        With cusflx
            ' Clear removes columns as well as items, so the headers below are not added twice on
            ' a repeat search.
            .Clear()
            For Each Head As String In {"No", "Name", "S/O", "Address", "Area", "City", "Code", "Cell"}
                ' Name and Address get 200 pixels and the rest get 80.
                .Columns.Add(Head, IIf(Head = "Name" Or Head = "Address", 200, 80))
            Next
            ' SubItems(6) is the code cusflx_KeyDown loads the customer by.
            For Each R As DataRow In Dt.Rows
                ' The first column is a running serial, starting at 1.
                With .Items.Add(CStr(.Items.Count + 1))
                    ' The sub items are added in header order, so Code lands at index 6 and Cell
                    ' at 7.
                    .SubItems.Add(R("CusName") & "") : .SubItems.Add(R("Sof") & "") : .SubItems.Add(R("Address") & "") : .SubItems.Add(R("Area") & "") : .SubItems.Add(R("City") & "")
                    .SubItems.Add(R("CusCode") & "") : .SubItems.Add(R("Cell") & "")
                End With
            Next
            ' BringToFront lifts the list over the fields it overlaps.
            .Visible = True : .BringToFront()
            ' Selecting the first row raises SelectedIndexChanged, which loads that customer's
            ' family into ChildBirth straight away.
            .Items(0).Selected = True
            ' Focus lets Enter and Escape reach cusflx_KeyDown.
            .Focus()
        End With
    End Sub

    ''' <summary>The family of the customer picked in the list, which the edit's save writes again.</summary>
    Private Sub cusflx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cusflx.SelectedIndexChanged
        ' The event also fires with nothing selected, when the old selection is cleared before a
        ' new one is set.
        If cusflx.SelectedItems.Count = 0 Then Exit Sub
        Dim Da As New SqlDataAdapter("select PersonName,DateOfBirth,Person,BloodGroup,Occupation,WeddingDate from CustomerDetails where isnull(de,'')<>'Y' and CusCode=@CusCode", MainStr)
        ' Val of the Code column; non-numeric text gives 0.
        Da.SelectCommand.Parameters.AddWithValue("@CusCode", Val(cusflx.SelectedItems(0).SubItems(6).Text))
        Dim Dt As New DataTable
        Da.Fill(Dt)
        ' The previous customer's family is discarded, so a customer with no rows leaves the list
        ' empty.
        ChildBirth.Items.Clear()
        For Each R As DataRow In Dt.Rows
            With ChildBirth.Items.Add(CStr(ChildBirth.Items.Count + 1))
                ' Dates use the dd/MMM/yyyy text that FILLDET writes, and a null date gives a
                ' blank cell. The columns follow FILLDET's order.
                .SubItems.Add(R("PersonName") & "") : .SubItems.Add(If(IsDBNull(R("DateOfBirth")), "", Format(R("DateOfBirth"), "dd/MMM/yyyy")))
                .SubItems.Add(R("Person") & "") : .SubItems.Add(R("BloodGroup") & "") : .SubItems.Add(R("Occupation") & "")
                .SubItems.Add(If(IsDBNull(R("WeddingDate")), "", Format(R("WeddingDate"), "dd/MMM/yyyy")))
            End With
        Next
    End Sub

    ''' <summary>The area fills the pincode from the area master, as the permanent address's area does.</summary>
    Private Sub CboArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboArea.Text) <> "" Then
                ' The area must exist as an active row in Params; a row with Active = 'N' does not
                ' count.
                Dim Read As SqlDataReader = SKReader("select * from Params where isnull(area,'')=@Area and isnull(Active,'')<>'N' ", MainCon, "@Area", Trim(CboArea.Text))
                ' Without a match, focus stays on the area so it can be corrected.
                If Read.Read = False Then Read.Close() : MsgBox("Please Create Area in Area Master") : Exit Sub
                ' The pincode always comes from the first matching row and overwrites what was
                ' typed. The reader is closed because it holds the shared MainCon.
                TxtPincode.Text = Trim(Read("PinCode") & "") : Read.Close()
            End If
            ' An empty area skips the lookup and still moves on.
            If CboCity.Enabled Then CboCity.Focus() Else CboTaluca.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The combo is replaced by what AreaBox returns, and F4 then opens its drop-down.
            CboArea = AreaBox(CboArea)
            SendKeys.Send("{f4}")
        End If
    End Sub

    ''' <summary>The city fills the district, as the permanent address's city does.</summary>
    Private Sub CboCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCity.Text) <> "" Then
                ' The city must be an active row in Params, and its district fills CboDistrict.
                Dim Read As SqlDataReader = SKReader("select * from Params where isnull(city,'')=@City and isnull(Active,'')<>'N' ", MainCon, "@City", Trim(CboCity.Text))
                If Read.Read = False Then Read.Close() : MsgBox("Please Create City in City Master") : Exit Sub
                CboDistrict.Text = Trim(Read("District") & "") : Read.Close()
            End If
            CboTaluca.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F4 opens the refilled list, as for the area.
            CboCity = CityBox(CboCity)
            SendKeys.Send("{f4}")
        End If
    End Sub

    Private Sub CboTaluca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaluca.KeyDown
        If e.KeyCode = Keys.Enter Then CboDistrict.Focus()
        ' Offers the talukas already used by existing customers.
        If e.KeyCode = Keys.F1 Then CboTaluca = FillComboBoxNormal(CboTaluca, "Select Distinct Taluca From Customer where isnull(De,'')<>'Y' Order by Taluca", MainCon, "")
    End Sub

    Private Sub CboDistrict_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDistrict.KeyDown
        If e.KeyCode = Keys.Enter Then CboState.Focus()
        ' Union merges the master districts with the ones already used by customers and drops
        ' duplicates.
        If e.KeyCode = Keys.F1 Then CboDistrict = FillComboBoxNormal(CboDistrict, "Select Distinct District From Params where isnull(Active,'')<>'N' union select distinct district from customer where isnull(de,'')<>'Y' Order by District", MainCon, "")
    End Sub

    Private Sub CboState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboState.KeyDown
        If e.KeyCode = Keys.Enter Then TxtPincode.Focus()
        ' The states come only from existing customers.
        If e.KeyCode = Keys.F1 Then CboState = FillComboBoxNormal(CboState, "Select Distinct State From Customer where isnull(De,'')<>'Y' Order by State", MainCon, "")
    End Sub

    Private Sub CboReligion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboReligion.KeyDown
        If e.KeyCode = Keys.Enter Then CboCaste.Focus()
        If e.KeyCode = Keys.F1 Then CboReligion = ReligionBox(CboReligion)
    End Sub

    Private Sub CboAreaMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAreaMaster.KeyDown
        If e.KeyCode = Keys.Enter Then cboAgent.Focus()
        If e.KeyCode = Keys.F1 Then CboAreaMaster = FillComboBox(CboAreaMaster, "select AreaName Name,AreaCode Code from AreaMaster order by AreaName", MainCon, "")
    End Sub

    Private Sub cboAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboAgent.KeyDown
        If e.KeyCode = Keys.Enter Then cbowholesalerate.Focus()
        If e.KeyCode = Keys.F1 Then cboAgent = FillComboBox(cboAgent, "select AgentName Name,AgentCode Code from AgentMaster where isnull(de,'')<>'Y' order by AgentName", MainCon, "")
    End Sub

    ''' <summary>After the credit tick come the persons of the family, in the personal details group.</summary>
    Private Sub ChkCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkCredit.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' The group stays up until CmdSave gets focus, which hides it again.
        GBPersonal.Visible = True : GBPersonal.BringToFront()
        cbomember.Focus()
    End Sub

    ''' <summary>The relation of a person; Enter with none ends the family and goes to Save.</summary>
    Private Sub cbomember_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbomember.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank relation ends family entry; otherwise one person's details follow.
            If Trim(cbomember.Text) = "" Then CmdSave.Focus() Else TxtChildName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            areacitycate.Member(1)
        End If
    End Sub

    Private Sub CboBloodGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBloodGroup.KeyDown
        If e.KeyCode = Keys.Enter Then CboOccupation.Focus()
        If e.KeyCode = Keys.F1 Then CboBloodGroup = BloodGroupBox(CboBloodGroup)
    End Sub

    ''' <summary>The occupation ends a person: Enter puts them in the list (FILLDET).</summary>
    Private Sub CboOccupation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOccupation.KeyDown
        ' FILLDET checks the fields and adds a row. On success it returns focus to cbomember, so
        ' the next person can be entered.
        If e.KeyCode = Keys.Enter Then FILLDET()
        If e.KeyCode = Keys.F1 Then areacitycate.occupation(1)
    End Sub

    ''' <summary>Delete takes the chosen person out of the list.</summary>
    Private Sub ChildBirth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChildBirth.KeyDown
        ' The remaining rows keep their serials, and FILLDET numbers the next row from the new
        ' count.
        If e.KeyCode = Keys.Delete And ChildBirth.SelectedItems.Count > 0 Then ChildBirth.Items.Remove(ChildBirth.SelectedItems(0))
    End Sub
End Class
