' Looks up a customer by numeric code when Enter is pressed in the code box, fills the form's
' name, address list, identity numbers, last visit and family dates, then shows the net
' outstanding balance and whether an open savings account exists. The PAN handler repeats those
' two lookups, stores the code in cuscode, hides the customer frame and moves focus to Save. The
' code handler calls the PAN handler directly with the same key event, so a found customer (Enter)
' and Escape both finish along its path. Customer data is read through MainCon and balances and
' savings through TranCon.
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub CusTotal()
        Exit Sub
    End Sub

    Private Sub TxtCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        Dim rs As SqlDataReader
        If (e.KeyCode = Keys.Enter) Then
            ' Val reads only leading digits, so blank or non-numeric text gives 0 and takes the
            ' Else branch, and "12A" is treated as 12.
            If Val(TxtCusCode.Text) > 0 Then
                ' The two subqueries take the WeddingDate and DateOfBirth of one non-deleted
                ' 'Person' row from CustomerDetails, and Top 1 picks a single row when several
                ' match.
                rs = SKDATA("select (select Top 1 WeddingDate from CustomerDetails where isnull(de,'')<>'Y' and Person='Person' and CusCode=D.CusCode) WeddingDate,(select Top 1 DateOfBirth from CustomerDetails where isnull(de,'')<>'Y' and Person='Person' and CusCode=D.CusCode) DOB,* from Customer D  where cuscode=" & Val(TxtCusCode.Text) & "", MainCon)
                If rs.Read Then
                    TxtCusID.Text = rs("Oper_ShName") & ""
                    ' The salutation gets a dot only when present, so "Mr" and "ABC" give
                    ' "Mr.ABC", and an empty salutation gives just "ABC".
                    TxtNames.Text = IIf(Trim(rs("Salutation") & "") = "", "", Trim(rs("Salutation") & "") + ".") & Trim(rs("CusName") & "")
                    TxtCell.Text = Trim(rs("Cell") & "")

                    ' Only non-empty parts are added, so the list has no blank lines.
                    With LstAddress
                        .Items.Clear()
                        Dim Addr As String = ""
                        Addr = Trim(rs("Sof") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("DoorNo") & "")
                        ' The door number is joined to Add1 with a comma, so door "12" and empty
                        ' Add1 still adds "12, ".
                        If Trim(Addr) <> "" Then Addr = Addr & ", "
                        Addr = Addr & Trim(rs("Add1") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("Add2") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("Add3") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("Area") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        ' City and pincode share one line, and when both are empty the single
                        ' space trims away and the line is skipped.
                        Addr = Trim(rs("City") & "") & " " & Trim(rs("Pincode") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("Phone") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("Cell") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("Email") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("TinNo") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("PanNo") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)
                        Addr = Trim(rs("GstNos") & "")
                        If Trim(Addr) <> "" Then .Items.Add(Addr)

                    End With


                    TxtPanNo1.Text = Trim(rs("Panno") & "")
                    TxtPanNo.Text = Trim(rs("Panno") & "")
                    TxtAadharNo.Text = Trim(rs("AadharNo") & "")
                    TxtGSTNo.Text = Trim(rs("GstNos") & "")

                    ' Cleared first so a customer with no LastVisitTime does not keep the previous
                    ' customer's date.
                    TxtLastVisitDate.Text = ""
                    ' The date and time both come from the stored LastVisitTime.
                    If Trim(rs("LastVisitTime") & "") <> "" Then TxtLastVisitDate.Text = Format(rs("LastVisitTime"), "dd/MMM/yyyy hh:mm tt")

                    TxtCo.Text = rs("cof") & ""
                    TxtDoorNo.Text = rs("doorno") & ""

                    TxtAddress1.Text = rs("add1") & ""
                    TxtAddress2.Text = rs("add2") & ""
                    TxtAddress3.Text = rs("add3") & ""

                    CboArea.Text = rs("area") & ""
                    CboCity.Text = rs("city") & ""
                    TxtPincode.Text = rs("pincode") & ""
                    TxtPhone.Text = rs("phone") & ""
                    TxtCellNo.Text = rs("cell") & ""
                    TxtPanNo.Text = rs("PanNo") & ""
                    CboOccupation.Text = rs("Occupations") & ""
                    CboReligion.Text = rs("Religion") & ""
                    ' The code box is rewritten from the stored code through Val, so "0012"
                    ' becomes "12".
                    Ecuscode = rs("cuscode")
                    TxtCusCode.Text = Val(Ecuscode)
                    CboSalutation.Text = rs("Salutation") & ""
                    TxtName.Text = rs("cusname") & ""
                    ' Missing dates put the placeholder text "__-__-____" back into the date
                    ' boxes.
                    If Trim(rs("DOB") & "") <> "" Then DtpChildDob.Text = Format(rs("Dob"), "dd/MM/yyyy") Else DtpChildDob.Text = "__-__-____"
                    If Trim(rs("WeddingDate") & "") <> "" Then DtpWeddingDate.Text = Format(rs("WeddingDate"), "dd/MM/yyyy") Else DtpWeddingDate.Text = "__-__-____"

                    TxtPanNo.Focus()
                    cusflx.Visible = False

                    ' The reader is closed before rs is reused for the next SKDATA query.
                    rs.Close()

                    '#Osbalance
                    TxtCrOpeBalance.Text = ""
                    ' The net balance is issues minus other entries, for example 500 issued and
                    ' 200 received gives 300.00 in red, and a net of -100 gives -100.00 in green.
                    ' The HAVING clause returns no row when the net is zero, which leaves the box
                    ' blank.
                    rs = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) Amount from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<>0 ", TranCon)
                    If rs.Read Then
                        TxtCrOpeBalance.Text = Format(Val(rs("Amount") & ""), "0.00")
                        If Val(TxtCrOpeBalance.Text) > 0 Then TxtCrOpeBalance.ForeColor = Color.Red Else TxtCrOpeBalance.ForeColor = Color.Green
                    End If
                    rs.Close()

                    LblSavExist.Text = ""
                    ' Any non-deleted, non-closed savings row for the customer sets the label.
                    rs = SKDATA("Select * From SavMaster where isnull(de,'')<>'Y' and Cuscode=" & Val(TxtCusCode.Text) & " and isnull(Closed,'')<>'Y' ", TranCon)
                    If rs.Read Then
                        LblSavExist.Text = "SAVINGS"
                    End If
                    rs.Close()
                    ' Passes the same Enter event on, so the balance and savings queries run a
                    ' second time there. Exit Sub skips the EntMode and TxtCo focus steps below.
                    TxtPanNo_KeyDown(TxtPanNo, e)
                    Exit Sub
                End If
                ' When no customer row is found, the code falls through, so a positive code still
                ' sets EntMode to 1 and focus moves to TxtCo.
                rs.Close()
            Else
                TxtCusID.Text = ""
                TxtCell.Text = ""
                ' Only these company codes reject a zero code with a message. For other codes the
                ' fields are cleared and entry continues at TxtCo.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    MsgBox("Invalid Customer")
                    TxtCusID.Focus()
                    Exit Sub
                End If
            End If
            If Val(TxtCusCode.Text) > 0 Then EntMode = 1
            TxtCo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides cusflx and uses the PAN handler's Escape branch, which sets cuscode and
            ' moves to Save without querying.
            cusflx.Visible = False
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If

    End Sub

    Private Sub TxtPanNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        Dim rs As SqlDataReader
        If (e.KeyCode = Keys.Enter) Then
            TxtPanNo1.Text = TxtPanNo.Text
            ' cuscode holds the code used by the rest of the form, and a blank box gives 0.
            cuscode = Val(TxtCusCode.Text)


            '#Osbalance
            TxtCrOpeBalance.Text = ""
            rs = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) Amount from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<>0 ", TranCon)
            If rs.Read Then
                TxtCrOpeBalance.Text = Format(Val(rs("Amount") & ""), "0.00")
                If Val(TxtCrOpeBalance.Text) > 0 Then TxtCrOpeBalance.ForeColor = Color.Red Else TxtCrOpeBalance.ForeColor = Color.Green
            End If
            rs.Close()

            LblSavExist.Text = ""
            rs = SKDATA("Select * From SavMaster where isnull(de,'')<>'Y' and Cuscode=" & Val(TxtCusCode.Text) & " and isnull(Closed,'')<>'Y' ", TranCon)
            If rs.Read Then
                LblSavExist.Text = "SAVINGS"
            End If
            rs.Close()
            ' After the lookups the customer frame is closed and Save becomes the next step.
            FrameCustomer.Visible = False
            cmdSave.Enabled = True
            cmdSave.Focus()
            ' Marking the key handled stops Enter from also acting on the control that now has
            ' focus.
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape skips both queries, so the balance and savings fields keep whatever they last
            ' showed.
            cuscode = Val(TxtCusCode.Text)
            FrameCustomer.Visible = False
            cmdSave.Enabled = True
            cmdSave.Focus()
            e.Handled = True
            Exit Sub
        End If
    End Sub

End Class
