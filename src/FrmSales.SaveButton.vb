' Validates a sales entry on the form and then hands off to save() when the Save button is
' clicked. The handler first checks edit rights, recomputes totals, then resolves the main,
' reference and credit staff names against the Operator table into the shared fields SalManCod,
' SalManCusCod, RefSalManCod, RefSalManCusCod, CRSalManCod and CRSalManCusCod. It then loads the
' customer record, asks for OTP confirmation in some cases, and writes category and account codes
' into the purchase grid. Each failed check shows a message and returns without saving, so save()
' runs only after every earlier step has passed.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BasLog
Imports System.Math
Imports BasDr
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every branch that rejects input ends with Exit Sub before save() is reached. The staff,
    ''' customer and category values set along the way stay in form-level fields, and save() reads
    ''' them afterwards.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Only edits are restricted. For the four listed company codes, SKAllowCnt must return a
        ' positive "EditCnt" for this user on "MnuSales", or the edit is refused.
        If RadioModify.Checked = True Then
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Then
                If Val(SKAllowCnt("MnuSales", Val(lblUserCode.Text), "EditCnt")) <= 0 Then
                    MsgBox("You Are Not Authorised for Edit.", vbCritical)
                    Exit Sub
                End If
            End If
        End If

        ' Totals and cash figures are recomputed before any check, so the amount fields tested
        ' below hold current values.
        calcS()
        CashFill()
        ' When a customer code is already held, it is written back into TxtCusCode and that box's
        ' KeyDown handler is run with E1, just as a key press would, so the customer fields are
        ' refilled before validation.
        If Val(cuscode) > 0 Then
            TxtCusCode.Text = Val(cuscode)
            TxtCusCode_KeyDown(TxtCusCode, E1)
        End If
        ' Runs the balance box's KeyDown handler with E1 for the same reason, so the balance logic
        ' runs once more before saving.
        TxtBalance_KeyDown(TxtBalance, E1)
        ' These codes are reset so that values left from an earlier save cannot carry into this
        ' one. An empty or unmatched name then leaves them at 0.
        SalManCod = 0
        SalManCusCod = 0
        CRSalManCod = 0
        CRSalManCusCod = 0
        ' A blank staff name is accepted only for the company codes in this list. Every other
        ' company is sent back to the staff box.
        If Trim(TxtStaffName.Text) = "" Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                MsgBox("Invalid Staff Name", vbOKOnly)
                TxtStaffName.Focus()
                Exit Sub
            End If
        Else
            ' The short name is matched against active operators only: rows flagged Y in de or
            ' Retd are excluded. Quotes are doubled so a name such as O'Neil stays inside the SQL
            ' string literal.
            Dim m As SqlDataReader
            m = SKDATA("Select * from Operator with (nolock) where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If m.Read Then
                SalManCod = Val(m("Oper_Code") & "")
                SalManCusCod = Val(m("CusCode") & "")
            Else
                MsgBox("Invalid Staff Name Kindly Check", vbOKOnly)
                Exit Sub
            End If
        End If
        ' A match is not enough on its own. Both the operator code and its linked customer code
        ' must be positive. The listed companies skip this check, which is also what lets their
        ' blank staff name through with both codes still 0.
        If Val(SalManCod) <= 0 Or Val(SalManCusCod) <= 0 Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                MsgBox("Invalid Staff Name", vbOKOnly)
                Exit Sub
            End If
        End If
        ' The reference staff name is optional, but when it is given there is no company
        ' exemption. It must resolve to an active operator whose two codes are both positive.
        RefSalManCod = 0
        RefSalManCusCod = 0
        If Not Trim(TxtRefStaff.Text) = "" Then
            Dim m As SqlDataReader
            m = SKDATA("Select * from Operator with (nolock) where Oper_ShName='" & Replace(Trim(TxtRefStaff.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If m.Read Then
                RefSalManCod = Val(m("Oper_Code") & "")
                RefSalManCusCod = Val(m("CusCode") & "")
            Else
                MsgBox("Invalid Reference Staff Name Kindly Check", vbOKOnly)
                Exit Sub
            End If
            If Val(RefSalManCod) <= 0 Or Val(RefSalManCusCod) <= 0 Then
                MsgBox("Invalid Reference Staff Name", vbOKOnly)
                Exit Sub
            End If
        End If
        ' A credit staff member is needed only when the bill leaves a credit balance or a to-be
        ' balance. With both at 0, this whole block is skipped and the CR codes stay 0.
        If Not Val(TxtCreditBalance.Text) = 0 Or Not Val(TxtToBeBalance.Text) = 0 Then
            If Trim(TxtCrStaff.Text) = "" Then
                ' The same exemption list as for the main staff lets the listed companies leave
                ' the credit staff blank.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Credit Staff Name", vbOKOnly)
                    TxtCrStaff.Focus()
                    Exit Sub
                End If
            Else
                Dim m As SqlDataReader
                m = SKDATA("Select * from Operator with (nolock) where Oper_ShName='" & Replace(Trim(TxtCrStaff.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
                If m.Read Then
                    CRSalManCod = Val(m("Oper_Code") & "")
                    CRSalManCusCod = Val(m("CusCode") & "")
                Else
                    MsgBox("Invalid Credit Staff Name Kindly Check", vbOKOnly)
                    Exit Sub
                End If
            End If
            ' Mirrors the main staff rule: the credit operator and its customer code must both be
            ' positive unless the company is on the list.
            If Val(CRSalManCod) <= 0 Or Val(CRSalManCusCod) <= 0 Then
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Credit Staff Name", vbOKOnly)
                    Exit Sub
                End If
            End If
        End If
        ' For these four company codes, any line whose salesman column is still 0 or blank gets
        ' the main staff code. This is column 16 in the sales and purchase lists and column 11 in
        ' the two stone lists. Lines that already carry a code are left as they are.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            With LstSales
                For i = 0 To .Items.Count - 1
                    If Val(.Items(i).SubItems(16).Text) = 0 Then
                        .Items(i).SubItems(16).Text = SalManCod
                    End If
                Next
            End With
            With LstPurchase
                For i = 0 To .Items.Count - 1
                    If Val(.Items(i).SubItems(16).Text) = 0 Then
                        .Items(i).SubItems(16).Text = SalManCod
                    End If
                Next
            End With
            With LstStone
                For i = 0 To .Items.Count - 1
                    If Val(.Items(i).SubItems(11).Text) = 0 Then
                        .Items(i).SubItems(11).Text = SalManCod
                    End If
                Next
            End With
            With LstPurStone
                For i = 0 To .Items.Count - 1
                    If Val(.Items(i).SubItems(11).Text) = 0 Then
                        .Items(i).SubItems(11).Text = SalManCod
                    End If
                Next
            End With
        End If
        ' TxtCusID is looked up against the customer's Oper_ShName. Records with an empty name, an
        ' empty short name or a deleted flag never match.
        If Not Trim(TxtCusID.Text) = "" Then
            Dim m As SqlDataReader
            m = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(CusName,'')<>'' and isnull(Oper_ShName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
            If m.Read Then
                TxtCell.Text = Trim(m("Cell") & "")
                ' The salutation gets a trailing dot only when present. For example, "Dr" and "X"
                ' give "Dr.X", while an empty salutation gives just "X".
                TxtNames.Text = IIf(Trim(m("Salutation") & "") = "", "", Trim(m("Salutation") & "") & ".") & Trim(m("CusName") & "")
                With LstAddress
                    ' The address list is rebuilt from scratch, one entry per non-empty field, so
                    ' blank fields leave no empty lines.
                    .Items.Clear()
                    Dim addText As String = ""
                    addText = Trim(m("Sof") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    ' The door number is joined to Add1 with ", ". When DoorNo is empty, only Add1
                    ' appears. When DoorNo is "12" and Add1 is empty, the entry is "12, ".
                    addText = Trim(m("DoorNo") & "")
                    If Not Trim(addText) = "" Then addText = addText & ", "
                    addText = addText & Trim(m("Add1") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    addText = Trim(m("Add2") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    addText = Trim(m("Add3") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    addText = Trim(m("Area") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    ' City and pincode share one entry. If both are empty, the lone space is
                    ' trimmed away and nothing is added.
                    addText = Trim(m("City") & "") & " " & Trim(m("Pincode") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    addText = Trim(m("Phone") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    addText = Trim(m("Cell") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    addText = Trim(m("Email") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    addText = Trim(m("TinNo") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    addText = Trim(m("PanNo") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    addText = Trim(m("GstNos") & "")
                    If Not Trim(addText) = "" Then .Items.Add(addText)
                    ' The found customer's code is copied into both the text box and the cuscode
                    ' field, so later steps and save() use this customer.
                    TxtCusCode.Text = Val(m("Cuscode") & "")
                    cuscode = Val(TxtCusCode.Text)
                End With
            Else
                ' An unknown customer ID is reported only for these four company codes, and even
                ' then the handler does not exit, so the save goes on.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    MsgBox("Invalid Customer", vbOKOnly)
                End If
            End If
        Else
            ' For these four company codes a customer ID is mandatory. An empty ID stops the save.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                MsgBox("Invalid Customer", vbOKOnly) : Exit Sub
            End If
        End If
        ' For these company codes, a non-zero advance adjustment needs a one-time code sent to the
        ' customer's cell number. The cell number must be at least 10 characters after trimming.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
            If Not Val(TxtAdvance.Text) = 0 Then
                Dim Km As String = ""
                Dim Kft As String = ""
                Dim Kdr As String = Nothing
                If Len(Trim(TxtCell.Text)) < 10 Then MsgBox("Invalid Cell No", vbOKOnly) : Exit Sub
                ' Four random bytes from the cryptographic generator form an unsigned 32-bit
                ' value. Taking it mod 1000000 and formatting as "000000" gives exactly six
                ' digits. For example, 4000123456 gives "123456" and 42 gives "000042".
                Dim OtpBytes(3) As Byte
                Using OtpRng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                    OtpRng.GetBytes(OtpBytes)
                End Using
                Kdr = Format(BitConverter.ToUInt32(OtpBytes, 0) Mod 1000000UI, "000000")
                Dim OtpPw As String = Kdr
                If Trim(OtpPw) = "" Then MsgBox("Kindly ReTry.", vbOKOnly) : Exit Sub
                ' The sender or template ID and the message footer are chosen per company code,
                ' with the last branch as the default. The fixed lead-in text Km is the same for
                ' all of them.
                Dim kSenderID As String = "YOUR_SMS_SENDER_ID"
                Km = "Dear Customer your Advance Amount OTP "
                If UCase(Trim(compcode)) = "SRRI0" Then
                    kSenderID = "YOUR_SMS_TEMPLATE_ID_1"
                    Kft = " from SAMPLE JEWELS,Main Road,Northtown"
                ElseIf UCase(Trim(compcode)) = "SRRC8" Then
                    kSenderID = "YOUR_SMS_TEMPLATE_ID_2"
                    Kft = " from SAMPLE JEWELS,Bypass Road,Easttown."
                Else
                    kSenderID = "YOUR_SMS_TEMPLATE_ID_3"
                    Kft = " from SAMPLE JEWELS,Market Street,Westtown"
                End If
                ' OTPPass is cleared before the call, and the save continues only if OTPCustomer
                ' has set it to True. A stale True from an earlier prompt therefore cannot let
                ' this one through.
                OTPPass = False
                OTPCustomer("[ADVANCE ADJUST]", Km, Kft, Trim(OtpPw), TxtCell.Text, kSenderID)
                If Not OTPPass Then
                    MsgBox("OTP Failure", vbOKOnly)
                    Exit Sub
                End If
            End If
        End If
        ' Row 0 of these grids is the header, since every loop starts at 1. At least one of the
        ' sales, purchase or sales-return grids must hold a data row, or the entry is rejected as
        ' invalid.
        If MsfSA.Rows.Count > 1 Or MsfPU.Rows.Count > 1 Or MsfSR.Rows.Count > 1 Then
            Dim k As Integer = 0
            With MsfPU
                ' The transaction type box is set to PURCHASE here, so the category lookup below
                ' takes its account codes from PurchaseCode and PurTaxCode. The box also stays at
                ' PURCHASE for the code that follows.
                CboTransactionType.Text = "PURCHASE"
                For i = 1 To .Rows.Count - 1
                    ' Only purchase rows with a non-zero value in column 16 get category and
                    ' account codes. The shared code fields are cleared first, so values from the
                    ' previous row cannot be reused.
                    If Not Val(.Item(i, 16) & "") = 0 Then
                        SalesCode = 0 : STaxCode = 0 : StockTypeCode = 0 : MetalCode = "" : Metal_code = 0
                        ' The stock type named in column 1 is read together with the MetalCode of
                        ' its metal, taken through a subquery on Metal by metal_code.
                        Dim m As SqlDataReader = SKDATA("select (select top 1 MetalCode from Metal with (nolock) where metal_code=D.Metal_code) Metal,* from stocktype D where stocktype='" & Replace(Trim(.Item(i, 1) & ""), "'", "''") & "'", MainCon)
                        If m.Read Then
                            MetalCode = UCase(Trim(m("Metal") & ""))
                            Metal_code = Val(Trim(m("Metal_code") & ""))
                            StockTypeCode = Val(Trim(m("StockTypeCode") & ""))
                        End If
                        Dim cR As String = ""
                        ' The metal letter picks a fixed category code: G, S, P, D or T map to
                        ' GWOUT, SWOUT, PWOUT, DWOUT or TWOUT. Any other letter, including an
                        ' empty one when the stock type was not found, falls back to GWOUT.
                        If UCase(Trim(MetalCode)) = "G" Then
                            cR = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "S" Then
                            cR = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "P" Then
                            cR = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "D" Then
                            cR = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "T" Then
                            cR = "Select * from Category with (nolock) where Categorycode='TWOUT'"
                        Else
                            cR = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                        End If
                        m = SKDATA(cR, MainCon)
                        ' The account code and tax code are taken from the category columns that
                        ' match the transaction type text. Null columns leave the cleared value of
                        ' 0, which the checks below reject.
                        If m.Read Then
                            If Trim(CboTransactionType.Text) = "SALES" Then
                                If Not m("SalesCode") Is DBNull.Value Then SalesCode = Val(m("SalesCode") & "")
                                If Not m("SalTaxCode") Is DBNull.Value Then STaxCode = Val(m("SalTaxCode") & "")
                            ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                                If Not m("PurchaseCode") Is DBNull.Value Then SalesCode = Val(m("PurchaseCode") & "")
                                If Not m("PurTaxCode") Is DBNull.Value Then STaxCode = Val(m("PurTaxCode") & "")
                            ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                                If Not m("SalReturnCode") Is DBNull.Value Then SalesCode = Val(m("SalReturnCode") & "")
                                If Not m("SalRetTaxCode") Is DBNull.Value Then STaxCode = Val(m("SalRetTaxCode") & "")
                            ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                                If Not m("PurReturnCode") Is DBNull.Value Then SalesCode = Val(m("PurReturnCode") & "")
                                If Not m("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(m("PurRetTaxCode") & "")
                            ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                                If Not m("OutWardCode") Is DBNull.Value Then SalesCode = Val(m("OutWardCode") & "")
                                If Not m("OutWardTaxCode") Is DBNull.Value Then STaxCode = Val(m("OutWardTaxCode") & "")
                            ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                                If Not m("PurReturnCode") Is DBNull.Value Then SalesCode = Val(m("PurReturnCode") & "")
                                If Not m("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(m("PurRetTaxCode") & "")
                            ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                                If Not m("PurchaseCode") Is DBNull.Value Then SalesCode = Val(m("PurchaseCode") & "")
                                If Not m("PurTaxCode") Is DBNull.Value Then STaxCode = Val(m("PurTaxCode") & "")
                            Else
                                If Not m("SalesCode") Is DBNull.Value Then SalesCode = Val(m("SalesCode") & "")
                                If Not m("SalTaxCode") Is DBNull.Value Then STaxCode = Val(m("SalTaxCode") & "")
                            End If
                            CategoryCode = Trim(m("CategoryCode") & "")
                        End If
                        ' The save stops on the first row with no category, no account code or no
                        ' tax code.
                        If Trim(CategoryCode) = "" Then MsgBox("Invalid Category", vbOKOnly) : Exit Sub
                        If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category", vbOKOnly) : Exit Sub
                        If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category", vbOKOnly) : Exit Sub
                        ' The resolved values go into hidden columns 18 to 23: metal letter,
                        ' category, a 0, account code, tax code and stock type code.
                        .Item(i, 18) = MetalCode
                        .Item(i, 19) = CategoryCode
                        .Item(i, 20) = 0
                        .Item(i, 21) = SalesCode
                        .Item(i, 22) = STaxCode
                        .Item(i, 23) = StockTypeCode
                    End If
                Next
            End With
            ' For these four company codes, the purchase value is rebuilt from the grid as the sum
            ' of column 11 times column 13, with each row rounded to whole units. For example,
            ' 10.333 × 3 = 30.999 counts as 31.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                Dim FValue As Double = 0
                With MsfPU
                    For i = 1 To .Rows.Count - 1
                        FValue = Val(FValue) + Val(Format(Val(Format(Val(Val(.Item(i, 11) & "") * Val(.Item(i, 13) & "")), "0")), "0.00"))
                    Next
                End With
                ' An OTP is needed only when the estimated purchase net amount exceeds the rebuilt
                ' value by more than 100. With a value of 52500, a net amount of 52650 triggers
                ' it, but 52600 does not, because 52600 is not less than 52600.
                If Val(FValue) > 0 And Not Val(TxtEstPNetAmount.Text) = 0 Then
                    If Val(Val(FValue) + 100) < Val(TxtEstPNetAmount.Text) Then
                        ' The OTP message carries the rebuilt amount and the difference. Customer
                        ' details and each non-zero payment or estimate figure are appended one by
                        ' one, each with a short label.
                        Messages = "[PURCHASE VALUE INCREASE] AMOUNT " & Format(Val(FValue), "0") & " Diff " & Format(Val(TxtEstPNetAmount.Text) - Val(FValue), "0")
                        If Not Trim(TxtCusID.Text) = "" Then Messages = Messages & " ID : " & Trim(TxtCusID.Text)
                        If Not Trim(TxtNames.Text) = "" Then Messages = Messages & " Name : " & Trim(TxtNames.Text)
                        If Not Trim(TxtCell.Text) = "" Then Messages = Messages & " Cell : " & Trim(TxtCell.Text)
                        If Not Val(TxtCash.Text) = 0 Then Messages = Messages & " Cash : " & Format(Val(TxtCash.Text), "0.00")
                        If Not Val(TxtChitCard.Text) = 0 Then Messages = Messages & " Chit : " & Format(Val(TxtChitCard.Text), "0.00")
                        If Not Val(TxtChitDiscount.Text) = 0 Then Messages = Messages & " Chit Disc : " & Format(Val(TxtChitDiscount.Text), "0.00")
                        If Not Val(TxtCreditCard.Text) = 0 Then Messages = Messages & " Card : " & Format(Val(TxtCreditCard.Text), "0.00")
                        If Not Val(TxtCheque.Text) = 0 Then Messages = Messages & " Cheque : " & Format(Val(TxtCheque.Text), "0.00")
                        If Not Val(TxtCreditBalance.Text) = 0 Then Messages = Messages & " Credit : " & Format(Val(TxtCreditBalance.Text), "0.00")
                        If Not Val(TxtToBeBalance.Text) = 0 Then Messages = Messages & " ToBe : " & Format(Val(TxtToBeBalance.Text), "0.00")
                        If Not Val(TxtAdvance.Text) = 0 Then Messages = Messages & " Advance : " & Format(Val(TxtAdvance.Text), "0.00")
                        If Not Val(TxtEstSAmount.Text) = 0 Then Messages = Messages & " Sales : " & Format(Val(TxtEstSAmount.Text), "0.00")
                        If Not Val(TxtEstSRAmount.Text) = 0 Then Messages = Messages & " SR : " & Format(Val(TxtEstSRAmount.Text), "0.00")
                        If Not Val(TxtDiscount.Text) = 0 Then Messages = Messages & " Disc : " & Format(Val(TxtDiscount.Text), "0.00")
                        If Not Val(TxtEstPAmount.Text) = 0 Then Messages = Messages & " Purchase : " & Format(Val(TxtEstPAmount.Text), "0.00")
                        ' As with the advance OTP, the flag is cleared before OTP runs, and the
                        ' save stops unless the call sets it to True.
                        OTPPass = False
                        OTP("[PURCHASE VALUE INCREASE]", Messages)
                        If Not OTPPass Then
                            MsgBox("OTP Failure", vbOKOnly)
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Each stone line whose column 13 matches a sales row's column 76 gets that sales
            ' row's column 95 copied into its column 11. This keeps the stone list in line with
            ' the sales grid before saving.
            With MsfSA
                For i = 1 To .Rows.Count - 1
                    For k = 0 To LstStone.Items.Count - 1
                        If Val(LstStone.Items(k).SubItems(13).Text) = Val(.Item(i, 76) & "") Then
                            LstStone.Items(k).SubItems(11).Text = Val(.Item(i, 95) & "")
                        End If
                    Next
                Next
            End With
            ' Even with grid rows present, save() is called only when at least one of the
            ' estimated sales, purchase or sales-return amounts is non-zero. Otherwise the entry
            ' is rejected as invalid.
            If Not Val(TxtEstSAmount.Text) = 0 Or Not Val(TxtEstPAmount.Text) = 0 Or Not Val(TxtEstSRAmount.Text) = 0 Then
                Call save()
            Else
                MsgBox("Invalid Details", vbOKOnly)
            End If
        Else
            MsgBox("Invalid Details", vbOKOnly)
        End If
    End Sub
End Class
