' Drives keyboard-only entry through the form's personal, bank, second (P-suffixed) address and
' employment fields. Each Enter handler calls BackColorSk with 1 and each Leave handler calls it
' with 0. Each KeyDown handler moves focus to a fixed next field when the Enter key (code 13) is
' pressed, and the chain ends by enabling and invoking the save command. On F1 (code 112) many
' combos are refilled from distinct values in the Customer or Params tables through
' conset.FillComboBoxNormal, AreaBox or CityBox, and some then send F4 to drop the list open. Area
' and city entries are checked against Params, and on a match they fill the pin code or district;
' the same-address checkbox copies the first address block into the P fields.
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports AForge.Video.DirectShow
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Partial Public Class FrmKYC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leave handlers pass 0 and Enter handlers pass 1 to BackColorSk throughout this class, so a
    ''' field added to the Enter chain needs both handlers to keep the pair balanced.
    ''' </summary>
    Private Sub CboTaluca_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTaluca.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboGender_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboGender.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' KeyCode 13 is the Enter key. Focus is moved explicitly, so this path does not follow
    ''' TabIndex: CboMinor, CboMaritalStatus, CboSeniorCitizen, DtpDOB, TxtAge, then TxtSo.
    ''' Reordering the fields means editing these targets.
    ''' </summary>
    Private Sub CboGender_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboGender.KeyDown
        If e.KeyCode = 13 Then CboMinor.Focus()
    End Sub

    Private Sub CboGender_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboGender.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboGender_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboGender.SelectedIndexChanged
    End Sub


    Private Sub CboMinor_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMinor.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboMinor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMinor.KeyDown
        If e.KeyCode = 13 Then CboMaritalStatus.Focus()
    End Sub

    Private Sub CboMinor_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMinor.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboMinor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMinor.SelectedIndexChanged

    End Sub

    Private Sub CboMaritalStatus_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMaritalStatus.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboMaritalStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMaritalStatus.KeyDown
        If e.KeyCode = 13 Then CboSeniorCitizen.Focus()
    End Sub

    Private Sub CboMaritalStatus_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMaritalStatus.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboMaritalStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMaritalStatus.SelectedIndexChanged
    End Sub


    Private Sub CboSeniorCitizen_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSeniorCitizen.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboSeniorCitizen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSeniorCitizen.KeyDown
        If e.KeyCode = 13 Then DtpDOB.Focus()
    End Sub

    Private Sub CboSeniorCitizen_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSeniorCitizen.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboSeniorCitizen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSeniorCitizen.SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' Enter on the date picker moves on to TxtAge, which continues the personal-details chain.
    ''' </summary>
    Private Sub DtpDOB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDOB.KeyDown
        If e.KeyCode = 13 Then TxtAge.Focus()
    End Sub

    Private Sub DtpDOB_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDOB.ValueChanged
    End Sub


    Private Sub TxtAge_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAge.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAge.KeyDown
        If e.KeyCode = 13 Then TxtSo.Focus()
    End Sub

    Private Sub TxtAge_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAge.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAge.TextChanged
    End Sub

    Private Sub TxtSpouseName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSpouseName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter walks from the spouse name to TxtChildrens, then TxtGuardianName,
    ''' TxtGuardianRelationShip and finally TxtPhone.
    ''' </summary>
    Private Sub TxtSpouseName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSpouseName.KeyDown
        If e.KeyCode = 13 Then TxtChildrens.Focus()
    End Sub

    Private Sub TxtSpouseName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSpouseName.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSpouseName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSpouseName.TextChanged
    End Sub


    Private Sub TxtChildrens_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChildrens.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChildrens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChildrens.KeyDown
        If e.KeyCode = 13 Then TxtGuardianName.Focus()
    End Sub

    Private Sub TxtChildrens_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChildrens.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChildrens_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChildrens.TextChanged
    End Sub

    Private Sub TxtGuardianName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGuardianName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGuardianName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGuardianName.KeyDown
        If e.KeyCode = 13 Then TxtGuardianRelationShip.Focus()
    End Sub

    Private Sub TxtGuardianName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGuardianName.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGuardianName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGuardianName.TextChanged
    End Sub

    Private Sub TxtGuardianRelationShip_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGuardianRelationShip.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGuardianRelationShip_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGuardianRelationShip.KeyDown
        If e.KeyCode = 13 Then TxtPhone.Focus()
    End Sub

    Private Sub TxtGuardianRelationShip_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGuardianRelationShip.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGuardianRelationShip_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGuardianRelationShip.TextChanged

    End Sub

    Private Sub TxtWhatsappNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWhatsappNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves from the WhatsApp number to TxtEmail.
    ''' </summary>
    Private Sub TxtWhatsappNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWhatsappNo.KeyDown
        If e.KeyCode = 13 Then TxtEmail.Focus()
    End Sub

    Private Sub TxtWhatsappNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWhatsappNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWhatsappNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWhatsappNo.TextChanged
    End Sub

    Private Sub TxtPanNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPanNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPanNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPanNo.TextChanged
    End Sub

    Private Sub CboBankName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBankName.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter goes on to CboDPBankName. F1 reloads the list with each distinct BankName from
    ''' Customer, aliased Name so it can be sorted. Rows whose de is 'Y' are skipped, and isnull
    ''' makes a null de count like any value other than 'Y'. No F4 is sent here, unlike the caste
    ''' and later combos, so the refreshed list is not opened automatically.
    ''' </summary>
    Private Sub CboBankName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBankName.KeyDown
        If e.KeyCode = 13 Then CboDPBankName.Focus()
        If e.KeyCode = 112 Then CboBankName = conset.FillComboBoxNormal(CboBankName, "Select Distinct BankName Name from Customer where isnull(de,'')<>'Y' Order by Name", MainCon, "")

    End Sub
    Private Sub CboBankName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBankName.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboBankName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBankName.SelectedIndexChanged

    End Sub

    Private Sub CboDPBankName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDPBankName.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The F1 refill reads the same Customer.BankName column as CboBankName, so both combos offer
    ''' identical choices. Enter moves to TxtBankAcNo.
    ''' </summary>
    Private Sub CboDPBankName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDPBankName.KeyDown
        If e.KeyCode = 13 Then TxtBankAcNo.Focus()
        If e.KeyCode = 112 Then CboDPBankName = conset.FillComboBoxNormal(CboDPBankName, "Select Distinct BankName Name from Customer where isnull(de,'')<>'Y' Order by Name", MainCon, "")

    End Sub
    Private Sub CboDPBankName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDPBankName.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboDPBankName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDPBankName.SelectedIndexChanged

    End Sub

    Private Sub TxtPincode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPincode.TextChanged
    End Sub

    Private Sub TxtDoorNoP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDoorNoP.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter walks the P-suffixed address block: door number, three address lines, then CboAreaP,
    ''' where the area lookup takes over.
    ''' </summary>
    Private Sub TxtDoorNoP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNoP.KeyDown
        If e.KeyCode = 13 Then TxtAddress1P.Focus()
    End Sub

    Private Sub TxtDoorNoP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDoorNoP.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDoorNoP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDoorNoP.TextChanged

    End Sub
    Private Sub TxtAddress1P_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress1P.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAddress1P_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1P.KeyDown
        If e.KeyCode = 13 Then TxtAddress2P.Focus()
    End Sub

    Private Sub TxtAddress1P_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress1P.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAddress1P_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress1P.TextChanged
    End Sub

    Private Sub TxtAddress2P_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress2P.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAddress2P_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress2P.KeyDown
        If e.KeyCode = 13 Then TxtAddress3P.Focus()
    End Sub

    Private Sub TxtAddress2P_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress2P.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAddress2P_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress2P.TextChanged
    End Sub

    Private Sub TxtAddress3P_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress3P.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAddress3P_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress3P.KeyDown
        If e.KeyCode = 13 Then CboAreaP.Focus()
    End Sub

    Private Sub TxtAddress3P_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress3P.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAddress3P_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress3P.TextChanged
    End Sub

    ''' <summary>
    ''' Enter checks the typed area against Params and copies its PinCode into TxtPincodeP before
    ''' moving on; a blank area skips the lookup and just advances. F1 instead replaces the combo
    ''' through AreaBox and sends F4 to open its list.
    ''' </summary>
    Private Sub CboAreaP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAreaP.KeyDown
        Dim Read As SqlDataReader = Nothing
        If e.KeyCode = 13 Then


            ' Only a non-blank area is looked up. Because of Trim, an entry made only of spaces
            ' counts as blank.
            If Trim(CboAreaP.Text) <> "" Then


                ' Single quotes are doubled so the text stays one SQL literal; for example, St.
                ' Mary's is sent as 'St. Mary''s'. Rows with Active = 'N' are excluded, and isnull
                ' makes a null Active count as active.
                Read = SKDATA("select * from Params where isnull(area,'')='" & Replace(Trim(CboAreaP.Text), "'", "''") & "' and isnull(Active,'')<>'N' ", conset.MainCon)
                ' Only the first returned row is read. The query has no ORDER BY, so if several
                ' Params rows share the area, whichever the server returns first supplies the pin
                ' code. The reader is closed in both branches.
                If Read.Read = True Then
                    TxtPincodeP.Text = Trim(Read("PinCode") & "")
                    Read.Close()
                Else
                    Read.Close()
                    ' For an unknown area, Exit Sub runs before any Focus call. Focus stays on
                    ' this combo and TxtPincodeP is left as it was, so the area must be corrected
                    ' before the chain continues.
                    MsgBox("Please Create Area in Area Master")
                    Exit Sub
                End If
            End If

            ' Company codes SRR51 to SRR54 skip the city combo and go straight to CboTalucaP;
            ' every other code goes to CboCityP. The codes are compared trimmed and upper-cased,
            ' so ' srr52' also matches. This runs after a successful lookup or a blank area, never
            ' after a failed lookup.
            If UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRR53" Or UCase(Trim(compcode)) = "SRR54" Then
                CboTalucaP.Focus()
            Else
                CboCityP.Focus()
            End If
        ElseIf e.KeyCode = 112 Then

            ' F1 hands the combo to AreaBox and keeps the combo it returns. F4 then drops the list
            ' open on the combo that received the key press.
            CboAreaP = AreaBox(CboAreaP)
            SendKeys.Send("{f4}")

        End If
    End Sub

    Private Sub CboAreaP_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaP.SelectedIndexChanged
    End Sub

    Private Sub CboCityP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCityP.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter checks the city against Params and, on a match, fills CboDistrictP from that row's
    ''' District before moving to CboTalucaP. An unknown city shows a message and keeps focus here.
    ''' F1 rebuilds the combo through CityBox, refocuses it and sends F4.
    ''' </summary>
    Private Sub CboCityP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCityP.KeyDown
        Dim Read As SqlDataReader = Nothing
        If e.KeyCode = 13 Then
            If Trim(CboCityP.Text) <> "" Then
                Read = Nothing

                ' Uses the same quote doubling and Active filter as the area lookup, keyed on the
                ' city column instead.
                Read = SKDATA("select * from Params where isnull(city,'')='" & Replace(Trim(CboCityP.Text), "'", "''") & "' and isnull(Active,'')<>'N' ", conset.MainCon)
                If Read.Read = True Then
                    ' Any text already in CboDistrictP, including text copied by the same-address
                    ' checkbox, is replaced by the District of the first matching Params row.
                    CboDistrictP.Text = Trim(Read("District") & "")
                    Read.Close()
                Else
                    Read.Close()
                    MsgBox("Please Create City in City Master")
                    Exit Sub
                End If
            End If

            CboTalucaP.Focus()
        ElseIf e.KeyCode = 112 Then
            CboCityP = CityBox(CboCityP)
            ' Focus is set explicitly so that the F4 sent next goes to this combo.
            CboCityP.Focus()
            SendKeys.Send("{f4}")

        End If
    End Sub
    Private Sub CboCityP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCityP.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' BackColorSk is called with the checkbox as sender too, not only with text and combo
    ''' controls.
    ''' </summary>
    Private Sub ChkSameAddress_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSameAddress.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' When the box is checked, Enter copies the first address block field by field into the
    ''' P-suffixed fields. It then calls TxtPincodeP_KeyDown with the same arguments, which sends
    ''' focus to CboReligion and skips the whole P block. When unchecked, focus goes to TxtDoorNoP
    ''' so the second address is typed by hand.
    ''' </summary>
    Private Sub ChkSameAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSameAddress.KeyDown
        If e.KeyCode = 13 Then


            ' The copy is tied to this Enter key path and reads the Checked state only at the
            ' moment Enter is pressed.
            If ChkSameAddress.Checked = True Then
                TxtDoorNoP.Text = TxtDoorNo.Text
                TxtAddress1P.Text = TxtAddress1.Text
                TxtAddress2P.Text = TxtAddress2.Text
                TxtAddress3P.Text = TxtAddress3.Text
                ' Area, city, taluca, district and state are copied as plain text. No Params
                ' lookup runs for them, so the pin code comes straight from TxtPincode rather than
                ' from an area record.
                CboAreaP.Text = CboArea.Text
                CboCityP.Text = CboCity.Text
                CboTalucaP.Text = CboTaluca.Text
                CboDistrictP.Text = CboDistrict.Text
                CboStateP.Text = CboState.Text
                TxtPincodeP.Text = TxtPincode.Text
                ' Reusing e is what makes the hand-off work: the forwarded handler acts only on
                ' KeyCode 13, and this branch already guarantees that code.
                Call TxtPincodeP_KeyDown(TxtPincodeP, e)
            Else
                TxtDoorNoP.Focus()
            End If
        End If
    End Sub

    Private Sub ChkSameAddress_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSameAddress.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboTaluca_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTaluca.SelectedIndexChanged

    End Sub

    Private Sub CboTalucaP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTalucaP.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to CboDistrictP. F1 refills from distinct Customer.Taluca values, excluding rows
    ''' with de = 'Y', and sends no F4 afterwards.
    ''' </summary>
    Private Sub CboTalucaP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTalucaP.KeyDown
        If e.KeyCode = 13 Then CboDistrictP.Focus()
        If e.KeyCode = 112 Then CboTalucaP = conset.FillComboBoxNormal(CboTalucaP, "Select Distinct Taluca From Customer where isnull(De,'')<>'Y' Order by Taluca", conset.MainCon, "")

    End Sub

    Private Sub CboTalucaP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTalucaP.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboDistrictP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDistrictP.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 merges districts from Params rows not marked Active = 'N' with districts from Customer
    ''' rows not marked de = 'Y'. UNION drops duplicates, so a district present in both tables
    ''' appears once, sorted by name.
    ''' </summary>
    Private Sub CboDistrictP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDistrictP.KeyDown
        If e.KeyCode = 13 Then CboStateP.Focus()
        If e.KeyCode = 112 Then CboDistrictP = conset.FillComboBoxNormal(CboDistrictP, "Select Distinct District From Params where isnull(Active,'')<>'N' union select distinct district from customer where isnull(de,'')<>'Y' Order by District", conset.MainCon, "")
    End Sub

    Private Sub CboDistrictP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDistrictP.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboState_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboState.SelectedIndexChanged

    End Sub

    Private Sub CboStateP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStateP.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to TxtPincodeP. F1 refills from distinct Customer.State values without opening
    ''' the list.
    ''' </summary>
    Private Sub CboStateP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStateP.KeyDown
        If e.KeyCode = 13 Then TxtPincodeP.Focus()
        If e.KeyCode = 112 Then CboStateP = conset.FillComboBoxNormal(CboStateP, "Select Distinct State From Customer where isnull(De,'')<>'Y' Order by State", conset.MainCon, "")

    End Sub

    Private Sub CboStateP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStateP.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPincodeP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPincodeP.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter ends the address block by moving to CboReligion. ChkSameAddress_KeyDown also calls
    ''' this handler directly, so changing this target also changes where the same-address copy
    ''' lands.
    ''' </summary>
    Private Sub TxtPincodeP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPincodeP.KeyDown
        If e.KeyCode = 13 Then CboReligion.Focus()
    End Sub

    Private Sub TxtPincodeP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPincodeP.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub CboCaste_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCaste.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter goes to CboQualification. F1 reloads from distinct CastDetails values on Customer rows
    ''' not marked de = 'Y', then sends F4 so the dropdown opens on the fresh list.
    ''' </summary>
    Private Sub CboCaste_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCaste.KeyDown
        If e.KeyCode = 13 Then CboQualification.Focus()
        If e.KeyCode = 112 Then
            CboCaste = conset.FillComboBoxNormal(CboCaste, "Select Distinct CastDetails Name from Customer where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboCaste_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCaste.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboQualification_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboQualification.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 follows the same refill-and-open pattern over Customer.Qualy. Enter continues to
    ''' CboAnnualIncome.
    ''' </summary>
    Private Sub CboQualification_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboQualification.KeyDown
        If e.KeyCode = 13 Then CboAnnualIncome.Focus()
        If e.KeyCode = 112 Then
            CboQualification = conset.FillComboBoxNormal(CboQualification, "Select Distinct Qualy Name from Customer where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboQualification_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboQualification.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboAnnualIncome_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboAnnualIncome.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Annual income has no F1 refill; Enter simply moves to CboOccupations.
    ''' </summary>
    Private Sub CboAnnualIncome_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAnnualIncome.KeyDown
        If e.KeyCode = 13 Then CboOccupations.Focus()

    End Sub

    Private Sub CboAnnualIncome_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboAnnualIncome.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboOccupations_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboOccupations.Enter
        Call BackColorSk(sender, 1)

    End Sub

    ''' <summary>
    ''' Occupations come from Params rather than Customer. Only rows with a non-empty Occupation and
    ''' Active not 'N' are listed, and because the query has no DISTINCT, an occupation stored on
    ''' two rows appears twice. Enter moves to TxtOthers.
    ''' </summary>
    Private Sub CboOccupations_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOccupations.KeyDown
        If e.KeyCode = 13 Then TxtOthers.Focus()
        If e.KeyCode = 112 Then
            CboOccupations = conset.FillComboBoxNormal(CboOccupations, "Select Occupation Name from Params WHERE isnull(Occupation,'')<>'' and isnull(Active,'')<>'N'  Order By Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If

    End Sub

    Private Sub CboOccupations_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboOccupations.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOthers_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOthers.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to CboSalaryType, which leads on to TxtEmployerName, CboDesignation,
    ''' CboLocation, CboIDProofSubmited and TxtIDProofNo.
    ''' </summary>
    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = 13 Then CboSalaryType.Focus()
    End Sub

    Private Sub TxtOthers_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOthers.KeyPress

    End Sub

    Private Sub TxtOthers_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOthers_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOthers.TextChanged

    End Sub

    Private Sub CboSalaryType_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSalaryType.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboSalaryType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalaryType.KeyDown
        If e.KeyCode = 13 Then TxtEmployerName.Focus()
    End Sub

    Private Sub CboSalaryType_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSalaryType.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboSalaryType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSalaryType.SelectedIndexChanged

    End Sub

    Private Sub TxtEmployerName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmployerName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEmployerName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmployerName.KeyDown
        If e.KeyCode = 13 Then CboDesignation.Focus()
    End Sub

    Private Sub TxtEmployerName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmployerName.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmployerName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmployerName.TextChanged

    End Sub

    Private Sub CboDesignation_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesignation.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 lists distinct EmpDesignation values from Customer rows not marked de = 'Y' and opens the
    ''' list with F4. Enter moves to CboLocation.
    ''' </summary>
    Private Sub CboDesignation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesignation.KeyDown
        If e.KeyCode = 13 Then CboLocation.Focus()
        If e.KeyCode = 112 Then
            CboDesignation = conset.FillComboBoxNormal(CboDesignation, "Select distinct EmpDesignation Name from Customer where isnull(de,'')<>'Y' order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If

    End Sub

    Private Sub CboDesignation_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesignation.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboLocation_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboLocation.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 does the same over Customer.EmpLocation. Enter moves to the ID proof combo.
    ''' </summary>
    Private Sub CboLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLocation.KeyDown
        If e.KeyCode = 13 Then CboIDProofSubmited.Focus()
        If e.KeyCode = 112 Then
            CboLocation = conset.FillComboBoxNormal(CboLocation, "Select distinct EmpLocation Name from Customer where isnull(de,'')<>'Y' order by Name", MainCon, "")

            SendKeys.Send("{F4}")
        End If

    End Sub

    Private Sub CboLocation_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboLocation.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboIDProofSubmited_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboIDProofSubmited.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 lists distinct Customer.SubmitedIDProof values and opens the list. Enter moves to the
    ''' proof number field.
    ''' </summary>
    Private Sub CboIDProofSubmited_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboIDProofSubmited.KeyDown
        If e.KeyCode = 13 Then TxtIDProofNo.Focus()
        If e.KeyCode = 112 Then
            CboIDProofSubmited = conset.FillComboBoxNormal(CboIDProofSubmited, "Select distinct SubmitedIDProof Name from Customer where isnull(de,'')<>'Y' order by Name", MainCon, "")

            SendKeys.Send("{F4}")

        End If
    End Sub

    Private Sub CboIDProofSubmited_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboIDProofSubmited.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIDProofNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIDProofNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIDProofNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIDProofNo.KeyDown
        ' Enter on the last field ends the chain by enabling CmdSave and calling its Click handler
        ' directly, with SKClick as the event arguments. In a single-line If, both colon-joined
        ' statements belong to Then, so neither runs for any other key.
        If e.KeyCode = 13 Then CmdSave.Enabled = True : CmdSave_Click(CmdSave, SKClick)
    End Sub

    Private Sub TxtIDProofNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIDProofNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIDProofNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIDProofNo.TextChanged

    End Sub

End Class
