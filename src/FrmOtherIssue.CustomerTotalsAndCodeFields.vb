' Looks up a customer by the code typed into TxtCusCode and fills the customer panel with name,
' contact, tax and address details, plus the first non-deleted 'Person' birth and wedding dates.
' On a match, Enter is passed on to TxtPanNo_KeyDown, which stores the code in cuscode, hides
' FrameCustomer and enables cmdSave. Escape, and Enter with a zero code outside the four listed
' company codes, also go to that handler, which is where the chosen code is committed.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub CusTotal()
    End Sub

    Private Sub TxtCusCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        Dim rsCus As SqlDataReader
        Dim Str As String
        Dim LstAddr As ListBox
        If e.KeyCode = Keys.Enter Then
            ' Val reads the leading number of the text, so "42abc" gives 42, while blank or
            ' non-numeric text gives 0 and takes the Else branch instead of querying.
            If Val(TxtCusCode.Text) > 0 Then
                ' Each subquery takes the Top 1 CustomerDetails row with de not 'Y' and
                ' Person='Person', and yields NULL when there is none.
                rsCus = SKDATA("select (select Top 1 WeddingDate from CustomerDetails where isnull(de,'')<>'Y' and Person='Person' and CusCode=D.CusCode) WeddingDate,(select Top 1 DateOfBirth from CustomerDetails where isnull(de,'')<>'Y' and Person='Person' and CusCode=D.CusCode) DOB,* from Customer D  where cuscode=" & Val(TxtCusCode.Text), MainCon)

                ' With no match the reader is closed, the panel stays visible and saving is not
                ' enabled; control drops to the EntMode line below.
                If rsCus.Read Then
                    ' Appending "" turns a DBNull column into an empty string, so a missing value
                    ' blanks the box instead of raising an error; every column below uses this.
                    TxtCusID.Text = rsCus.Item("Oper_ShName") & ""
                    TxtNames.Text = Trim(rsCus.Item("CusName") & "")
                    TxtCell.Text = Trim(rsCus.Item("Cell") & "")
                    LstAddr = LstAddress
                    LstAddr.Items.Clear()
                    Str = ""
                    Str = Trim(rsCus.Item("Sof") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    ' DoorNo "12" with Add1 "Main St" gives "12, Main St", while an empty DoorNo
                    ' leaves just Add1; each blank line is skipped so the list holds no empty
                    ' entries.
                    Str = Trim(rsCus.Item("DoorNo") & "")
                    If Trim(Str) <> "" Then Str = Str & ", "
                    Str = Str & Trim(rsCus.Item("Add1") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    Str = Trim(rsCus.Item("Add2") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    Str = Trim(rsCus.Item("Add3") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    Str = Trim(rsCus.Item("Area") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    ' When City and Pincode are both empty the result is " ", which Trim reduces
                    ' to "" so no line is added.
                    Str = Trim(rsCus.Item("City") & "") & " " & Trim(rsCus.Item("Pincode") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    Str = Trim(rsCus.Item("Phone") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    Str = Trim(rsCus.Item("Cell") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    Str = Trim(rsCus.Item("Email") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    Str = Trim(rsCus.Item("TinNo") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    Str = Trim(rsCus.Item("PanNo") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    Str = Trim(rsCus.Item("GstNos") & "")
                    If Trim(Str) <> "" Then LstAddr.Items.Add(Str)
                    TxtPanNo1.Text = Trim(rsCus.Item("Panno") & "")
                    TxtAadharNo.Text = Trim(rsCus.Item("AadharNo") & "")
                    TxtGSTNo.Text = Trim(rsCus.Item("GstNos") & "")
                    LstAddr = Nothing

                    TxtCo.Text = rsCus.Item("cof") & ""
                    TxtDoorNo.Text = rsCus.Item("doorno") & ""
                    TxtAddress1.Text = rsCus.Item("add1") & ""
                    TxtAddress2.Text = rsCus.Item("add2") & ""
                    TxtAddress3.Text = rsCus.Item("add3") & ""
                    CboArea.Text = rsCus.Item("area") & ""
                    CboCity.Text = rsCus.Item("city") & ""
                    TxtPincode.Text = rsCus.Item("pincode") & ""
                    TxtPhone.Text = rsCus.Item("phone") & ""
                    TxtCellNo.Text = rsCus.Item("cell") & ""
                    TxtPanNo.Text = rsCus.Item("PanNo") & ""
                    CboReligion.Text = rsCus.Item("Religion") & ""
                    Ecuscode = rsCus.Item("cuscode")
                    ' Rewriting the box with the numeric code normalises the entry, e.g. "0042"
                    ' becomes "42".
                    TxtCusCode.Text = Val(Ecuscode)
                    TxtName.Text = rsCus.Item("cusname") & ""
                    ' A NULL date from the subquery becomes "" and the picker gets the blank mask;
                    ' otherwise 5 March 1990 shows as "05/03/1990".
                    If Trim(rsCus.Item("DOB") & "") <> "" Then
                        DtpChildDob.Text = Format(rsCus.Item("Dob"), "dd/MM/yyyy")
                    Else
                        DtpChildDob.Text = ("__-__-____")
                    End If
                    If Trim(rsCus.Item("WeddingDate") & "") <> "" Then
                        DtpWeddingDate.Text = Format(rsCus.Item("WeddingDate"), "dd/MM/yyyy")
                    Else
                        DtpWeddingDate.Text = ("__-__-____")
                    End If
                    TxtPanNo.Focus()
                    cusflx.Visible = False
                    ' The reader is closed before Enter is passed on to enable and focus cmdSave,
                    ' and Exit Sub keeps focus there rather than moving it to TxtCo.
                    rsCus.Close()
                    TxtPanNo_KeyDown(TxtPanNo, e)
                    Exit Sub
                End If
                rsCus.Close()
            Else
                ' For these four company codes a zero code is rejected and focus returns to
                ' TxtCusID; any other company commits code 0.
                If (UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88") Then
                    MsgBox("Invalid Customer", MsgBoxStyle.OkOnly)
                    TxtCusID.Focus()
                    Exit Sub
                Else
                    TxtPanNo_KeyDown(TxtPanNo, e)
                End If

            End If
            If Val(TxtCusCode.Text) > 0 Then EntMode = 1
            TxtCo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            ' With the Escape event TxtPanNo_KeyDown only records cuscode, so FrameCustomer stays
            ' visible and cmdSave is not enabled.
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If
    End Sub

    Private Sub TxtPanNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' cuscode is read back from the box, so it holds the looked-up code after a match, or
            ' 0 when none was entered.
            cuscode = Val(TxtCusCode.Text)
            FrameCustomer.Visible = False
            cmdSave.Enabled = True
            cmdSave.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            cuscode = Val(TxtCusCode.Text)
        End If
    End Sub
End Class
