' Handles the party, cell-number search, category and days inputs on the inspection report form.
' Picking a party in CmbParty reads the customer code after the backtick in its text, loads that
' customer's row and writes its non-blank details into LstName and its cell number into
' TxtCellSearch. Pressing Enter in TxtCellSearch runs the reverse path: it refills CmbParty with
' customers whose cell number starts with the typed digits and returns focus there. Enter in each
' field moves focus to the next input, and entering or leaving a field calls BackColorSk with 1 or
' 0.
Imports System.Data.SqlClient
Partial Public Class FrmInspectionReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts customer rows read by the last party selection; only CmbParty_SelectedIndexChanged
    ''' sets and reads it.
    ''' </summary>
    Dim R As Integer

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

        Dim RsDealer As SqlDataReader
        Dim MStr As String
        MStr = "" : RsDealer = Nothing
        ' The code is the text after the backtick; for example "Ravi Stores `125" yields 125.
        ' Without a backtick InStr gives 0, Mid starts at 1 and Val usually gives 0, so nothing
        ' loads.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then Exit Sub

        TxtCellSearch.Text = ""
        With LstName
            .Items.Clear()
            .Clear()

            ' The DealerSeal column comes from the first matching AcHeadMaster row in the TRANDB
            ' database, not from Customer.
            RsDealer = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer d where cuscode=" & Val(Trim(Mid((CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)

            R = 0
            While RsDealer.Read
                ' Clear drops all columns and items, so after the loop LstName shows only the last
                ' row read, headed by the customer name.
                .Clear()
                .Columns.Add(IIf(RsDealer("cusname") & "" = "", "", RsDealer("cusname")), 500, HorizontalAlignment.Left)
                MStr = ""
                ' Each field becomes one list line in this order, and blank or null fields add no
                ' line.
                MStr = IIf(RsDealer("DealerSeal") & "" = "", "", RsDealer("DealerSeal")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                MStr = "" : MStr = IIf(RsDealer("Sof") & "" = "", "", RsDealer("Sof")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                MStr = "" : MStr = IIf(RsDealer("Cof") & "" = "", "", RsDealer("Cof")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                MStr = "" : MStr = IIf(RsDealer("Doorno") & "" = "", "", RsDealer("Doorno")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                MStr = "" : MStr = IIf(RsDealer("Add1") & "" = "", "", RsDealer("Add1")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                MStr = "" : MStr = IIf(RsDealer("Add2") & "" = "", "", RsDealer("Add2")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                MStr = "" : MStr = IIf(RsDealer("Add3") & "" = "", "", RsDealer("Add3")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                MStr = "" : MStr = IIf(RsDealer("Area") & "" = "", "", RsDealer("Area")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                ' City and pincode share one line three spaces apart; Trim removes the gap when
                ' either is blank.
                MStr = "" : MStr = IIf(RsDealer("City") & "" = "", "", RsDealer("City")) & "   " & IIf(RsDealer("Pincode") & "" = "", "", RsDealer("Pincode")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                MStr = "" : MStr = IIf(RsDealer("phone") & "" = "", "", RsDealer("phone")) : If Trim(MStr) <> "" Then .Items.Add(Trim(MStr))
                ' The cell number fills the search box instead of a list line and is left
                ' unchanged when blank.
                MStr = "" : MStr = IIf(RsDealer("Cell") & "" = "", "", RsDealer("Cell")) : If Trim(MStr) <> "" Then TxtCellSearch.Text = Trim(MStr)

                R = R + 1
            End While
            If R = 0 Then MsgBox("Party Name Invalid")
            RsDealer.Close()
        End With

    End Sub

    Private Sub TxtCellSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellSearch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCellSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCellSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Single quotes are doubled before the text goes into the Like pattern, and customers
            ' flagged de='Y' are left out; typing 98 lists parties whose cell starts with 98.
            CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Cell Like '" & Replace(Trim(TxtCellSearch.Text), "'", "''") & "%' Order by Name", MainCon, "ALL", 1)
            CmbParty.Focus()
        End If
    End Sub

    Private Sub TxtCellSearch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellSearch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCategory_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        ' Enter moves on to CboProName, while F1 refills the list with every distinct customer
        ' category.
        If e.KeyCode = Keys.Enter Then CboProName.Focus() Else If e.KeyCode = Keys.F1 Then CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
    End Sub
    Private Sub CboCategory_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub


    Private Sub TxtDays_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDays.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDays_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDays.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub TxtDays_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDays.Leave
        BackColorSk(sender, 0)
    End Sub


End Class
