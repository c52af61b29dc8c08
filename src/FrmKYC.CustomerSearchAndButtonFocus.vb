' Loads a chosen customer's KYC record into the form when Enter is pressed on the customer search
' list. It also adds family member rows to the ChildBirth list and colours command buttons gold as
' they take focus. The search path takes a customer code from the selected list row and queries
' the customer table through the shared MainForm command and reader over MainCon. It copies each
' column into the matching control, then enables Edit and Delete and calls CmdEdit_Click. FILLDET
' validates the member entry controls, appends a row, and clears the name and date inputs for the
' next entry.
Imports System.Data.SqlClient

Partial Public Class FrmKYC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Enter and Escape are handled here; any other key is left to the list's normal
    ''' behaviour.
    ''' </summary>
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Enter Then
            Ad = 7
            With cusflx
                ' A row is loaded only when its second column is nonblank and its seventh column
                ' holds a positive number, which becomes the customer code in the query; a blank
                ' or zero code does nothing.
                If .SelectedItems.Count > 0 AndAlso (Trim(.SelectedItems(0).SubItems(1).Text) <> "" And Val(.SelectedItems(0).SubItems(6).Text) > 0) Then
                    ' The shared reader is closed before MainForm.RSS is reassigned below.
                    If MainForm.RSS IsNot Nothing AndAlso MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    ' The subselects put AreaName, looked up in AreaMaster by AreaCode, and
                    ' AgentName, the customer whose CusCode equals this row's AgentCode, ahead of
                    ' every customer column.
                    MainForm.StrSql = New SqlCommand("select (Select Top 1 AreaName from AreaMaster where AreaCode=b.AreaCode) AreaName,(Select Top 1 CusName from Customer where CusCode=b.AgentCode) AgentName,* from customer B where cuscode=" & Val(.SelectedItems(0).SubItems(6).Text), MainCon)
                    ' State 0 is ConnectionState.Closed, so any other state is closed first and
                    ' Open below always starts from a closed connection.
                    If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' Only the first row is read; if no customer matches, the form keeps its
                    ' current contents.
                    If MainForm.RSS.Read = True Then
                        ' Appending "" turns a DBNull column into an empty string, so a null
                        ' column clears the control instead of failing the assignment.
                        TxtName.Text = MainForm.RSS!cusname & ""
                        TxtKYCNo.Text = MainForm.RSS!KYCNo & ""
                        CboSalutation.Text = MainForm.RSS!Salutation & ""
                        TxtSo.Text = MainForm.RSS!sof & ""
                        TxtCo.Text = MainForm.RSS!cof & ""
                        TxtDoorNo.Text = MainForm.RSS!doorno & ""
                        TxtPanNo.Text = MainForm.RSS!PanNo & ""
                        TxtAddress1.Text = MainForm.RSS!add1 & ""
                        TxtAddress2.Text = MainForm.RSS!add2 & ""
                        TxtAddress3.Text = MainForm.RSS!add3 & ""
                        CboArea.Text = MainForm.RSS!area & ""
                        CboCity.Text = MainForm.RSS!city & ""
                        CboState.Text = MainForm.RSS!State & ""
                        CboDistrict.Text = MainForm.RSS!District & ""
                        CboTaluca.Text = MainForm.RSS!Taluca & ""
                        TxtPincode.Text = MainForm.RSS!pincode & ""

                        TxtDoorNoP.Text = MainForm.RSS!doornop & ""
                        TxtAddress1P.Text = MainForm.RSS!add1p & ""
                        TxtAddress2P.Text = MainForm.RSS!add2p & ""
                        TxtAddress3P.Text = MainForm.RSS!add3p & ""
                        CboAreaP.Text = MainForm.RSS!areap & ""
                        CboCityP.Text = MainForm.RSS!cityp & ""
                        CboStateP.Text = MainForm.RSS!Statep & ""
                        CboDistrictP.Text = MainForm.RSS!Districtp & ""
                        CboTalucaP.Text = MainForm.RSS!Talucap & ""
                        TxtPincodeP.Text = MainForm.RSS!pincodep & ""

                        CboGender.Text = MainForm.RSS!Gender & ""
                        ' DtpDOB keeps its previous value when the stored birth date is null or
                        ' blank.
                        If MainForm.RSS!DateOfBirth & "" <> "" Then
                            DtpDOB.Value = Format(MainForm.RSS!DateofBirth, "dd/MMM/yyyy")
                        End If
                        TxtAge.Text = MainForm.RSS!Age & ""
                        TxtSpouseName.Text = MainForm.RSS!SpouseName & ""
                        TxtChildrens.Text = MainForm.RSS!NoOfChildren & ""
                        TxtGuardianName.Text = MainForm.RSS!GuardianName & ""
                        TxtGuardianRelationShip.Text = MainForm.RSS!GuardianRelationShip & ""
                        CboBankName.Text = MainForm.RSS!BankName & ""
                        TxtBankAcNo.Text = MainForm.RSS!BankAcNo & ""
                        TxtIFSCCode.Text = MainForm.RSS!IFSCCode & ""
                        TxtGstNo.Text = MainForm.RSS!GstNos & ""
                        TxtAadharNo.Text = MainForm.RSS!AadharNo & ""
                        CboDPBankName.Text = MainForm.RSS!DematBankName & ""
                        CboCaste.Text = MainForm.RSS!CastDetails & ""
                        CboQualification.Text = MainForm.RSS!Qualy & ""
                        CboAnnualIncome.Text = MainForm.RSS!AnnInCome & ""
                        CboOccupations.Text = MainForm.RSS!Occupations & ""
                        TxtOthers.Text = MainForm.RSS!OtherRemarks & ""
                        CboSalaryType.Text = MainForm.RSS!SalaryType & ""
                        TxtEmployerName.Text = MainForm.RSS!EmployerName & ""
                        CboDesignation.Text = MainForm.RSS!EmpDesignation & ""
                        CboLocation.Text = MainForm.RSS!EmpLocation & ""
                        CboIDProofSubmited.Text = MainForm.RSS!SubmitedIDProof & ""
                        TxtIDProofNo.Text = MainForm.RSS!IDProofNo & ""
                        TxtPhone.Text = MainForm.RSS!phone & ""
                        TxtCellNo.Text = MainForm.RSS!cell & ""
                        TxtWhatsappNo.Text = MainForm.RSS!WhatsappNo & ""
                        TxtEmail.Text = MainForm.RSS!email & ""

                        CboCategory.Text = MainForm.RSS!category & ""
                        ' Combo text is name, backtick, code; for example, agent name X with code
                        ' 12 gives "X`12", and a missing name still gives "`12".
                        cboAgent.Text = MainForm.RSS!AgentName & "" & "`" & MainForm.RSS!AgentCode & ""
                        CboAreaMaster.Text = MainForm.RSS!AreaName & "" & "`" & MainForm.RSS!AreaCode & ""
                        ' Val yields 0 for a blank or null branch.
                        EdiBranch = Val(MainForm.RSS!Branch & "")
                        CboReligion.Text = MainForm.RSS!Religion & ""
                        ' The rate is padded to 100 characters before the backtick, so a rate of
                        ' 2.5 gives "2.5" followed by 97 spaces and then "`2.5".
                        cbowholesalerate.Text = LSet(Val(MainForm.RSS!WholeSaleRate & ""), 100) & "`" & Val(MainForm.RSS!WholeSaleRate & "")
                        ' SMS defaults on unless the column is "N", and credit defaults off unless
                        ' it is "Y"; these flag checks ignore case and surrounding spaces.
                        chkSms.Checked = True
                        ChkCredit.Checked = False
                        If UCase(Trim(MainForm.RSS!CreditAllow & "")) = "Y" Then ChkCredit.Checked = True
                        If UCase(Trim(MainForm.RSS!sms & "")) = "N" Then chkSms.Checked = False
                        CboSeniorCitizen.Text = "NO"
                        If UCase(Trim(MainForm.RSS!SeniorCitizen & "")) = "Y" Then CboSeniorCitizen.Text = "YES"
                        ' Any value other than "M", blank included, shows SINGLE.
                        If UCase(Trim(MainForm.RSS!MaritalStatus & "")) = "M" Then CboMaritalStatus.Text = "MARRIED" Else CboMaritalStatus.Text = "SINGLE"
                        CboMinor.Text = "NO"
                        If UCase(Trim(MainForm.RSS!Minor & "")) = "Y" Then CboMinor.Text = "YES"
                        chkBadDebts.Checked = False
                        Dim BADDEBTS As String = MainForm.RSS!baddebts & ""
                        If UCase(Trim(BADDEBTS)) = "Y" Then chkBadDebts.Checked = True
                        Ecuscode = MainForm.RSS!cuscode
                        ' The search list is hidden once the record is in the form.
                        .Visible = False
                        PICTPATH = TxtPictPath.Text
                        ' When pictpath is non-null, nonblank and names an existing file in the
                        ' TxtPictPath folder, both picture boxes load it. A null path or a missing
                        ' file loads sksun.jpg from SKCurDir instead. A blank non-null path leaves
                        ' both pictures unchanged.
                        If Not IsDBNull(MainForm.RSS!pictpath) Then
                            PictSavname = MainForm.RSS!pictpath
                            If Not Trim(PictSavname) = "" Then
                                If Not Dir$(PICTPATH & "\" & PictSavname) = "" Then
                                    PhotoPicture.Load(PICTPATH & "/" & PictSavname)
                                    PhotoPicture1.Load(PICTPATH & "/" & PictSavname)
                                Else
                                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                                    PhotoPicture1.Load(SKCurDir & "\sksun.jpg")
                                End If
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                            PhotoPicture1.Load(SKCurDir & "\sksun.jpg")
                        End If
                        ' Edit and Delete are enabled only after a record has loaded, and
                        ' CmdEdit_Click is then run directly with SKClick as its event argument,
                        ' as if the button had been clicked.
                        CmdEdit.Enabled = True
                        CmdDelete.Enabled = True
                        CmdEdit.Focus()
                        CmdEdit_Click(CmdEdit, SKClick)
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides the list without loading anything and returns focus to the name box.
            cusflx.Visible = False : TxtName.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Appends one family member row to ChildBirth. The checks run in order: member, then name,
    ''' then at least one of birth date, wedding date, blood group or occupation. The first failure
    ''' shows a message, focuses that control and exits without adding a row.
    ''' </summary>
    Private Sub FILLDET()
        If Trim(cbomember.Text) = "" Then MsgBox("Please fill Member") : cbomember.Focus() : Exit Sub
        If Trim(TxtChildName.Text) = "" Then MsgBox("Please fill Member Name") : TxtChildName.Focus() : Exit Sub
        ' The code treats a trimmed date box text of "-  -" as empty, so all four fields empty
        ' counts as missing details.
        If Trim(DtpChildDob.Text) = "-  -" And Trim(DtpWeddingDate.Text) = "-  -" And Trim(CboBloodGroup.Text) = "" And Trim(CboOccupation.Text) = "" Then MsgBox("Please fill Further Details") : DtpChildDob.Focus() : Exit Sub
        With ChildBirth
            ' The first column is a serial number one past the current row count; with 3 rows, the
            ' new row gets 4.
            .Items.Add(.Items.Count + 1)
            ' Each SubItems.Add returns the new subitem, whose text is then overwritten, so the
            ' number passed only sets a passing initial text. The columns after the serial are
            ' name, birth date, member, blood group, occupation and wedding date, all upper-cased.
            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(TxtChildName.Text))
            ' The birth date column is left blank when the date is empty or SKDate returns False.
            If Trim(DtpChildDob.Text) <> "-  -" AndAlso SKDate(DtpChildDob.Text) = True Then
                ' The date is written from chkdate in dd/MMM/yyyy form, not from the box text, and
                ' only after SKDate returns True.
                .Items(.Items.Count - 1).SubItems.Add(1).Text = chkdate.ToString("dd/MMM/yyyy")
            Else
                .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
            End If
            .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(cbomember.Text))
            .Items(.Items.Count - 1).SubItems.Add(3).Text = UCase(Trim(CboBloodGroup.Text))
            .Items(.Items.Count - 1).SubItems.Add(4).Text = UCase(Trim(CboOccupation.Text))
            ' The wedding date follows the same rule as the birth date.
            If Trim(DtpWeddingDate.Text) <> "-  -" AndAlso SKDate(DtpWeddingDate.Text) = True Then
                .Items(.Items.Count - 1).SubItems.Add(5).Text = chkdate.ToString("dd/MMM/yyyy")
            Else
                .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
            End If
        End With
        ' Only the name and the two dates are cleared. Member, blood group and occupation keep
        ' their values for the next entry, and focus goes back to the member box.
        DtpChildDob.Text = "__-__-____"
        DtpWeddingDate.Text = "__-__-____" : TxtChildName.Text = "" : cbomember.Focus()
    End Sub
    ''' <summary>
    ''' Each command button turns gold when it takes focus.
    ''' </summary>
    Private Sub CmdAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Enter
        CmdAdd.BackColor = Color.Gold
    End Sub
    Private Sub CmdDelete_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Enter
        CmdDelete.BackColor = Color.Gold
    End Sub
    Private Sub CmdEdit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Enter
        CmdEdit.BackColor = Color.Gold
    End Sub
    Private Sub CmdExit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Enter
        CmdExit.BackColor = Color.Gold
    End Sub
    Private Sub CmdSave_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Enter
        ' When Save takes focus, GBPersonal is also hidden.
        CmdSave.BackColor = Color.Gold : GBPersonal.Visible = False
    End Sub
End Class
