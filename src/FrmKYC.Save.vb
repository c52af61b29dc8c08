' Saves the customer entered on the KYC form, either as a new Customer row or as an update to the
' row keyed by Ecuscode, and writes the person rows from the ChildBirth list into CustomerDetails.
' The value of ad picks the path: 1 leads to the insert path and 2 to the update path. Each path
' builds SQL text from the form's controls, with text values passed as named parameters collected
' through SaveParam. The numbers come from the code table and are checked against Customer inside
' a transaction. The customer's photo is copied into TxtPictPath's folder, and all statements are
' then committed or rolled back together. After that the user may print, and any caller form named
' in ReturnSet is updated.
Imports System.IO
Partial Public Class FrmKYC
    Inherits System.Windows.Forms.Form

    Private Sub Save()
        ' ReturnText starts at 0, so callers only see a customer code when the save reaches the
        ' lines that set it.
        ReturnText = 0
        ' SNOs holds the KYC number being assigned; it starts at 0 and is set to at least 1 before
        ' use.
        Dim SNOs As Double
        SNOs = 0
        ' Parameter pairs left over from an earlier save are dropped, so the statement built below
        ' only carries its own @names.
        SaveParams.Clear()
        ' For ad = 1 only a confirmation is asked; the answer in SkCon decides at the next If
        ' whether anything is written.
        If ad = 1 Then
            SkCon = MsgBox("Do You Want Save", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "R.ANAND")
        End If
        If ad = 2 Then
            ' For ad = 2 the user must pass SKAccess for "SK6" with the numeric UserCode before
            ' the confirmation is even shown; without it the method returns and nothing is saved.
            If SKAccess("SK6", Val(UserCode)) = False Then
                MsgBox("Access Not Allow", , )
                Exit Sub
            End If
            SkCon = MsgBox("Do You Want Edit", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "R.ANAND")
        End If
        ' Any answer other than Yes skips both paths, and the method ends without touching the
        ' database.
        If SkCon = vbYes Then
            If ad = 1 Then
                ' StrColumn collects the column list and StrInsert the matching values, one pair
                ' of lines per column; both must stay in the same order and count, or the INSERT
                ' at the end fails or puts values in the wrong columns.
                StrColumn = "cusname,"
                ' SaveParam stores the upper-cased, trimmed name under @cusname and returns the
                ' bare name, so the SQL text holds only the placeholder.
                StrInsert = SaveParam("@cusname", UCase(Trim(TxtName.Text))) & ","
                StrColumn = StrColumn & "Salutation,"
                StrInsert = StrInsert & SaveParam("@Salutation", Trim(CboSalutation.Text)) & ","
                StrColumn = StrColumn & "Gender,"
                StrInsert = StrInsert & SaveParam("@Gender", Trim(CboGender.Text)) & ","
                StrColumn = StrColumn & "Minor,"
                ' Only the first character of the chosen combo text is stored, e.g. "Yes" becomes
                ' "Y"; an empty combo stores an empty string.
                StrInsert = StrInsert & SaveParam("@Minor", Mid(Trim(CboMinor.Text), 1, 1)) & ","
                StrColumn = StrColumn & "MaritalStatus,"
                StrInsert = StrInsert & SaveParam("@MaritalStatus", Mid(Trim(CboMaritalStatus.Text), 1, 1)) & ","
                StrColumn = StrColumn & "SeniorCitizen,"
                StrInsert = StrInsert & SaveParam("@SeniorCitizen", Mid(Trim(CboSeniorCitizen.Text), 1, 1)) & ","
                StrColumn = StrColumn & "DateOfBirth,"
                ' The date goes into the SQL text as a quoted literal made of day, abbreviated
                ' month name and four-digit year, not as a parameter.
                StrInsert = StrInsert & "'" & Format(DtpDOB.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Age,"
                ' Val turns the age text into a number that goes straight into the SQL; text that
                ' does not begin with digits gives 0, e.g. "abc" becomes 0 and "32 yrs" becomes
                ' 32.
                StrInsert = StrInsert & Val(TxtAge.Text) & ","
                StrColumn = StrColumn & "sof,"
                StrInsert = StrInsert & SaveParam("@sof", UCase(Trim(TxtSo.Text))) & ","
                StrColumn = StrColumn & "SpouseName,"
                StrInsert = StrInsert & SaveParam("@SpouseName", UCase(Trim(TxtSpouseName.Text))) & ","
                StrColumn = StrColumn & "NoOfChildren,"
                StrInsert = StrInsert & Val(TxtChildrens.Text) & ","
                StrColumn = StrColumn & "GuardianName,"
                StrInsert = StrInsert & SaveParam("@GuardianName", UCase(Trim(TxtGuardianName.Text))) & ","
                StrColumn = StrColumn & "GuardianRelationShip,"
                StrInsert = StrInsert & SaveParam("@GuardianRelationShip", UCase(Trim(TxtGuardianRelationShip.Text))) & ","
                StrColumn = StrColumn & "BankName,"
                StrInsert = StrInsert & SaveParam("@BankName", UCase(Trim(CboBankName.Text))) & ","
                StrColumn = StrColumn & "BankAcNo,"
                StrInsert = StrInsert & SaveParam("@BankAcNo", UCase(Trim(TxtBankAcNo.Text))) & ","
                StrColumn = StrColumn & "IFSCCode,"
                StrInsert = StrInsert & SaveParam("@IFSCCode", UCase(Trim(TxtIFSCCode.Text))) & ","
                StrColumn = StrColumn & "GstNos,"
                StrInsert = StrInsert & SaveParam("@GstNos", Trim(TxtGstNo.Text)) & ","
                StrColumn = StrColumn & "AadharNo,"
                StrInsert = StrInsert & SaveParam("@AadharNo", Trim(TxtAadharNo.Text)) & ","
                StrColumn = StrColumn & "DematBankName,"
                StrInsert = StrInsert & SaveParam("@DematBankName", UCase(Trim(CboDPBankName.Text))) & ","

                ' From here the communication address block follows; the columns ending in p below
                ' hold the second address set from the controls with the P suffix.
                StrColumn = StrColumn & "cof,"
                StrInsert = StrInsert & SaveParam("@cof", UCase(Trim(TxtCo.Text))) & ","
                StrColumn = StrColumn & "doorno,"
                StrInsert = StrInsert & SaveParam("@doorno", UCase(Trim(TxtDoorNo.Text))) & ","
                StrColumn = StrColumn & "add1,"
                StrInsert = StrInsert & SaveParam("@add1", UCase(Trim(TxtAddress1.Text))) & ","
                StrColumn = StrColumn & "add2,"
                StrInsert = StrInsert & SaveParam("@add2", UCase(Trim(TxtAddress2.Text))) & ","
                StrColumn = StrColumn & "add3,"
                StrInsert = StrInsert & SaveParam("@add3", UCase(Trim(TxtAddress3.Text))) & ","
                StrColumn = StrColumn & "area,"
                StrInsert = StrInsert & SaveParam("@area", UCase(Trim(CboArea.Text))) & ","
                StrColumn = StrColumn & "city,"
                StrInsert = StrInsert & SaveParam("@city", UCase(Trim(CboCity.Text))) & ","
                StrColumn = StrColumn & "State,"
                StrInsert = StrInsert & SaveParam("@State", UCase(Trim(CboState.Text))) & ","
                StrColumn = StrColumn & "District,"
                StrInsert = StrInsert & SaveParam("@District", UCase(Trim(CboDistrict.Text))) & ","
                StrColumn = StrColumn & "Taluca,"
                StrInsert = StrInsert & SaveParam("@Taluca", UCase(Trim(CboTaluca.Text))) & ","
                StrColumn = StrColumn & "pincode,"
                StrInsert = StrInsert & SaveParam("@pincode", UCase(Trim(TxtPincode.Text))) & ","

                StrColumn = StrColumn & "doornop,"
                StrInsert = StrInsert & SaveParam("@doornop", UCase(Trim(TxtDoorNoP.Text))) & ","
                StrColumn = StrColumn & "add1p,"
                StrInsert = StrInsert & SaveParam("@add1p", UCase(Trim(TxtAddress1P.Text))) & ","
                StrColumn = StrColumn & "add2p,"
                StrInsert = StrInsert & SaveParam("@add2p", UCase(Trim(TxtAddress2P.Text))) & ","
                StrColumn = StrColumn & "add3p,"
                StrInsert = StrInsert & SaveParam("@add3p", UCase(Trim(TxtAddress3P.Text))) & ","
                StrColumn = StrColumn & "areap,"
                StrInsert = StrInsert & SaveParam("@areap", UCase(Trim(CboAreaP.Text))) & ","
                StrColumn = StrColumn & "cityp,"
                StrInsert = StrInsert & SaveParam("@cityp", UCase(Trim(CboCityP.Text))) & ","
                StrColumn = StrColumn & "Statep,"
                StrInsert = StrInsert & SaveParam("@Statep", UCase(Trim(CboStateP.Text))) & ","
                StrColumn = StrColumn & "Districtp,"
                StrInsert = StrInsert & SaveParam("@Districtp", UCase(Trim(CboDistrictP.Text))) & ","
                StrColumn = StrColumn & "Talucap,"
                StrInsert = StrInsert & SaveParam("@Talucap", UCase(Trim(CboTalucaP.Text))) & ","
                StrColumn = StrColumn & "pincodep,"
                StrInsert = StrInsert & SaveParam("@pincodep", UCase(Trim(TxtPincodeP.Text))) & ","

                StrColumn = StrColumn & "phone,"
                StrInsert = StrInsert & SaveParam("@phone", UCase(Trim(TxtPhone.Text))) & ","
                StrColumn = StrColumn & "cell,"
                StrInsert = StrInsert & SaveParam("@cell", UCase(Trim(TxtCellNo.Text))) & ","
                StrColumn = StrColumn & "WhatsappNo,"
                StrInsert = StrInsert & SaveParam("@WhatsappNo", UCase(Trim(TxtWhatsappNo.Text))) & ","
                StrColumn = StrColumn & "email,"
                ' The e-mail is trimmed but, unlike most fields, not upper-cased, so its case is
                ' kept.
                StrInsert = StrInsert & SaveParam("@email", Trim(TxtEmail.Text)) & ","
                StrColumn = StrColumn & "category,"
                StrInsert = StrInsert & SaveParam("@category", UCase(Trim(CboCategory.Text))) & ","
                StrColumn = StrColumn & "Religion,"
                StrInsert = StrInsert & SaveParam("@Religion", UCase(Trim(CboReligion.Text))) & ","
                StrColumn = StrColumn & "CastDetails,"
                StrInsert = StrInsert & SaveParam("@CastDetails", UCase(Trim(CboCaste.Text))) & ","
                StrColumn = StrColumn & "Qualy,"
                StrInsert = StrInsert & SaveParam("@Qualy", Trim(CboQualification.Text)) & ","
                StrColumn = StrColumn & "AnnInCome,"
                StrInsert = StrInsert & SaveParam("@AnnInCome", Trim(CboAnnualIncome.Text)) & ","
                StrColumn = StrColumn & "Occupations,"
                StrInsert = StrInsert & SaveParam("@Occupations", UCase(Trim(CboOccupations.Text))) & ","
                StrColumn = StrColumn & "OtherRemarks,"
                StrInsert = StrInsert & SaveParam("@OtherRemarks", UCase(Trim(TxtOthers.Text))) & ","
                StrColumn = StrColumn & "SalaryType,"
                StrInsert = StrInsert & SaveParam("@SalaryType", UCase(Trim(CboSalaryType.Text))) & ","
                StrColumn = StrColumn & "EmployerName,"
                StrInsert = StrInsert & SaveParam("@EmployerName", UCase(Trim(TxtEmployerName.Text))) & ","
                StrColumn = StrColumn & "EmpDesignation,"
                StrInsert = StrInsert & SaveParam("@EmpDesignation", UCase(Trim(CboDesignation.Text))) & ","
                StrColumn = StrColumn & "EmpLocation,"
                StrInsert = StrInsert & SaveParam("@EmpLocation", UCase(Trim(CboLocation.Text))) & ","
                StrColumn = StrColumn & "SubmitedIDProof,"
                StrInsert = StrInsert & SaveParam("@SubmitedIDProof", UCase(Trim(CboIDProofSubmited.Text))) & ","
                StrColumn = StrColumn & "IDProofNo,"
                StrInsert = StrInsert & SaveParam("@IDProofNo", UCase(Trim(TxtIDProofNo.Text))) & ","
                StrColumn = StrColumn & "AgentCode,"
                ' The agent code is the number after the backquote in the combo text: for
                ' "AGENT`12" InStr gives 6, Mid from 7 gives "12", and Val gives 12. Without a
                ' backquote InStr gives 0, Mid returns the whole text, and Val returns the leading
                ' number or 0.
                StrInsert = StrInsert & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","
                StrColumn = StrColumn & "AreaCode,"
                ' The area code uses the same backquote split as the agent code but is kept as
                ' trimmed text in a parameter rather than converted with Val.
                StrInsert = StrInsert & SaveParam("@AreaCode", Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "baddebts,"
                ' The bad-debt flag is written as a quoted literal "Y" or "N" from the checkbox
                ' state.
                StrInsert = StrInsert & "'" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"
                StrColumn = StrColumn & "baddebtsReason,"
                If chkBadDebts.Checked = True Then
                    ' When bad debts is ticked, the reason is asked for during the save and stored
                    ' upper-cased; a cancelled InputBox gives an empty reason.
                    StrInsert = StrInsert & SaveParam("@baddebtsReason", UCase(Trim(InputBox("Enter Your BadDebts Reaason", "R.Anand")))) & ","
                Else
                    StrInsert = StrInsert & "'',"
                End If
                StrColumn = StrColumn & "updated,"
                ' The updated date, the staff code read from the main form's label and the time
                ' below record who created the row and when.
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                ' The time is built from unpadded parts, so 9 hours 5 minutes 7 seconds is stored
                ' as "9:5:7".
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                ' New rows start with edi and de both "N"; the update path sets edi to "Y" and de
                ' to "N" again.
                StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "PanNo,"
                StrInsert = StrInsert & SaveParam("@PanNo", UCase(Trim(TxtPanNo.Text))) & ","
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "sms,"
                If chkSms.Checked = True Then
                    StrInsert = StrInsert & "'" & "Y" & "',"
                Else
                    StrInsert = StrInsert & "'" & "N" & "',"
                End If
                StrColumn = StrColumn & "CreditAllow,"
                ' CreditDays is added to both lists only when credit is allowed, which keeps
                ' column and value counts equal; the number of days is asked for here and passed
                ' through Val, so a cancel or non-number stores 0.
                If ChkCredit.Checked = True Then
                    StrInsert = StrInsert & "'" & "Y" & "',"
                    StrColumn = StrColumn & "CreditDays,"

                    StrInsert = StrInsert & Val(InputBox("Credit Days", "R.Anand")) & ","
                Else
                    StrInsert = StrInsert & "'" & "N" & "',"
                End If
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(DefaultBranch) & ","
                StrColumn = StrColumn & "WholeSaleRate,"
                ' The wholesale rate takes the number after the backquote in its combo, in the
                ' same way as the agent code.
                StrInsert = StrInsert & Val(Trim(Mid(cbowholesalerate.Text, InStr(Trim(cbowholesalerate.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "KYCDate,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "KYCUpStaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "KYCUpTime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                ' Cuscode, KYCNo and PictPath are listed now but their values are added only after
                ' the numbers are allocated below, so these three must remain the last columns.
                StrColumn = StrColumn & "Cuscode,"
                StrColumn = StrColumn & "KYCNo,"
                StrColumn = StrColumn & "PictPath"

                ' From here any runtime error jumps to SaveErr; normal completion also falls
                ' through into SaveErr, where an empty Err.Description is what tells success from
                ' failure.
                On Error GoTo SaveErr
                Dim CMDCODES As SqlClient.SqlCommand
                CMDCODES = New SqlClient.SqlCommand("Select * from code", MainCon)
                Dim DR As SqlClient.SqlDataReader
                ' Only the first row of the code table is read, and it supplies the last customer
                ' code and last KYC number used.
                DR = SKDATA("select * from code", MainCon)
                cuscode = 1
                SNOs = 1
                If DR.Read Then
                    ' The candidate code is the stored value plus one, e.g. 41 gives 42; a NULL or
                    ' missing value gives 1.
                    cuscode = IIf((DR("cuscode") & "") = "", 1, DR("cuscode") + 1)
                    SNOs = IIf((DR("KycNo") & "") = "", 1, DR("KycNo") + 1)
                End If
                ' The reader is closed before the transaction starts, because an open reader keeps
                ' the connection busy for other commands.
                If DR.IsClosed = False Then
                    DR.Close()
                End If
                TRANS = MainCon.BeginTransaction
                CMDCODES.Transaction = TRANS
                ' Both counters in the code table are bumped inside the transaction, so the row is
                ' held by this save until commit or rollback.
                CMDCODES.CommandText = "Update Code set cuscode=isnull(cuscode,0)+1,KYCNo=isnull(KYCNo,0)+1"
                CMDCODES.ExecuteNonQuery()
' This loop steps the candidate code past every code already present in Customer, e.g. candidate
' 42 with customers 42 and 43 existing ends at 44.
FINDSKS:
                DR = SKDATA("Select * from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=" & cuscode, TranCon)
                If DR.Read = True Then
                    cuscode = cuscode + 1
                    GoTo FINDSKS
                End If
                If DR.IsClosed = False Then DR.Close()
' The KYC number is probed the same way, compared as quoted text against Customer.KYCNo.
FINDSKS1:
                DR = SKDATA("Select * from " & MAINDB & ".Dbo.Customer with (nolock) where KYCNo='" & SNOs & "'", TranCon)
                If DR.Read = True Then
                    SNOs = SNOs + 1
                    GoTo FINDSKS1
                End If
                If DR.IsClosed = False Then DR.Close()

                ' The code table is then set to the numbers actually used, so the next save starts
                ' from them; in the example above cuscode becomes 44.
                CMDCODES.CommandText = "Update Code set cuscode=" & cuscode & ",KYCNo=" & SNOs
                CMDCODES.ExecuteNonQuery()

                ' The last three values close the list in the order Cuscode, KYCNo, PictPath, e.g.
                ' 44,'17','44.jpg'; PictPath holds only the file name, not the folder.
                StrInsert = StrInsert & cuscode & ","
                StrInsert = StrInsert & "'" & SNOs & "',"
                StrInsert = StrInsert & "'" & Val(cuscode) & ".jpg'"
                PICTPATH = TxtPictPath.Text

                ' The photo is copied only when a folder is given and the picture box does not
                ' show the lantalor.jpg picture from SKCurDir.
                If Trim(PICTPATH) <> "" Then
                    If UCase(Trim(PhotoPicture.ImageLocation)) <> UCase(Trim(SKCurDir & "\lantalor.jpg")) Then
                        ' If tmp.jpg is not found in the folder, the folder is created;
                        ' CreateDirectory does nothing when the folder already exists.
                        If Dir(PICTPATH & "\tmp.jpg", FileAttribute.Normal) = "" Then
                            Directory.CreateDirectory(PICTPATH)
                        End If
                        PICTPATH = TxtPictPath.Text
                        PictSavname = ""

                        ' The picture box's ImageLocation must point to an existing file;
                        ' otherwise both picture boxes are reset to the lantalor.jpg picture and
                        ' nothing is copied.
                        If Dir(PhotoPicture.ImageLocation, FileAttribute.Normal) <> "" Then
                            ' When a photo named after the customer code already exists, it is
                            ' replaced only if the user answers Yes; answering No leaves the old
                            ' file and copies nothing.
                            If Dir(PICTPATH & "\" & (Val(cuscode)) & ".jpg", FileAttribute.Normal) <> "" Then
                                If MsgBox("Already Picture Set Are You Replace", MsgBoxStyle.YesNo, "Anand") = vbYes Then
                                    ' Before replacing, the old photo is kept under a name made of
                                    ' the code, "copy", the date and the time down to
                                    ' milliseconds, so repeated replacements do not overwrite each
                                    ' other.
                                    PictSavname = PICTPATH & "\" & (Val(cuscode)) & "copy" & Now.ToString("dd-MMM-yyyy") & "-" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "-" & Now.Millisecond & ".jpg"
                                    FileCopy(PICTPATH & "\" & (Val(cuscode)) & ".jpg", PictSavname)
                                    ' The new image goes through a tmp file named with Node_ID,
                                    ' then the old target is deleted and the tmp copy takes its
                                    ' name.
                                    FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & "tmp" & Node_ID & ".jpg")
                                    Kill(PICTPATH & "\" & (Val(cuscode)) & ".jpg")
                                    FileCopy(PICTPATH & "\" & "tmp" & Node_ID & ".jpg", PICTPATH & "\" & Val(cuscode) & ".jpg")
                                    Kill(PICTPATH & "\" & "tmp" & Node_ID & ".jpg")
                                End If
                            Else
                                ' With no existing photo for this code, the chosen image is copied
                                ' straight to code.jpg.
                                FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & Val(cuscode) & ".jpg")
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                            PhotoPicture1.Load(SKCurDir & "\lantalor.jpg")
                        End If
                    End If
                End If
                ' The INSERT joins the column list and value list built above; the @names in the
                ' values are bound from SaveParams by SKParams in the order they were added.
                CMDCODES.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                SKParams(CMDCODES, SaveParams.ToArray)
                CMDCODES.ExecuteNonQuery()
                ' Only for these caller tags does ReturnText receive the new code, which the
                ' NEWSAVINGS handling further down uses to find the new customer.
                If ReturnSet = "NEWSAVINGS" Or ReturnSet = "NEWLOAN" Or ReturnSet = "NEWDEPOSIT" Or ReturnSet = "TRAVELSBOOK" Or ReturnSet = "NEWFINANCE" Or ReturnSet = "RENTCUSTOMER" Then
                    ReturnText = cuscode
                End If
                'SAVE CHILD BIRTH HISTORY
                Dim LI As Integer
                LI = 0
                ' Each row of the ChildBirth list becomes one CustomerDetails row; sub-items 1 to
                ' 6 hold name, date of birth, person, blood group, occupation and wedding date.
                With ChildBirth
                    If .Items.Count > 0 Then
                        For LI = 0 To .Items.Count - 1
                            ' A row whose six sub-items are all blank after trimming is skipped.
                            If Trim(.Items(LI).SubItems(1).Text) = "" And Trim(.Items(LI).SubItems(2).Text) = "" And Trim(.Items(LI).SubItems(3).Text) = "" And Trim(.Items(LI).SubItems(4).Text) = "" And Trim(.Items(LI).SubItems(5).Text) = "" And Trim(.Items(LI).SubItems(6).Text) = "" Then
                            Else
                                ' Parameters are cleared per row because every row reuses the same
                                ' @names.
                                SaveParams.Clear()
                                PStrColumn = "Cuscode,"
                                PStrInsert = cuscode & ","
                                PStrColumn = PStrColumn & "Person,"
                                PStrInsert = PStrInsert & SaveParam("@Person", UCase(Trim(.Items(LI).SubItems(3).Text))) & ","
                                PStrColumn = PStrColumn & "Personname,"
                                PStrInsert = PStrInsert & SaveParam("@Personname", UCase(Trim(.Items(LI).SubItems(1).Text))) & ","
                                PStrColumn = PStrColumn & "BloodGroup,"
                                PStrInsert = PStrInsert & SaveParam("@BloodGroup", UCase(Trim(.Items(LI).SubItems(4).Text))) & ","
                                ' The wedding date is written only when the text parses as a date;
                                ' otherwise the column is left out of both lists, so the row still
                                ' has equal counts.
                                If Trim(.Items(LI).SubItems(6).Text) <> "" And IsDate(Trim(.Items(LI).SubItems(6).Text)) = True Then
                                    PStrColumn = PStrColumn & "WeddingDate,"
                                    PStrInsert = PStrInsert & "'" & Trim(.Items(LI).SubItems(6).Text) & "',"
                                End If
                                ' The date of birth follows the same rule and is inserted as the
                                ' trimmed text from the list, in quotes.
                                If Trim(.Items(LI).SubItems(2).Text) <> "" And IsDate(Trim(.Items(LI).SubItems(2).Text)) = True Then
                                    PStrColumn = PStrColumn & "DateOfBirth,"
                                    PStrInsert = PStrInsert & "'" & Trim(.Items(LI).SubItems(2).Text) & "',"
                                End If
                                PStrColumn = PStrColumn & "Occupation,"
                                PStrInsert = PStrInsert & SaveParam("@Occupation", UCase(Trim(.Items(LI).SubItems(5).Text))) & ","
                                PStrColumn = PStrColumn & "updated,"
                                PStrInsert = PStrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                PStrColumn = PStrColumn & "upstaff,"
                                PStrInsert = PStrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                                PStrColumn = PStrColumn & "uptime,"
                                PStrInsert = PStrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                PStrColumn = PStrColumn & "edi,"
                                PStrInsert = PStrInsert & "'" & "N" & "',"
                                StrColumn = StrColumn & "Branch,"
                                StrInsert = StrInsert & Val(DefaultBranch) & ","
                                PStrColumn = PStrColumn & "de"
                                PStrInsert = PStrInsert & "'" & "N" & "'"
                                ' Each detail row runs on the same command, and so in the same
                                ' transaction, as the Customer insert.
                                CMDCODES.CommandText = "insert into CustomerDetails(" & PStrColumn & ") values (" & PStrInsert & ")"
                                ' The command's parameters are cleared first, since the previous
                                ' statement's parameters are still attached.
                                CMDCODES.Parameters.Clear() : SKParams(CMDCODES, SaveParams.ToArray)
                                CMDCODES.ExecuteNonQuery()
                            End If
                        Next
                    End If
                End With
' Reached both after an error and after normal completion.
SaveErr:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    ' On error the message is shown and the transaction is rolled back only if it
                    ' exists and still has a connection, so the code table, Customer and
                    ' CustomerDetails changes are undone together.
                    If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                Else
                    ' On success the commit makes the counters, customer row and detail rows
                    ' permanent, and the KYC number is shown on the form.
                    TRANS.Commit()
                    TxtKYCNo.Text = Trim(SNOs)
                    If MsgBox("Saved KYC NO " & SNOs & " Do You Want Print", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "R.Anand") = vbYes Then
                        ' Printing reuses the print button's click handler with SKClick as the
                        ' event argument.
                        CmdPrint_Click(CmdPrint, SKClick)
                    End If
                End If
                CmdAdd.Focus()
                ' When the form was opened for a new savings account, control goes back to the
                ' savings form with the new customer chosen.
                If ReturnSet = "NEWSAVINGS" Then
                    ReturnSet = ""
                    MainForm.VISIBLES()
                    ' VfrmNewSavings records that the savings form is shown, so Show is not called
                    ' a second time.
                    If VfrmNewSavings = False Then
                        frmSavNewSavings.Show()
                    End If
                    VfrmNewSavings = True
                    If Val(ReturnText) > 0 Then
                        ' The savings form's list is refilled with just this customer, skipping
                        ' names that are blank or rows with de = 'Y'; the first item is selected
                        ' and its KeyDown handler is called with E1 as though the user had pressed
                        ' a key.
                        frmSavNewSavings.LstAll = FillListView((frmSavNewSavings.LstAll), 550, "select CusName Name,CusCode Code from Customer where isnull(cusname,'')<>'' and isnull(de,'')<>'Y' and cuscode=" & Val(ReturnText) & " Order By CusName", MainCon, "")
                        frmSavNewSavings.LstAll.Items(0).Selected = True
                        frmSavNewSavings.LstAll.Focus()
                        Call frmSavNewSavings.LstAll_KeyDown(frmSavNewSavings.LstAll, E1)
                    End If
                    frmSavNewSavings.WindowState = 0
                End If
            ElseIf ad = 2 Then
                ' The update path builds a single SET list in StrColumn with the same @names and
                ' value rules as the insert path; StrInsert is not used for the Customer statement
                ' here.
                StrColumn = "cusname=" & SaveParam("@cusname", UCase(Trim(TxtName.Text))) & ","
                StrColumn = StrColumn & "Salutation=" & SaveParam("@Salutation", Trim(CboSalutation.Text)) & ","
                StrColumn = StrColumn & "Gender=" & SaveParam("@Gender", Trim(CboGender.Text)) & ","
                StrColumn = StrColumn & "Minor=" & SaveParam("@Minor", Mid(Trim(CboMinor.Text), 1, 1)) & ","
                StrColumn = StrColumn & "MaritalStatus=" & SaveParam("@MaritalStatus", Mid(Trim(CboMaritalStatus.Text), 1, 1)) & ","
                StrColumn = StrColumn & "SeniorCitizen=" & SaveParam("@SeniorCitizen", Mid(Trim(CboSeniorCitizen.Text), 1, 1)) & ","
                StrColumn = StrColumn & "DateOfBirth='" & Format(DtpDOB.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Age=" & Val(TxtAge.Text) & ","
                StrColumn = StrColumn & "sof=" & SaveParam("@sof", UCase(Trim(TxtSo.Text))) & ","
                StrColumn = StrColumn & "SpouseName=" & SaveParam("@SpouseName", UCase(Trim(TxtSpouseName.Text))) & ","
                StrColumn = StrColumn & "NoOfChildren=" & Val(TxtChildrens.Text) & ","
                StrColumn = StrColumn & "GuardianName=" & SaveParam("@GuardianName", UCase(Trim(TxtGuardianName.Text))) & ","
                StrColumn = StrColumn & "GuardianRelationShip=" & SaveParam("@GuardianRelationShip", UCase(Trim(TxtGuardianRelationShip.Text))) & ","
                StrColumn = StrColumn & "BankName=" & SaveParam("@BankName", UCase(Trim(CboBankName.Text))) & ","
                StrColumn = StrColumn & "BankAcNo=" & SaveParam("@BankAcNo", UCase(Trim(TxtBankAcNo.Text))) & ","
                StrColumn = StrColumn & "IFSCCode=" & SaveParam("@IFSCCode", UCase(Trim(TxtIFSCCode.Text))) & ","
                StrColumn = StrColumn & "GstNos=" & SaveParam("@GstNos", Trim(TxtGstNo.Text)) & ","
                StrColumn = StrColumn & "AadharNo=" & SaveParam("@AadharNo", Trim(TxtAadharNo.Text)) & ","
                StrColumn = StrColumn & "DematBankName=" & SaveParam("@DematBankName", UCase(Trim(CboDPBankName.Text))) & ","

                StrColumn = StrColumn & "cof=" & SaveParam("@cof", UCase(Trim(TxtCo.Text))) & ","
                StrColumn = StrColumn & "doorno=" & SaveParam("@doorno", UCase(Trim(TxtDoorNo.Text))) & ","
                StrColumn = StrColumn & "add1=" & SaveParam("@add1", UCase(Trim(TxtAddress1.Text))) & ","
                StrColumn = StrColumn & "add2=" & SaveParam("@add2", UCase(Trim(TxtAddress2.Text))) & ","
                StrColumn = StrColumn & "add3=" & SaveParam("@add3", UCase(Trim(TxtAddress3.Text))) & ","
                StrColumn = StrColumn & "area=" & SaveParam("@area", UCase(Trim(CboArea.Text))) & ","
                StrColumn = StrColumn & "city=" & SaveParam("@city", UCase(Trim(CboCity.Text))) & ","
                StrColumn = StrColumn & "State=" & SaveParam("@State", UCase(Trim(CboState.Text))) & ","
                StrColumn = StrColumn & "District=" & SaveParam("@District", UCase(Trim(CboDistrict.Text))) & ","
                StrColumn = StrColumn & "Taluca=" & SaveParam("@Taluca", UCase(Trim(CboTaluca.Text))) & ","
                StrColumn = StrColumn & "pincode=" & SaveParam("@pincode", UCase(Trim(TxtPincode.Text))) & ","

                StrColumn = StrColumn & "doornop=" & SaveParam("@doornop", UCase(Trim(TxtDoorNoP.Text))) & ","
                StrColumn = StrColumn & "add1p=" & SaveParam("@add1p", UCase(Trim(TxtAddress1P.Text))) & ","
                StrColumn = StrColumn & "add2p=" & SaveParam("@add2p", UCase(Trim(TxtAddress2P.Text))) & ","
                StrColumn = StrColumn & "add3p=" & SaveParam("@add3p", UCase(Trim(TxtAddress3P.Text))) & ","
                StrColumn = StrColumn & "areap=" & SaveParam("@areap", UCase(Trim(CboAreaP.Text))) & ","
                StrColumn = StrColumn & "cityp=" & SaveParam("@cityp", UCase(Trim(CboCityP.Text))) & ","
                StrColumn = StrColumn & "Statep=" & SaveParam("@Statep", UCase(Trim(CboStateP.Text))) & ","
                StrColumn = StrColumn & "Districtp=" & SaveParam("@Districtp", UCase(Trim(CboDistrictP.Text))) & ","
                StrColumn = StrColumn & "Talucap=" & SaveParam("@Talucap", UCase(Trim(CboTalucaP.Text))) & ","
                StrColumn = StrColumn & "pincodep=" & SaveParam("@pincodep", UCase(Trim(TxtPincodeP.Text))) & ","

                StrColumn = StrColumn & "phone=" & SaveParam("@phone", UCase(Trim(TxtPhone.Text))) & ","
                StrColumn = StrColumn & "cell=" & SaveParam("@cell", UCase(Trim(TxtCellNo.Text))) & ","
                StrColumn = StrColumn & "WhatsappNo=" & SaveParam("@WhatsappNo", UCase(Trim(TxtWhatsappNo.Text))) & ","
                StrColumn = StrColumn & "email=" & SaveParam("@email", Trim(TxtEmail.Text)) & ","
                ' PanNo sits in a different place in the SET list than in the insert column list;
                ' order does not matter in an UPDATE.
                StrColumn = StrColumn & "PanNo=" & SaveParam("@PanNo", UCase(Trim(TxtPanNo.Text))) & ","
                StrColumn = StrColumn & "category=" & SaveParam("@category", UCase(Trim(CboCategory.Text))) & ","
                StrColumn = StrColumn & "Religion=" & SaveParam("@Religion", UCase(Trim(CboReligion.Text))) & ","
                StrColumn = StrColumn & "CastDetails=" & SaveParam("@CastDetails", UCase(Trim(CboCaste.Text))) & ","
                StrColumn = StrColumn & "Qualy=" & SaveParam("@Qualy", Trim(CboQualification.Text)) & ","
                StrColumn = StrColumn & "AnnInCome=" & SaveParam("@AnnInCome", Trim(CboAnnualIncome.Text)) & ","
                StrColumn = StrColumn & "Occupations=" & SaveParam("@Occupations", UCase(Trim(CboOccupations.Text))) & ","
                StrColumn = StrColumn & "OtherRemarks=" & SaveParam("@OtherRemarks", UCase(Trim(TxtOthers.Text))) & ","
                StrColumn = StrColumn & "SalaryType=" & SaveParam("@SalaryType", UCase(Trim(CboSalaryType.Text))) & ","
                StrColumn = StrColumn & "EmployerName=" & SaveParam("@EmployerName", UCase(Trim(TxtEmployerName.Text))) & ","

                StrColumn = StrColumn & "EmpDesignation=" & SaveParam("@EmpDesignation", UCase(Trim(CboDesignation.Text))) & ","
                StrColumn = StrColumn & "EmpLocation=" & SaveParam("@EmpLocation", UCase(Trim(CboLocation.Text))) & ","
                StrColumn = StrColumn & "SubmitedIDProof=" & SaveParam("@SubmitedIDProof", UCase(Trim(CboIDProofSubmited.Text))) & ","
                StrColumn = StrColumn & "IDProofNo=" & SaveParam("@IDProofNo", UCase(Trim(TxtIDProofNo.Text))) & ","

                StrColumn = StrColumn & "AgentCode=" & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","
                StrColumn = StrColumn & "AreaCode=" & SaveParam("@AreaCode", Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1))) & ","
                ' Bad-debt flag and reason follow the same rules as on insert, including asking
                ' for the reason when ticked.
                StrColumn = StrColumn & "baddebts='" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"
                If chkBadDebts.Checked = True Then
                    StrColumn = StrColumn & "baddebtsReason=" & SaveParam("@baddebtsReason", UCase(Trim(InputBox("Enter Your BadDebts Reaason", "R.Anand")))) & ","
                Else
                    StrColumn = StrColumn & "baddebtsReason='" & "',"
                End If
                ' Edit date, time, staff and edi='Y' mark the row as edited; Transfered and BckUp
                ' are blanked and de is set to 'N'.
                StrColumn = StrColumn & "Edidated='" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi='Y',"
                StrColumn = StrColumn & "Transfered='',BckUp='',"
                StrColumn = StrColumn & "de='N',"
                StrColumn = StrColumn & "Edistaff="
                StrColumn = StrColumn & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                ' The picture name is rebuilt from Ecuscode, so an edited row always points to
                ' code.jpg.
                StrColumn = StrColumn & "PictPath='" & Val(Ecuscode) & ".jpg',"

                If chkSms.Checked = True Then
                    StrColumn = StrColumn & "sms='" & "Y" & "',"
                Else
                    StrColumn = StrColumn & "sms='" & "N" & "',"
                End If
                If ChkCredit.Checked = True Then
                    StrColumn = StrColumn & "Creditallow='" & "Y" & "',"
                    ' As on insert, CreditDays is set only when credit is allowed, from an
                    ' InputBox passed through Val.
                    StrColumn = StrColumn & "CreditDays=" & Val(InputBox("CreditDays", "R.Anand")) & ","
                Else
                    StrColumn = StrColumn & "CreditAllow='" & "N" & "',"
                End If
                ' The SET list ends here without a trailing comma; any clause added later must
                ' start with a comma.
                StrColumn = StrColumn & "WholeSaleRate=" & Val(Trim(Mid(cbowholesalerate.Text, InStr(Trim(cbowholesalerate.Text), "`") + 1)))
                ' From here any runtime error jumps to L0, and normal completion also falls
                ' through to it.
                On Error GoTo L0
                Dim CMDCODES As SqlClient.SqlCommand
                CMDCODES = New SqlClient.SqlCommand("Select * from code", MainCon)
                Dim DR As SqlClient.SqlDataReader
                ' A candidate KYC number is taken from the code table as stored value plus one, or
                ' 1 when it is NULL or missing.
                DR = SKDATA("select * from code", MainCon)
                SNOs = 1
                Dim CONTINEPROCESS As Boolean
                If DR.Read Then
                    SNOs = IIf((DR("KycNo") & "") = "", 1, DR("KycNo") + 1)
                End If
                If DR.IsClosed = False Then
                    DR.Close()
                End If
                CONTINEPROCESS = False
                ' If the customer being edited already has a KYC number, it is shown on the form
                ' and kept, and CONTINEPROCESS skips allocating a new one.
                DR = SKDATA("Select * from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=" & Ecuscode & " and isnull(KYCNo,'')<>''", TranCon)
                If DR.Read = True Then
                    TxtKYCNo.Text = Trim(DR("KYCNo") & "")
                    CONTINEPROCESS = True
                End If
                If DR.IsClosed = False Then
                    DR.Close()
                End If
                TRANS = MainCon.BeginTransaction
                CMDCODES.Transaction = TRANS
                If CONTINEPROCESS = False Then
' For a customer without a KYC number, the candidate is stepped past every number already in
' Customer, and the KYC date, staff and time are added to the SET list along with it.
FINDSKS2:
                    DR = SKDATA("Select * from " & MAINDB & ".Dbo.Customer with (nolock) where KYCNo='" & SNOs & "'", TranCon)
                    If DR.Read = True Then
                        SNOs = SNOs + 1
                        GoTo FINDSKS2
                    End If
                    If DR.IsClosed = False Then DR.Close()
                    ' The leading comma joins these clauses to the WholeSaleRate clause, which was
                    ' left without one.
                    StrColumn = StrColumn & ",KYCDate='" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "KYCUpStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "KYCUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "KYCNo='" & SNOs & "'"
                    TxtKYCNo.Text = SNOs
                End If
                ' Photo handling is the same as on insert but keyed by Ecuscode instead of a new
                ' code.
                PICTPATH = TxtPictPath.Text
                If Trim(PICTPATH) <> "" Then
                    If UCase(Trim(PhotoPicture.ImageLocation)) <> UCase(Trim(SKCurDir & "\lantalor.jpg")) Then
                        If Dir(PICTPATH & "\tmp.jpg", FileAttribute.Normal) = "" Then
                            Directory.CreateDirectory(PICTPATH)
                        End If
                        PICTPATH = TxtPictPath.Text
                        PictSavname = ""

                        If Dir(PhotoPicture.ImageLocation, FileAttribute.Normal) <> "" Then
                            If Dir(PICTPATH & "\" & (Val(Ecuscode)) & ".jpg", FileAttribute.Normal) <> "" Then
                                If MsgBox("Already Picture Set Are You Replace", MsgBoxStyle.YesNo, "Anand") = vbYes Then
                                    PictSavname = PICTPATH & "\" & (Val(Ecuscode)) & "copy" & Now.ToString("dd-MMM-yyyy") & "-" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "-" & Now.Millisecond & ".jpg"
                                    FileCopy(PICTPATH & "\" & (Val(Ecuscode)) & ".jpg", PictSavname)
                                    FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & "tmp" & Node_ID & ".jpg")
                                    Kill(PICTPATH & "\" & (Val(Ecuscode)) & ".jpg")
                                    FileCopy(PICTPATH & "\" & "tmp" & Node_ID & ".jpg", PICTPATH & "\" & Val(Ecuscode) & ".jpg")
                                    Kill(PICTPATH & "\" & "tmp" & Node_ID & ".jpg")
                                End If
                            Else
                                FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & Val(Ecuscode) & ".jpg")
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                            PhotoPicture1.Load(SKCurDir & "\lantalor.jpg")
                        End If
                    End If
                End If
                ' The UPDATE touches only the row whose cuscode equals Ecuscode.
                CMDCODES.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode
                SKParams(CMDCODES, SaveParams.ToArray)
                CMDCODES.ExecuteNonQuery()
                ' All existing detail rows of this customer are marked deleted with date, time and
                ' staff, so the list rows inserted below become the customer's current set.
                CMDCODES.CommandText = "update CustomerDetails set De='Y',Transfered='',BckUp='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & " where cuscode=" & Ecuscode
                CMDCODES.ExecuteNonQuery()

                ' Only these caller tags receive Ecuscode in ReturnText on the update path.
                If ReturnSet = "NEWSAVINGS" Or ReturnSet = "NEWLOAN" Or ReturnSet = "NEWDEPOSIT" Or ReturnSet = "RENTCUSTOMER" Then
                    ReturnText = Ecuscode
                End If
                'SAVE CHILD BIRTH HISTORY
                Dim LI As Integer
                LI = 0
                ' Detail rows are rebuilt exactly as on insert but keyed by Ecuscode; blank rows
                ' are skipped and each row clears and reuses the same @names.
                With ChildBirth
                    If .Items.Count > 0 Then
                        For LI = 0 To .Items.Count - 1
                            If Trim(.Items(LI).SubItems(1).Text) = "" And Trim(.Items(LI).SubItems(2).Text) = "" And Trim(.Items(LI).SubItems(3).Text) = "" And Trim(.Items(LI).SubItems(4).Text) = "" And Trim(.Items(LI).SubItems(5).Text) = "" And Trim(.Items(LI).SubItems(6).Text) = "" Then
                            Else
                                SaveParams.Clear()
                                PStrColumn = "Cuscode,"
                                PStrInsert = Ecuscode & ","
                                PStrColumn = PStrColumn & "Person,"
                                PStrInsert = PStrInsert & SaveParam("@Person", UCase(Trim(.Items(LI).SubItems(3).Text))) & ","
                                PStrColumn = PStrColumn & "Personname,"
                                PStrInsert = PStrInsert & SaveParam("@Personname", UCase(Trim(.Items(LI).SubItems(1).Text))) & ","
                                PStrColumn = PStrColumn & "BloodGroup,"
                                PStrInsert = PStrInsert & SaveParam("@BloodGroup", UCase(Trim(.Items(LI).SubItems(4).Text))) & ","
                                If Trim(.Items(LI).SubItems(6).Text) <> "" And IsDate(Trim(.Items(LI).SubItems(6).Text)) = True Then
                                    PStrColumn = PStrColumn & "WeddingDate,"
                                    PStrInsert = PStrInsert & "'" & Trim(.Items(LI).SubItems(6).Text) & "',"
                                End If
                                If Trim(.Items(LI).SubItems(2).Text) <> "" And IsDate(Trim(.Items(LI).SubItems(2).Text)) = True Then
                                    PStrColumn = PStrColumn & "DateOfBirth,"
                                    PStrInsert = PStrInsert & "'" & Trim(.Items(LI).SubItems(2).Text) & "',"
                                End If
                                PStrColumn = PStrColumn & "Occupation,"
                                PStrInsert = PStrInsert & SaveParam("@Occupation", UCase(Trim(.Items(LI).SubItems(5).Text))) & ","
                                PStrColumn = PStrColumn & "updated,"
                                PStrInsert = PStrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                PStrColumn = PStrColumn & "upstaff,"
                                PStrInsert = PStrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                                PStrColumn = PStrColumn & "uptime,"
                                PStrInsert = PStrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                PStrColumn = PStrColumn & "edi,"
                                PStrInsert = PStrInsert & "'" & "N" & "',"
                                StrColumn = StrColumn & "Branch,"
                                StrInsert = StrInsert & Val(EdiBranch) & ","
                                PStrColumn = PStrColumn & "de"
                                PStrInsert = PStrInsert & "'" & "N" & "'"
                                ' Each row is inserted on the same command inside the open
                                ' transaction, after the old rows were marked deleted.
                                CMDCODES.CommandText = "insert into CustomerDetails(" & PStrColumn & ") values (" & PStrInsert & ")"
                                CMDCODES.Parameters.Clear() : SKParams(CMDCODES, SaveParams.ToArray)
                                CMDCODES.ExecuteNonQuery()
                            End If
                        Next
                    End If
                End With
' Reached both after an error and after normal completion of the update path.
L0:
1:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    ' On error all changes made in this transaction, including the old detail rows
                    ' marked deleted, are rolled back.
                    If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                Else
                    ' On success the commit keeps the update and the new detail rows, and the
                    ' message shows the KYC number now on the form.
                    TRANS.Commit()
                    If MsgBox("Edit Success KYC NO " & TxtKYCNo.Text & " Do You Want Print", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "R.Anand") = vbYes Then
                        CmdPrint_Click(CmdPrint, SKClick)
                    End If
                End If
                CmdAdd.Focus()
                ' After an edit the Add button's click handler is run on the form.
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        End If
    End Sub

    ' The values of the text fields go into Save's statements as parameters, as name and value
    ' pairs for SKParams: SaveParam keeps Value under the parameter Name and gives Name back for the
    ' statement's text.
    Private SaveParams As New List(Of Object)

    ''' <summary>
    ''' Each call appends Name and then Value, so SaveParams holds pairs in call order; calling it
    ''' twice with one name before a Clear adds that name twice.
    ''' </summary>
    Private Function SaveParam(ByVal Name As String, ByVal Value As Object) As String
        SaveParams.Add(Name) : SaveParams.Add(Value)
        Return Name
    End Function
End Class
