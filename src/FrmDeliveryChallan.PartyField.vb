' Handles the party combo box on the delivery challan form. Pressing F1 fills the box with active
' parties as "Name`Code" text. Pressing Enter parses the code after the backtick and checks that
' the party exists in AcHeadMaster. It then may set credit days and tax type, and lists the
' customer's name, address, tax, bank and contact lines in LstAddress before moving focus to the
' transaction type box. Enter relies on the "Name`Code" format that F1 builds. The shared
' MainForm.StrSql command and MainForm.RSS reader are reused for every query.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim Purity As Double = 0.0
        If e.KeyCode = Keys.Enter Then
            ' Takes the text after the first backtick as the numeric party code. For "RAVI
            ' TRADERS`125" that gives 125. With no backtick, InStr returns 0, so the whole text is
            ' parsed and a name starting with letters yields 0, which is rejected here.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If

            Dim Add1 As String
            Add1 = ""
            Purity = 1
            ' Reads the ledger row for the code, with CreditDays taken from the main database's
            ' Customer table through a TOP 1 subquery.
            MainForm.StrSql = New SqlCommand("select (Select top 1 CreditDays from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CreditDays,* from AcHeadMaster D where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", TranCon)
            ' The command uses the shared transaction connection, so it is closed if open and then
            ' reopened before the query runs.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' A numeric code with no ledger row is rejected with the same message as a malformed
            ' entry.
            If MainForm.RSS.Read = False Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            If MainForm.RSS("purity") IsNot DBNull.Value Then
                Purity = MainForm.RSS("purity") / 100
            End If
            If EntMode = 1 Then
                TxtCreditDays.Text = Trim(MainForm.RSS("CreditDays") & "")
            End If
            CmbStParty.Text = CmbParty.Text
            ' Only for these company codes is the tax type chosen from the customer's state. For
            ' other companies CboTaxType is left as it was.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                ' The SQL already keeps only customers whose state is non-blank and not a Tamil
                ' Nadu spelling. Any row found therefore means an out-of-state party.
                Dim RSAC As SqlDataReader = SKDATA("Select * from Customer where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(State,'') not in('TAMIL NADU','TAMILNADU','') ", MainCon)
                If RSAC.Read = True Then
                    If UCase(Trim(RSAC("State") & "")) <> "TAMIL NADU" And UCase(Trim(RSAC("State") & "")) <> "TAMILNADU" And UCase(Trim(RSAC("State") & "")) <> "" Then
                        CboTaxType.Text = "OTHERSTATE"
                    End If
                Else
                    CboTaxType.Text = "LOCAL GST"
                End If
                RSAC.Close()
            End If

            ' Reads the customer master row again, on the main connection, to build the address
            ' panel.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            Dim Li As ListView = LstAddress
            Li.Items.Clear()
            Li.Clear()
            R = 0
            While MainForm.RSS.Read
                ' Clearing inside the loop removes earlier columns and items, so only the last row
                ' read stays shown. Its name becomes the single 500-pixel column header.
                Li.Clear()
                Li.Columns.Add(VB.IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                Add1 = "GST : "
                Add1 = VB.IIf(MainForm.RSS("GstNos") & "" = "", "", "GST : " & MainForm.RSS("GstNos"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                ' City and pincode are joined with three spaces, and Trim drops the padding when
                ' one is blank. For example, city "SALEM" with no pincode gives "SALEM".
                Add1 = VB.IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & VB.IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add("Pan No : " & Trim(Add1))
                End If
                Add1 = ""
                ' In EntMode 1 this replaces the credit days set above, and leaves the box
                ' empty when the customer has none.
                If EntMode = 1 Then
                    TxtCreditDays.Text = ""
                    Add1 = ""
                    Add1 = VB.IIf(MainForm.RSS("CreditDays") & "" = "", "", MainForm.RSS("CreditDays"))
                    If Trim(Add1) <> "" Then
                        TxtCreditDays.Text = Val(Trim(Add1))
                    End If
                End If
                Add1 = ""
                ' Bank name and account number share one line. The " A/c No" label appears only
                ' when an account number exists.
                Add1 = VB.IIf(MainForm.RSS("BankName") & "" = "", "", MainForm.RSS("BankName")) & VB.IIf(MainForm.RSS("BankAcNo") & "" = "", "", "  A/c No " & MainForm.RSS("BankAcNo"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("IFSCCODE") & "" = "", "", "IFSC : " & MainForm.RSS("IFSCCODE"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("contactperson") & "" = "", "", "Contact   : " & MainForm.RSS("contactperson"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                Add1 = ""
                Add1 = VB.IIf(MainForm.RSS("contactpersoncell") & "" = "", "", "ContactNo : " & MainForm.RSS("contactpersoncell"))
                If Trim(Add1) <> "" Then
                    Li.Items.Add(Trim(Add1))
                End If
                ' R counts customer rows read, and zero rows stops the Enter handling below.
                R = R + 1
            End While

            ' Exits without moving focus, so the user stays in the party box.
            If R = 0 Then
                MsgBox("Party Name Invalid")
                Exit Sub
            End If
            Li = Nothing
            ' When ChkOpe is ticked, FillDetails(True) runs only after the party has been
            ' validated and displayed.
            If ChkOpe.Checked = True Then
                FillDetails(True)
            End If
            CboTrantype.Focus()
        ElseIf e.KeyCode = Keys.Escape And LstAdd.Items.Count > 0 Then
        ElseIf e.KeyCode = Keys.F1 Then
            Dim cbo As ComboBox = CmbParty
            cbo.Items.Clear()
            ' Lists parties not flagged "Y" in DE in either the ledger or customer table, sorted
            ' by name. The category filter is added only when CboCategory is non-blank. The
            ' @Category parameter is always supplied but is ignored when the clause is absent.
            MainForm.StrSql = New SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & VB.IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')=@Category") & " Order By B.CusName", TranCon)
            MainForm.StrSql.Parameters.AddWithValue("@Category", Trim(CboCategory.Text))
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            While MainForm.RSS.Read
                ' Builds the "Name`Code" text that the Enter branch splits at the backtick.
                cbo.Items.Add(VB.IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & VB.IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                R = R + 1
            End While
            If R > 0 Then

            Else
                MsgBox("Party Name Empty")
            End If
            cbo = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Calls BackColorSk with 0 when focus leaves the party box. The bill-number handler below
    ''' calls it with 1 when focus enters that box.
    ''' </summary>
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
